/* Stand-in for the modem lines of a real serial port, so that Mono's SerialPort can open the
 * pseudo-terminal of the clock stand-in (ClockStandIn). SerialPort.Open reads and sets the
 * modem lines with ioctl TIOCMGET and TIOCMSET, which a pseudo-terminal refuses with ENOTTY.
 * Loaded with LD_PRELOAD: where those two fail so, the lines are kept in a variable and the
 * call succeeds; every other call goes to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int modem_lines;

int ioctl(int fd, unsigned long request, ...)
{
	static int (*real_ioctl)(int, unsigned long, ...);
	va_list ap;
	void *arg;
	int r;

	va_start(ap, request);
	arg = va_arg(ap, void *);
	va_end(ap);
	if (!real_ioctl)
		real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
	r = real_ioctl(fd, request, arg);
	if (r == -1 && errno == ENOTTY && request == TIOCMGET)
		*(int *)arg = modem_lines;
	else if (r == -1 && errno == ENOTTY && request == TIOCMSET)
		modem_lines = *(const int *)arg;
	else
		return r;
	return 0;
}
