''' <summary>
''' Drives a neon tube clock on a serial port from a Windows form. Once a port is picked, the timer
''' sends the current UTC time each tick as a $GPRMC sentence, and the alarm button sends a setup
''' line built from the trackbars, time picker, radio buttons and calibration box, with a CRC-16
''' appended. Replies arrive on the port's worker thread in SerialPort1_DataReceived, are gathered
''' byte by byte into the shared buf_read field and checked with the same crc16. Valid lines
''' starting with R are passed through setupDelegate to neonclocksetup on the UI thread, which loads
''' them back into the controls. The period range depends on brightness, so trackbar_update must run
''' whenever brightness changes.
''' </summary>
Public Class Form1
    Delegate Sub setupDelegate(ByVal str As String) 'delegate used to call Invoke since COM port runs in seperate thread
    ''' <summary>
    ''' On-time limits are 3..23 with default 13, and off-time limits are 12..31 with default 22, so
    ''' the default period is 13 + 22 = 35.
    ''' </summary>
    Const Max_on_time As Integer = &H17
    Const Min_on_time As Integer = &H3
    Const Default_on_time As Integer = &HD
    Const Max_off_time As Integer = &H1F
    Const Min_off_time As Integer = &HC
    Const Default_off_time As Integer = &H16
    ''' <summary>
    ''' Kept across DataReceived calls, because one reply line may arrive over several events.
    ''' </summary>
    Dim buf_read_index As Integer = 0
    Dim buf_read As String

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick 'Clock timer
        Label_Time.Text = Date.Now.ToString("yyyy/MM/dd HH:mm:ss")
        Label_Time.Visible = True
        If SerialPort1.IsOpen Then
            ' Only the time and date fields are filled: HHmmss plus .00, then eight commas of
            ' empty fields, then ddMMyy.
            Dim str As String = "$GPRMC," & Date.UtcNow.ToString("HHmmss") & ".00,,,,,,,," & Date.UtcNow.ToString("ddMMyy")
            Label_send_time.Text = str
            SerialPort1.WriteLine(str)
            If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso SerialPort1.BytesToRead > 0 Then SerialPort1_DataReceived(SerialPort1, Nothing) 'Mono raises no DataReceived
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load 'initial
        Me.Text = "NeonClock " & String.Format("V{0}.{1}.{2:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
        TrackBar_brightness.Maximum = Max_on_time
        TrackBar_brightness.Minimum = Min_on_time
        TrackBar_brightness.Value = Default_on_time
        ' The range 25..44 is the default on-time 13 plus the off-time limits 12..31, which is
        ' what trackbar_update would compute; the default 35 is 13 + 22.
        TrackBar_period.Maximum = &H2C
        TrackBar_period.Minimum = &H19
        TrackBar_period.Value = &H23
        Label_brightness_value.Text = TrackBar_brightness.Value
        Label_period_value.Text = TrackBar_period.Value
        Label_Hz.Text = calc_Hz() & " Hz"
        ' With no ports the list stays empty, so the clock controls are never enabled.
        If My.Computer.Ports.SerialPortNames.Count = 0 Then
            MsgBox("ネオン管時計が接続されていない" & Chr(13) & "接続してからプログラムを再起動", 48, "ERROR")
        Else
            For Each sp As String In My.Computer.Ports.SerialPortNames
                ListBox1.Items.Add(sp)
            Next
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged 'set port when select list
        If SerialPort1.IsOpen Then SerialPort1.Close() 'another port is chosen
        SerialPort1.PortName = ListBox1.SelectedItem
        Try
            SerialPort1.Open()
            ' Asks the clock for its current setup; the reply starting with R is handled by
            ' SerialPort1_DataReceived and neonclocksetup.
            SerialPort1.WriteLine("$#?")
            Label_send_setup.Text = "$#?"
            ' The controls are enabled only after Open succeeds, so they cannot write to an
            ' unopened port.
            Button_alarm.Enabled = True
            TrackBar_brightness.Enabled = True
            TrackBar_period.Enabled = True
            Button_down.Enabled = True
            Button_up.Enabled = True
            DateTimePicker1.Enabled = True
            RadioButton_OFF.Enabled = True
            RadioButton_ON.Enabled = True
        Catch ex As Exception
            MsgBox("COMポート OPEN ERROR" & Chr(13) & "たぶんネオン管時計ではないものを選択した", 48, "ERROR")
        End Try
    End Sub

    Private Sub trackbar_update() 'Slide Bar max/min update
        Label_brightness_value.Text = TrackBar_brightness.Value
        ' This keeps period minus brightness, the off-time sent to the clock, within
        ' Min_off_time..Max_off_time (12..31). The TrackBar of .NET Framework clamps its Value to
        ' the new range; Mono's does not, so the Value is clamped here as well.
        TrackBar_period.Maximum = Max_off_time + TrackBar_brightness.Value
        TrackBar_period.Minimum = Min_off_time + TrackBar_brightness.Value
        ' For example, brightness 3 with period 44 gives the range 15..34, so the period is
        ' clamped to 34.
        TrackBar_period.Value = Math.Min(Math.Max(TrackBar_period.Value, TrackBar_period.Minimum), TrackBar_period.Maximum)
        Label_period_value.Text = TrackBar_period.Value
        Label_Hz.Text = calc_Hz() & " Hz"
    End Sub

    Private Sub TrackBar_brightness_Scroll(sender As Object, e As EventArgs) Handles TrackBar_brightness.Scroll
        trackbar_update()
    End Sub

    Private Sub TrackBar_period_Scroll(sender As Object, e As EventArgs) Handles TrackBar_period.Scroll
        ' Moving the period alone leaves its own range unchanged, so no clamping is needed here.
        Label_period_value.Text = TrackBar_period.Value
        Label_Hz.Text = calc_Hz() & " Hz"
    End Sub

    Private Function calc_Hz() As Integer 'calc kadostromu output frequency
        ' The division gives a Double that is rounded to Integer: period 35 gives 250000 / 280 =
        ' 892.857, which becomes 893 Hz.
        Return (&H3D090 / (TrackBar_period.Value * 8))
    End Function

    Private Sub Button_alarm_Click(sender As Object, e As EventArgs) Handles Button_alarm.Click 'send setup alarm before tim1 stop. this fanction decided alg. So read this.
        Dim SetstrBuf As String
        Dim SendChecksum As UInt16
        Dim caltime As Integer
        Dim calstr As String
        Dim off_time As Integer

        Timer1.Stop()      'stop time send

        If RadioButton_ON.Checked = True Then
            SetstrBuf = "E"
        Else
            SetstrBuf = "D"
        End If

        ' The period range keeps this between 12 and 31, so D2 always writes two digits.
        off_time = TrackBar_period.Value - TrackBar_brightness.Value
        ' The sign is split off so D2 formats only the magnitude; for example, -5 becomes "-05".
        caltime = CInt(TextBox_cal.Text)
        If caltime < 0 Then
            calstr = "-"
            caltime = 0 - caltime
        Else
            calstr = "+"
        End If

        ' This builds a line such as "$#C13,22,07:00,E,+05", which is exactly 20 characters,
        ' matching the length passed to crc16.
        Label_send_setup.Text = "$#C" & TrackBar_brightness.Value.ToString("D2") & "," & off_time.ToString("D2") & "," & DateTimePicker1.Value.ToString("HH:mm") & "," & SetstrBuf & "," & calstr & caltime.ToString("D2")
        SendChecksum = crc16(&HFFFF, Label_send_setup.Text, 20)
        ' The checksum follows a space as four uppercase hex digits.
        Label_send_setup.Text = Label_send_setup.Text & " " & SendChecksum.ToString("X4")
        SerialPort1.WriteLine(Label_send_setup.Text)

        Timer1.Start()     ' 再び時刻(GPRMC)を流し始める
    End Sub

    Private Sub Button_up_Click(sender As Object, e As EventArgs) Handles Button_up.Click 'Label_cal up
        Dim Val As Integer = CInt(TextBox_cal.Text)

        ' Stepping stops at 99, the largest value the two-digit field can hold.
        If Val <> 99 Then   'limmit
            TextBox_cal.Text = Val + 1
        End If
    End Sub

    Private Sub Button_down_Click(sender As Object, e As EventArgs) Handles Button_down.Click 'Label_cal down
        Dim Val As Integer = CInt(TextBox_cal.Text)

        If Val <> -99 Then   'limmit
            TextBox_cal.Text = Val - 1
        End If
    End Sub

    ''' <summary>
    ''' Computes a bit-by-bit reflected CRC-16 with polynomial 0x8408, low bit first. Inverting the
    ''' &amp;HFFFF argument makes the working start value 0, and the result is inverted again. Only
    ''' the first len characters are used, so str must be at least that long. Sending and checking
    ''' both pass &amp;HFFFF, so the two sides agree.
    ''' </summary>
    Private Function crc16(ByVal crc As UInt16, ByRef str As String, ByVal len As Integer)
        Dim i As Integer
        Dim c As Integer

        crc = Not crc
        For i = 0 To len - 1 Step 1
            ' The character's UTF-16 code is XORed in, which for ASCII is its byte value.
            crc = crc Xor Convert.ToUInt16(str(i))
            For c = 0 To 7 Step 1
                If (crc And 1) <> 0 Then
                    crc = (crc >> 1) Xor &H8408
                Else
                    crc = crc >> 1
                End If
            Next
        Next
        Return Not crc
    End Function

    Private Sub neonclocksetup(ByVal str As String)    'ntubedclockからのメッセージを受信して表示
        Dim Val As Integer

        Label_recieve_setup.Text = str
        ' Each digit is one character; "R13,..." gives 13. Brightness is set first, and
        ' trackbar_update then moves the period range so the period set below fits.
        TrackBar_brightness.Value = Integer.Parse(str(1)) * 10 + Integer.Parse(str(2))
        trackbar_update()
        Label_brightness_value.Text = TrackBar_brightness.Value
        ' Indices 4 and 5 hold the off-time; for example, 13 + 22 gives a period of 35.
        TrackBar_period.Value = TrackBar_brightness.Value + Integer.Parse(str(4)) * 10 + Integer.Parse(str(5))
        Label_period_value.Text = TrackBar_period.Value
        Label_Hz.Text = calc_Hz() & " Hz"
        ' The date part is fixed; only the HH:mm at indices 7..11 is kept.
        DateTimePicker1.Value = CDate("2000/1/1 " & str(7) & str(8) & str(9) & str(10) & str(11))
        ' This reads the alarm flag at index 13 of a reply laid out like "R13,22,07:00,E,+05".
        If str(13) = "E" Then
            RadioButton_ON.Checked = True
            RadioButton_OFF.Checked = False
        Else
            RadioButton_ON.Checked = False
            RadioButton_OFF.Checked = True
        End If
        ' For example, "+05" gives 5 and "-05" gives -5.
        Val = Integer.Parse(str(16)) * 10 + Integer.Parse(str(17))
        If str(15) = "-" Then
            Val = 0 - Val
        End If
        TextBox_cal.Text = Val

    End Sub

    Private Sub SerialPort1_DataReceived(sender As Object, e As IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' The handler runs on the port's thread, so Invoke with this delegate runs neonclocksetup
        ' on the UI thread.
        Dim del As New setupDelegate(AddressOf neonclocksetup)
        Dim readstr As String
        Dim check16 As UInt16
        Dim check16_recieve As UInt16
        Dim b As Integer
        Dim c As Char

        Try
            b = SerialPort1.BytesToRead
            ' Reads until no bytes are waiting; an unfinished line stays in buf_read for the next
            ' event.
            Do While b > 0 And SerialPort1.IsOpen   'すべてのバッファを'LF'まで読み出す
                c = Chr(SerialPort1.ReadByte())
                Select Case c
                    ' Carriage returns add nothing to the text, so CRLF and LF endings parse the
                    ' same way.
                    Case Chr(13)
                        buf_read_index = 0
                        Exit Select
                    Case Chr(10)
                        buf_read_index = 0
                        ' A line too short for the checksum, or a line feed before any text, is padded
                        ' with spaces to be checked like any other line.
                        buf_read = (buf_read & "").PadRight(23)
                        ' The checksum covers the 18-character body, such as "R13,22,07:00,E,+05".
                        check16 = crc16(&HFFFF, buf_read, 18)
                        ' This joins indices 19 to 22: the four hex checksum digits that follow the
                        ' 18-character body and one separator.
                        readstr = buf_read(19) & buf_read(20) & buf_read(21) & buf_read(22)
                        ' A non-hex checksum fails TryParse and is reported the same way as a
                        ' mismatch.
                        If Not UInt16.TryParse(readstr, Globalization.NumberStyles.HexNumber, Nothing, check16_recieve) OrElse check16 <> check16_recieve Then
                            MsgBox("CRCチェックサム通信エラー " & Chr(13) & "通信が途中で途切れたもしくはノイズ" & Chr(13) & "再起動してやり直す", 48, "ERROR")
                        Else    'valid response
                            ' Only lines starting with R update the controls; other valid lines
                            ' are dropped.
                            If buf_read(0) = "R" Then
                                Label_recieve_setup.Invoke(del, New Object() {buf_read})
                            End If     'change label by recieve message
                        End If
                        ' Cleared here so the next line starts empty, whether or not the check
                        ' passed.
                        buf_read = ""
                        Exit Select
                    Case Else
                        buf_read += c
                        buf_read_index += 1
                        Exit Select
                End Select
                b = SerialPort1.BytesToRead
            Loop

        Catch ex As IO.IOException
            ' An IOException while reading ends the whole application.
            Application.Exit()
        End Try

    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the port on exit only if a port was opened.
        If SerialPort1.IsOpen Then
            SerialPort1.Close()
        End If
    End Sub

End Class
