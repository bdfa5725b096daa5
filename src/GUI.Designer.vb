<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GUI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GUI))
        Me.uart_textbox = New System.Windows.Forms.TextBox()
        Me.send_button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.number_of_charecters = New System.Windows.Forms.RichTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.z_bar = New System.Windows.Forms.ProgressBar()
        Me.y_bar = New System.Windows.Forms.ProgressBar()
        Me.x_bar = New System.Windows.Forms.ProgressBar()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.get_time_button = New System.Windows.Forms.Button()
        Me.set_time_button = New System.Windows.Forms.Button()
        Me.Enable_rtc_button = New System.Windows.Forms.Button()
        Me.seconds_text = New System.Windows.Forms.TextBox()
        Me.minutes_text = New System.Windows.Forms.TextBox()
        Me.hours_text = New System.Windows.Forms.TextBox()
        Me.days_text = New System.Windows.Forms.TextBox()
        Me.about_button = New System.Windows.Forms.Button()
        Me.interrupt_timer = New System.Windows.Forms.Timer(Me.components)
        Me.usb_device_interrupt = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uart_textbox
        '
        Me.uart_textbox.HideSelection = False
        Me.uart_textbox.Location = New System.Drawing.Point(25, 45)
        Me.uart_textbox.MaxLength = 1024
        Me.uart_textbox.Multiline = True
        Me.uart_textbox.Name = "uart_textbox"
        Me.uart_textbox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.uart_textbox.Size = New System.Drawing.Size(324, 64)
        Me.uart_textbox.TabIndex = 0
        '
        'send_button
        '
        Me.send_button.Location = New System.Drawing.Point(25, 115)
        Me.send_button.Name = "send_button"
        Me.send_button.Size = New System.Drawing.Size(75, 23)
        Me.send_button.TabIndex = 1
        Me.send_button.Text = "Send"
        Me.send_button.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(161, 120)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Number of characters:"
        '
        'number_of_charecters
        '
        Me.number_of_charecters.Location = New System.Drawing.Point(276, 115)
        Me.number_of_charecters.MaxLength = 10
        Me.number_of_charecters.Multiline = False
        Me.number_of_charecters.Name = "number_of_charecters"
        Me.number_of_charecters.ReadOnly = True
        Me.number_of_charecters.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.number_of_charecters.Size = New System.Drawing.Size(73, 22)
        Me.number_of_charecters.TabIndex = 3
        Me.number_of_charecters.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.number_of_charecters)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.send_button)
        Me.GroupBox1.Controls.Add(Me.uart_textbox)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 219)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(365, 148)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bulk Transfer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "UART: 115.2Kbps 8-N-1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.z_bar)
        Me.GroupBox2.Controls.Add(Me.y_bar)
        Me.GroupBox2.Controls.Add(Me.x_bar)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 192)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Interrupt Transfer"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "z axis:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(22, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "y axis:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "x axis:"
        '
        'z_bar
        '
        Me.z_bar.Location = New System.Drawing.Point(25, 145)
        Me.z_bar.Maximum = 400
        Me.z_bar.Name = "z_bar"
        Me.z_bar.Size = New System.Drawing.Size(140, 23)
        Me.z_bar.TabIndex = 2
        '
        'y_bar
        '
        Me.y_bar.Location = New System.Drawing.Point(25, 90)
        Me.y_bar.Maximum = 400
        Me.y_bar.Name = "y_bar"
        Me.y_bar.Size = New System.Drawing.Size(140, 23)
        Me.y_bar.TabIndex = 1
        '
        'x_bar
        '
        Me.x_bar.Location = New System.Drawing.Point(25, 36)
        Me.x_bar.Maximum = 400
        Me.x_bar.Name = "x_bar"
        Me.x_bar.Size = New System.Drawing.Size(140, 23)
        Me.x_bar.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.get_time_button)
        Me.GroupBox3.Controls.Add(Me.set_time_button)
        Me.GroupBox3.Controls.Add(Me.Enable_rtc_button)
        Me.GroupBox3.Controls.Add(Me.seconds_text)
        Me.GroupBox3.Controls.Add(Me.minutes_text)
        Me.GroupBox3.Controls.Add(Me.hours_text)
        Me.GroupBox3.Controls.Add(Me.days_text)
        Me.GroupBox3.Location = New System.Drawing.Point(207, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(175, 192)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Control Transfer"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(88, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Seconds:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 59)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "Minutes:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(88, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Hours:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(22, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 13)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Days:"
        '
        'get_time_button
        '
        Me.get_time_button.Location = New System.Drawing.Point(25, 160)
        Me.get_time_button.Name = "get_time_button"
        Me.get_time_button.Size = New System.Drawing.Size(125, 22)
        Me.get_time_button.TabIndex = 6
        Me.get_time_button.Text = "GET_TIME"
        Me.get_time_button.UseVisualStyleBackColor = True
        '
        'set_time_button
        '
        Me.set_time_button.Location = New System.Drawing.Point(25, 132)
        Me.set_time_button.Name = "set_time_button"
        Me.set_time_button.Size = New System.Drawing.Size(125, 22)
        Me.set_time_button.TabIndex = 5
        Me.set_time_button.Text = "SET_TIME"
        Me.set_time_button.UseVisualStyleBackColor = True
        '
        'Enable_rtc_button
        '
        Me.Enable_rtc_button.Location = New System.Drawing.Point(25, 104)
        Me.Enable_rtc_button.Name = "Enable_rtc_button"
        Me.Enable_rtc_button.Size = New System.Drawing.Size(125, 22)
        Me.Enable_rtc_button.TabIndex = 4
        Me.Enable_rtc_button.Text = "Enable RTC"
        Me.Enable_rtc_button.UseVisualStyleBackColor = True
        '
        'seconds_text
        '
        Me.seconds_text.Location = New System.Drawing.Point(91, 74)
        Me.seconds_text.MaxLength = 2
        Me.seconds_text.Name = "seconds_text"
        Me.seconds_text.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.seconds_text.Size = New System.Drawing.Size(60, 20)
        Me.seconds_text.TabIndex = 3
        '
        'minutes_text
        '
        Me.minutes_text.Location = New System.Drawing.Point(25, 74)
        Me.minutes_text.MaxLength = 2
        Me.minutes_text.Name = "minutes_text"
        Me.minutes_text.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.minutes_text.Size = New System.Drawing.Size(60, 20)
        Me.minutes_text.TabIndex = 2
        '
        'hours_text
        '
        Me.hours_text.Location = New System.Drawing.Point(91, 36)
        Me.hours_text.MaxLength = 2
        Me.hours_text.Name = "hours_text"
        Me.hours_text.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.hours_text.Size = New System.Drawing.Size(60, 20)
        Me.hours_text.TabIndex = 1
        '
        'days_text
        '
        Me.days_text.Location = New System.Drawing.Point(25, 36)
        Me.days_text.MaxLength = 5
        Me.days_text.Name = "days_text"
        Me.days_text.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.days_text.Size = New System.Drawing.Size(60, 20)
        Me.days_text.TabIndex = 0
        '
        'about_button
        '
        Me.about_button.Location = New System.Drawing.Point(293, 374)
        Me.about_button.Name = "about_button"
        Me.about_button.Size = New System.Drawing.Size(88, 26)
        Me.about_button.TabIndex = 7
        Me.about_button.Text = "About"
        Me.about_button.UseVisualStyleBackColor = True
        '
        'interrupt_timer
        '
        '
        'usb_device_interrupt
        '
        Me.usb_device_interrupt.Enabled = True
        Me.usb_device_interrupt.Interval = 5
        '
        'GUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 412)
        Me.Controls.Add(Me.about_button)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "GUI"
        Me.Text = "Galmevan ColdFire MCF522xx App"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uart_textbox As System.Windows.Forms.TextBox
    Friend WithEvents send_button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents about_button As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents z_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents y_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents x_bar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents get_time_button As System.Windows.Forms.Button
    Friend WithEvents set_time_button As System.Windows.Forms.Button
    Friend WithEvents Enable_rtc_button As System.Windows.Forms.Button
    Friend WithEvents seconds_text As System.Windows.Forms.TextBox
    Friend WithEvents minutes_text As System.Windows.Forms.TextBox
    Friend WithEvents hours_text As System.Windows.Forms.TextBox
    Friend WithEvents days_text As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents number_of_charecters As System.Windows.Forms.RichTextBox
    Friend WithEvents interrupt_timer As System.Windows.Forms.Timer
    Friend WithEvents usb_device_interrupt As System.Windows.Forms.Timer

End Class
