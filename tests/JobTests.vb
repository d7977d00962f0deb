' One test a job of ../shared/JOBS.md, through Form1 with the clock stand-in on the other end.
Public Class JobTests

    Private Shared Function Open() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ' Chooses the stand-in's port and waits until the clock's reply is loaded.
    Private Shared Sub Connect(form As Form1, clock As StandIn)
        form.ListBox1.SelectedItem = clock.Port
        Assert.True(StandIn.Pump(Function() form.Label_recieve_setup.Text.StartsWith("R"), 10), "no reply loaded")
    End Sub

    Private Shared Sub Scroll(bar As TrackBar, value As Integer)
        bar.Value = value
        ' Setting Value alone does not raise the Scroll event, so the protected OnScroll is
        ' invoked by reflection to act like a user's drag.
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub Start()
        Using form As Form1 = Open()
            Assert.Equal("NeonClock V1.0.00", form.Text)
            Assert.Equal(13, form.TrackBar_brightness.Value)
            Assert.Equal(35, form.TrackBar_period.Value)
            ' The expected Hz labels in these tests equal 31250 divided by the period, rounded:
            ' 31250/35 is about 892.9, shown as 893.
            Assert.Equal("893 Hz", form.Label_Hz.Text)
            Assert.NotEmpty(form.ListBox1.Items)
        End Using
    End Sub

    <Fact>
    Public Sub TimeIsShownAndSent()
        Using clock As New StandIn("13,22,07:00,D,+00", "/dev/ttyUSB91"), form As Form1 = Open()
            Connect(form, clock)
            Assert.True(StandIn.Pump(Function() form.Label_send_time.Text.StartsWith("$GPRMC"), 5))
            Dim line As String = form.Label_send_time.Text
            Assert.Matches("^\$GPRMC,\d{6}\.00,,,,,,,,\d{6}$", line)
            Dim sent As Date = Date.ParseExact(line.Substring(24) & line.Substring(7, 6), "ddMMyyHHmmss", CultureInfo.InvariantCulture)
            ' The sent time is UTC, while the shown time is checked against local time; the window
            ' from -1 to 3 seconds leaves room for the timer's delay.
            Assert.InRange((Date.UtcNow - sent).TotalSeconds, -1, 3)
            Dim shown As Date = Date.ParseExact(form.Label_Time.Text, "yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
            Assert.InRange((Date.Now - shown).TotalSeconds, -1, 3)
            Assert.True(StandIn.Pump(Function() clock.Printed("<< " & line), 5), "the clock did not get " & line)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectLoadsTheClocksSettings()
        Using clock As New StandIn("15,25,06:30,E,-12", "/dev/ttyUSB92"), other As New StandIn("13,22,07:00,D,+00", "/dev/ttyUSB96"), form As Form1 = Open()
            Connect(form, clock)
            Assert.Equal("$#?", form.Label_send_setup.Text)
            Assert.True(clock.Printed("<< $#?"))
            Assert.True(form.Button_alarm.Enabled AndAlso form.TrackBar_brightness.Enabled AndAlso form.TrackBar_period.Enabled)
            Assert.Equal("R15,25,06:30,E,-12 47C5", form.Label_recieve_setup.Text)
            Assert.Equal(15, form.TrackBar_brightness.Value)
            Assert.Equal(40, form.TrackBar_period.Value)
            Assert.Equal("781 Hz", form.Label_Hz.Text)
            Assert.Equal("06:30", form.DateTimePicker1.Value.ToString("HH:mm"))
            ' The E flag of the settings shows as the ON button.
            Assert.True(form.RadioButton_ON.Checked)
            Assert.False(form.RadioButton_OFF.Checked)
            Assert.Equal("-12", form.TextBox_cal.Text)

            ' A line cut short fails the check, and a port chosen next loads its clock's reply.
            Dim shown As New List(Of String)
            ' A Windows Forms timer ticks only while messages run, which Pump does, and each tick
            ' closes every form but the main one, keeping its title.
            Using closer As New Timer() With {.Interval = 100}
                AddHandler closer.Tick, Sub()
                                            For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot form).ToList()
                                                shown.Add(box.Text)
                                                box.Close()
                                            Next
                                        End Sub
                closer.Start()
                ' Sent as typed, so the window gets a line too short to pass its check.
                clock.Send("R1")
                StandIn.Pump(Function() shown.Count > 0, 5)
                form.ListBox1.SelectedItem = other.Port
                Assert.True(StandIn.Pump(Function() form.Label_recieve_setup.Text = "R13,22,07:00,D,+00 2275", 10), "no reply from " & other.Port)
            End Using
            ' Exactly one box appears: the short line causes it, and switching ports causes none.
            Assert.Equal({"ERROR"}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub BrightnessMovesThePeriodRangeAndPeriodShowsHz()
        Using form As Form1 = Open()
            Scroll(form.TrackBar_brightness, 3)
            ' Brightness 3 gives the period a range of 15 to 34, and the period ends at the top of
            ' that range.
            Assert.Equal(15, form.TrackBar_period.Minimum)
            Assert.Equal(34, form.TrackBar_period.Maximum)
            Assert.Equal("34", form.Label_period_value.Text)
            Assert.Equal("919 Hz", form.Label_Hz.Text)
            Scroll(form.TrackBar_period, 25)
            Assert.Equal("25", form.Label_period_value.Text)
            Assert.Equal("1250 Hz", form.Label_Hz.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CalibrationStopsAt99AndLeavesTheAlarm()
        Using clock As New StandIn("13,22,06:30,D,+98", "/dev/ttyUSB93"), form As Form1 = Open()
            Connect(form, clock)
            form.Button_up.PerformClick()
            ' Starting from +98, the second press stops at the limit of 99.
            form.Button_up.PerformClick()
            Assert.Equal("99", form.TextBox_cal.Text)
            form.TextBox_cal.Text = "-98"
            form.Button_down.PerformClick()
            form.Button_down.PerformClick()
            Assert.Equal("-99", form.TextBox_cal.Text)
            ' Changing the calibration must leave the alarm time from the clock unchanged.
            Assert.Equal("06:30", form.DateTimePicker1.Value.ToString("HH:mm"))
        End Using
    End Sub

    <Fact>
    Public Sub SendSetsTheClock()
        Using clock As New StandIn("13,22,07:00,D,+00", "/dev/ttyUSB94"), form As Form1 = Open()
            Connect(form, clock)
            ' The label is cleared because the coming reply repeats the one Connect loaded, and
            ' the wait would otherwise pass at once.
            form.Label_recieve_setup.Text = "_"
            form.Button_alarm.PerformClick()
            Assert.Equal("$#C13,22,07:00,D,+00 3FC5", form.Label_send_setup.Text)
            Assert.True(form.Timer1.Enabled)
            Assert.True(StandIn.Pump(Function() form.Label_recieve_setup.Text = "R13,22,07:00,D,+00 2275", 5))
            Assert.True(clock.Printed("<< $#C13,22,07:00,D,+00 3FC5"))

            form.Button_down.PerformClick()
            form.Button_alarm.PerformClick()
            ' One press down turns the correction from +00 to -01, and the CRC changes with it.
            Assert.Equal("$#C13,22,07:00,D,-01 F895", form.Label_send_setup.Text)
            Assert.True(StandIn.Pump(Function() form.Label_recieve_setup.Text = "R13,22,07:00,D,-01 E525", 5))
        End Using
    End Sub

    <Fact>
    Public Sub CloseClosesThePort()
        Using clock As New StandIn("13,22,07:00,D,+00", "/dev/ttyUSB95"), form As Form1 = Open()
            Connect(form, clock)
            Assert.True(form.SerialPort1.IsOpen)
            form.Close()
            ' Closing the window must also close the serial port.
            Assert.False(form.SerialPort1.IsOpen)
        End Using
    End Sub
End Class
