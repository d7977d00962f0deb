' Stand-in for the neon-tube clock, a device these machines lack. It opens a pseudo-terminal,
' links its slave side to a serial port name (default /dev/ttyUSB0) and answers on it as the
' clock does, from its own settings: $#? asks for them, $#C sets them, $GPRMC sets its clock.
' Usage: ClockStandIn [bb,oo,HH:mm,E|D,±cc] [port]   (first settings, as 13,22,07:00,D,+00)
' It prints each line it receives (<<) and sends (>>) on standard output, and sends each line
' given on standard input as it is, as a line cut short or noise on the wire would arrive.

Module ClockStandIn
    Const O_RDWR As Integer = 2
    Const O_NOCTTY As Integer = &H100

    <DllImport("libc", SetLastError:=True)> Private Function posix_openpt(flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function grantpt(fd As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function unlockpt(fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Function ptsname(fd As Integer) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function open(path As String, flags As Integer) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function tcgetattr(fd As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc")> Private Sub cfmakeraw(termios As Byte())
    End Sub
    <DllImport("libc", SetLastError:=True)> Private Function tcsetattr(fd As Integer, action As Integer, termios As Byte()) As Integer
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function read(fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    End Function
    <DllImport("libc", SetLastError:=True)> Private Function write(fd As Integer, buf As Byte(), count As IntPtr) As IntPtr
    End Function

    Dim master As Integer
    Dim brightness As Integer
    Dim off_time As Integer
    Dim alarm As String
    Dim alarm_flag As String
    Dim correction As String
    Dim clock_offset As TimeSpan = TimeSpan.Zero

    Function Main(args As String()) As Integer
        set_settings(If(args.Length > 0, args(0), "13,22,07:00,D,+00"))
        Dim port As String = If(args.Length > 1, args(1), "/dev/ttyUSB0")

        master = posix_openpt(O_RDWR Or O_NOCTTY)
        If master < 0 OrElse grantpt(master) <> 0 OrElse unlockpt(master) <> 0 Then
            Console.Error.WriteLine("no pseudo-terminal: errno " & Marshal.GetLastWin32Error())
            Return 1
        End If
        Dim slave_name As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' The slave stays open here, so the line lives on while the program opens and closes it.
        Dim slave As Integer = open(slave_name, O_RDWR Or O_NOCTTY)
        Dim termios(127) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        If New FileInfo(port).LinkTarget IsNot Nothing Then File.Delete(port) ' a link left by a stand-in that was killed
        File.CreateSymbolicLink(port, slave_name)
        Console.WriteLine("clock on " & port & " -> " & slave_name)

        Dim typed As New Threading.Thread(Sub()
                                              Dim str As String = Console.ReadLine()
                                              Do While str IsNot Nothing
                                                  send(str)
                                                  str = Console.ReadLine()
                                              Loop
                                          End Sub)
        typed.IsBackground = True
        typed.Start()

        Dim line As New Text.StringBuilder()
        Dim buf(255) As Byte
        Do
            Dim n As Integer = read(master, buf, New IntPtr(buf.Length)).ToInt32()
            If n <= 0 Then
                Threading.Thread.Sleep(50)  ' no program holds the port yet
                Continue Do
            End If
            For i As Integer = 0 To n - 1
                Select Case buf(i)
                    Case 13
                    Case 10
                        receive(line.ToString())
                        line.Clear()
                    Case Else
                        line.Append(ChrW(buf(i)))
                End Select
            Next
        Loop
    End Function

    ' Takes settings laid out as bb,oo,HH:mm,E|D,±cc.
    Sub set_settings(str As String)
        Dim f As String() = str.Split(","c)
        brightness = Integer.Parse(f(0))
        off_time = Integer.Parse(f(1))
        alarm = f(2)
        alarm_flag = f(3)
        correction = f(4)
    End Sub

    Sub receive(str As String)
        Console.WriteLine("<< " & str)
        If str = "$#?" Then
            reply()
        ElseIf str.StartsWith("$#C") Then
            If str.Length = 25 AndAlso str(20) = " " AndAlso crc16(str, 20).ToString("X4") = str.Substring(21).ToUpperInvariant() Then
                set_settings(str.Substring(3, 17))
                reply()
            Else
                Console.WriteLine("checksum or layout wrong: settings kept")
            End If
        ElseIf str.StartsWith("$GPRMC,") Then
            Dim f As String() = str.Split(","c)
            Dim now As Date
            If f.Length > 9 AndAlso f(1).Length >= 6 AndAlso Date.TryParseExact(f(9) & f(1).Substring(0, 6), "ddMMyyHHmmss", CultureInfo.InvariantCulture,
                    DateTimeStyles.AssumeUniversal Or DateTimeStyles.AdjustToUniversal, now) Then
                clock_offset = now - Date.UtcNow
            End If
        End If
    End Sub

    Sub reply()
        Dim body As String = "R" & brightness.ToString("D2") & "," & off_time.ToString("D2") & "," & alarm & "," & alarm_flag & "," & correction
        send(body & " " & crc16(body, body.Length).ToString("X4"))
    End Sub

    Sub send(str As String)
        Console.WriteLine(">> " & str)
        Dim bytes As Byte() = Text.Encoding.ASCII.GetBytes(str & vbCrLf)
        write(master, bytes, New IntPtr(bytes.Length))
    End Sub

    ' The clock's CRC-16: reflected, polynomial &H8408, register starting at 0, result inverted.
    Function crc16(str As String, len As Integer) As UInt16
        Dim crc As Integer = 0
        For i As Integer = 0 To len - 1
            crc = crc Xor AscW(str(i))
            For c As Integer = 0 To 7
                If (crc And 1) <> 0 Then
                    crc = (crc >> 1) Xor &H8408
                Else
                    crc >>= 1
                End If
            Next
        Next
        Return CUShort(crc Xor &HFFFF)
    End Function
End Module
