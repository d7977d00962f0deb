<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TrackBar_brightness = New System.Windows.Forms.TrackBar()
        Me.TrackBar_period = New System.Windows.Forms.TrackBar()
        Me.Label_send_setup = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label_Time = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.RadioButton_ON = New System.Windows.Forms.RadioButton()
        Me.RadioButton_OFF = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button_alarm = New System.Windows.Forms.Button()
        Me.Label_brightness = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label_s = New System.Windows.Forms.Label()
        Me.Label_r = New System.Windows.Forms.Label()
        Me.Label_recieve_setup = New System.Windows.Forms.Label()
        Me.Button_down = New System.Windows.Forms.Button()
        Me.Button_up = New System.Windows.Forms.Button()
        Me.TextBox_cal = New System.Windows.Forms.TextBox()
        Me.Label_cal = New System.Windows.Forms.Label()
        Me.Label_period_value = New System.Windows.Forms.Label()
        Me.Label_period = New System.Windows.Forms.Label()
        Me.Label_brightness_value = New System.Windows.Forms.Label()
        Me.Label_send_time = New System.Windows.Forms.Label()
        Me.Label_Hz = New System.Windows.Forms.Label()
        CType(Me.TrackBar_brightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar_period, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'TrackBar_brightness
        '
        Me.TrackBar_brightness.BackColor = System.Drawing.Color.DarkOrange
        Me.TrackBar_brightness.Enabled = False
        Me.TrackBar_brightness.LargeChange = 1
        Me.TrackBar_brightness.Location = New System.Drawing.Point(9, 35)
        Me.TrackBar_brightness.Minimum = 1
        Me.TrackBar_brightness.Name = "TrackBar_brightness"
        Me.TrackBar_brightness.Size = New System.Drawing.Size(157, 45)
        Me.TrackBar_brightness.TabIndex = 4
        Me.TrackBar_brightness.Value = 1
        '
        'TrackBar_period
        '
        Me.TrackBar_period.BackColor = System.Drawing.Color.Gray
        Me.TrackBar_period.Enabled = False
        Me.TrackBar_period.LargeChange = 1
        Me.TrackBar_period.Location = New System.Drawing.Point(179, 35)
        Me.TrackBar_period.Minimum = 1
        Me.TrackBar_period.Name = "TrackBar_period"
        Me.TrackBar_period.Size = New System.Drawing.Size(157, 45)
        Me.TrackBar_period.TabIndex = 3
        Me.TrackBar_period.Value = 1
        '
        'Label_send_setup
        '
        Me.Label_send_setup.AutoSize = True
        Me.Label_send_setup.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_send_setup.Location = New System.Drawing.Point(52, 175)
        Me.Label_send_setup.Name = "Label_send_setup"
        Me.Label_send_setup.Size = New System.Drawing.Size(11, 12)
        Me.Label_send_setup.TabIndex = 2
        Me.Label_send_setup.Text = "_"
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 23
        Me.ListBox1.Location = New System.Drawing.Point(265, 9)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(90, 73)
        Me.ListBox1.TabIndex = 1
        '
        'Label_Time
        '
        Me.Label_Time.AutoSize = True
        Me.Label_Time.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Time.Location = New System.Drawing.Point(9, 9)
        Me.Label_Time.Name = "Label_Time"
        Me.Label_Time.Size = New System.Drawing.Size(248, 28)
        Me.Label_Time.TabIndex = 0
        Me.Label_Time.Text = "YYYY/MM/DD HH:mm:SS"
        Me.Label_Time.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label_Time.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CalendarFont = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.CustomFormat = "HH:mm"
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(11, 128)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.ShowUpDown = True
        Me.DateTimePicker1.Size = New System.Drawing.Size(81, 36)
        Me.DateTimePicker1.TabIndex = 5
        Me.DateTimePicker1.Value = New Date(2016, 8, 25, 7, 0, 0, 0)
        '
        'RadioButton_ON
        '
        Me.RadioButton_ON.AutoSize = True
        Me.RadioButton_ON.Enabled = False
        Me.RadioButton_ON.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton_ON.Location = New System.Drawing.Point(98, 122)
        Me.RadioButton_ON.Name = "RadioButton_ON"
        Me.RadioButton_ON.Size = New System.Drawing.Size(52, 28)
        Me.RadioButton_ON.TabIndex = 6
        Me.RadioButton_ON.Text = "ON"
        Me.RadioButton_ON.UseVisualStyleBackColor = True
        '
        'RadioButton_OFF
        '
        Me.RadioButton_OFF.AutoSize = True
        Me.RadioButton_OFF.Checked = True
        Me.RadioButton_OFF.Enabled = False
        Me.RadioButton_OFF.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.RadioButton_OFF.Location = New System.Drawing.Point(98, 142)
        Me.RadioButton_OFF.Name = "RadioButton_OFF"
        Me.RadioButton_OFF.Size = New System.Drawing.Size(58, 28)
        Me.RadioButton_OFF.TabIndex = 7
        Me.RadioButton_OFF.TabStop = True
        Me.RadioButton_OFF.Text = "OFF"
        Me.RadioButton_OFF.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(7, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 28)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "アラーム"
        '
        'Button_alarm
        '
        Me.Button_alarm.Enabled = False
        Me.Button_alarm.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button_alarm.Location = New System.Drawing.Point(264, 165)
        Me.Button_alarm.Margin = New System.Windows.Forms.Padding(5)
        Me.Button_alarm.Name = "Button_alarm"
        Me.Button_alarm.Size = New System.Drawing.Size(78, 38)
        Me.Button_alarm.TabIndex = 9
        Me.Button_alarm.Text = "設定"
        Me.Button_alarm.UseVisualStyleBackColor = True
        '
        'Label_brightness
        '
        Me.Label_brightness.AutoSize = True
        Me.Label_brightness.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_brightness.Location = New System.Drawing.Point(5, 7)
        Me.Label_brightness.Name = "Label_brightness"
        Me.Label_brightness.Size = New System.Drawing.Size(69, 28)
        Me.Label_brightness.TabIndex = 10
        Me.Label_brightness.Text = "明るさ"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.Controls.Add(Me.Label_s)
        Me.Panel1.Controls.Add(Me.Label_r)
        Me.Panel1.Controls.Add(Me.Label_recieve_setup)
        Me.Panel1.Controls.Add(Me.Button_down)
        Me.Panel1.Controls.Add(Me.Button_up)
        Me.Panel1.Controls.Add(Me.TextBox_cal)
        Me.Panel1.Controls.Add(Me.Label_send_setup)
        Me.Panel1.Controls.Add(Me.Label_cal)
        Me.Panel1.Controls.Add(Me.Label_Hz)
        Me.Panel1.Controls.Add(Me.Label_period_value)
        Me.Panel1.Controls.Add(Me.Label_period)
        Me.Panel1.Controls.Add(Me.Label_brightness_value)
        Me.Panel1.Controls.Add(Me.Label_brightness)
        Me.Panel1.Controls.Add(Me.Button_alarm)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.RadioButton_OFF)
        Me.Panel1.Controls.Add(Me.RadioButton_ON)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.TrackBar_period)
        Me.Panel1.Controls.Add(Me.TrackBar_brightness)
        Me.Panel1.Location = New System.Drawing.Point(7, 88)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(348, 215)
        Me.Panel1.TabIndex = 11
        '
        'Label_s
        '
        Me.Label_s.AutoSize = True
        Me.Label_s.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_s.Location = New System.Drawing.Point(10, 175)
        Me.Label_s.Name = "Label_s"
        Me.Label_s.Size = New System.Drawing.Size(29, 12)
        Me.Label_s.TabIndex = 21
        Me.Label_s.Text = "送信"
        '
        'Label_r
        '
        Me.Label_r.AutoSize = True
        Me.Label_r.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_r.Location = New System.Drawing.Point(10, 192)
        Me.Label_r.Name = "Label_r"
        Me.Label_r.Size = New System.Drawing.Size(29, 12)
        Me.Label_r.TabIndex = 20
        Me.Label_r.Text = "受信"
        '
        'Label_recieve_setup
        '
        Me.Label_recieve_setup.AutoSize = True
        Me.Label_recieve_setup.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_recieve_setup.Location = New System.Drawing.Point(52, 192)
        Me.Label_recieve_setup.Name = "Label_recieve_setup"
        Me.Label_recieve_setup.Size = New System.Drawing.Size(11, 12)
        Me.Label_recieve_setup.TabIndex = 19
        Me.Label_recieve_setup.Text = "_"
        '
        'Button_down
        '
        Me.Button_down.Enabled = False
        Me.Button_down.Location = New System.Drawing.Point(231, 144)
        Me.Button_down.Name = "Button_down"
        Me.Button_down.Size = New System.Drawing.Size(28, 20)
        Me.Button_down.TabIndex = 18
        Me.Button_down.Text = "▼"
        Me.Button_down.UseVisualStyleBackColor = True
        '
        'Button_up
        '
        Me.Button_up.Enabled = False
        Me.Button_up.Location = New System.Drawing.Point(231, 127)
        Me.Button_up.Name = "Button_up"
        Me.Button_up.Size = New System.Drawing.Size(28, 20)
        Me.Button_up.TabIndex = 17
        Me.Button_up.Text = "▲"
        Me.Button_up.UseVisualStyleBackColor = True
        '
        'TextBox_cal
        '
        Me.TextBox_cal.Enabled = False
        Me.TextBox_cal.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox_cal.Location = New System.Drawing.Point(170, 128)
        Me.TextBox_cal.Name = "TextBox_cal"
        Me.TextBox_cal.Size = New System.Drawing.Size(55, 36)
        Me.TextBox_cal.TabIndex = 16
        Me.TextBox_cal.Text = "0"
        Me.TextBox_cal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label_cal
        '
        Me.Label_cal.AutoSize = True
        Me.Label_cal.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_cal.Location = New System.Drawing.Point(162, 99)
        Me.Label_cal.Name = "Label_cal"
        Me.Label_cal.Size = New System.Drawing.Size(103, 28)
        Me.Label_cal.TabIndex = 15
        Me.Label_cal.Text = "校正 秒/日"
        '
        'Label_period_value
        '
        Me.Label_period_value.AutoSize = True
        Me.Label_period_value.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_period_value.Location = New System.Drawing.Point(230, 7)
        Me.Label_period_value.Name = "Label_period_value"
        Me.Label_period_value.Size = New System.Drawing.Size(24, 28)
        Me.Label_period_value.TabIndex = 13
        Me.Label_period_value.Text = "0"
        '
        'Label_period
        '
        Me.Label_period.AutoSize = True
        Me.Label_period.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_period.Location = New System.Drawing.Point(174, 7)
        Me.Label_period.Name = "Label_period"
        Me.Label_period.Size = New System.Drawing.Size(50, 28)
        Me.Label_period.TabIndex = 12
        Me.Label_period.Text = "周期"
        '
        'Label_brightness_value
        '
        Me.Label_brightness_value.AutoSize = True
        Me.Label_brightness_value.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_brightness_value.Location = New System.Drawing.Point(70, 7)
        Me.Label_brightness_value.Name = "Label_brightness_value"
        Me.Label_brightness_value.Size = New System.Drawing.Size(24, 28)
        Me.Label_brightness_value.TabIndex = 11
        Me.Label_brightness_value.Text = "0"
        '
        'Label_send_time
        '
        Me.Label_send_time.AutoSize = True
        Me.Label_send_time.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_send_time.Location = New System.Drawing.Point(12, 70)
        Me.Label_send_time.Name = "Label_send_time"
        Me.Label_send_time.Size = New System.Drawing.Size(11, 12)
        Me.Label_send_time.TabIndex = 12
        Me.Label_send_time.Text = "_"
        '
        'Label_Hz
        '
        Me.Label_Hz.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label_Hz.Location = New System.Drawing.Point(244, 83)
        Me.Label_Hz.Name = "Label_Hz"
        Me.Label_Hz.Size = New System.Drawing.Size(100, 23)
        Me.Label_Hz.TabIndex = 14
        Me.Label_Hz.Text = "Hz"
        Me.Label_Hz.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 310)
        Me.Controls.Add(Me.Label_send_time)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label_Time)
        Me.Controls.Add(Me.ListBox1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "NeonClock"
        CType(Me.TrackBar_brightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar_period, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents TrackBar_brightness As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar_period As System.Windows.Forms.TrackBar
    Friend WithEvents Label_send_setup As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label_Time As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RadioButton_ON As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_OFF As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button_alarm As System.Windows.Forms.Button
    Friend WithEvents Label_brightness As Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label_period As System.Windows.Forms.Label
    Friend WithEvents Label_brightness_value As System.Windows.Forms.Label
    Friend WithEvents Label_period_value As System.Windows.Forms.Label
    Friend WithEvents Label_send_time As System.Windows.Forms.Label
    Friend WithEvents TextBox_cal As System.Windows.Forms.TextBox
    Friend WithEvents Label_cal As System.Windows.Forms.Label
    Friend WithEvents Button_down As System.Windows.Forms.Button
    Friend WithEvents Button_up As System.Windows.Forms.Button
    Friend WithEvents Label_s As System.Windows.Forms.Label
    Friend WithEvents Label_r As System.Windows.Forms.Label
    Friend WithEvents Label_recieve_setup As System.Windows.Forms.Label
    Friend WithEvents Label_Hz As System.Windows.Forms.Label

End Class
