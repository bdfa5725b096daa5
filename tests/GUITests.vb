<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test runs the program's window on a stand-in board of its own: a fresh folder named by
' COLDFIRE_BOARD. A MsgBox is closed from here and its text kept in messages.
Public Class GUITests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp folder. xUnit makes a new instance for each test, so each test
    ''' gets its own empty board.
    ''' </summary>
    ReadOnly board As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' Tick and Interval make this a Windows Forms timer. Its ticks run on the UI thread even
    ''' inside a modal box's message loop, so it can close the box while the caller waits.
    ''' </summary>
    ReadOnly dismiss_timer As New Timer With {.Interval = 20}
    Dim form As GUI

    Public Sub New()
        Directory.CreateDirectory(board)
        ' The variable is process-wide, as is the USB_API module's state, which is why the
        ' assembly attribute turns off parallel tests.
        Environment.SetEnvironmentVariable("COLDFIRE_BOARD", board)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing AndAlso form.IsDisposed = False Then
            form.Close()
        End If
        dismiss_timer.Dispose()
        If Directory.Exists(board) Then
            Directory.Delete(board, True)
        End If
    End Sub

    Private Sub open_gui()
        AddHandler dismiss_timer.Tick, AddressOf dismiss_message_box
        dismiss_timer.Start()
        form = New GUI()
        form.Show()
    End Sub

    Private Sub dismiss_message_box(ByVal sender As Object, ByVal e As EventArgs)
        For Each open_form As Form In Application.OpenForms
            ' Boxes are found by type name, and their text is read by reflection from the
            ' non-public msgbox_text field. Leaving the loop at once avoids enumerating OpenForms
            ' after Close has changed it.
            If open_form.GetType().Name = "MessageBoxForm" Then
                messages.Add(open_form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open_form))
                open_form.Close()
                Exit For
            End If
        Next
    End Sub

    Private Shared Sub click(ByVal button As Button)
        ' Raises MouseClick through the protected OnMouseClick. Handlers such as About's OK button
        ' listen for MouseClick, and Button.PerformClick raises only Click.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    ' Lets the window's timers run until done says so, or for a while at most.
    Private Shared Function pump(ByVal done As Func(Of Boolean), Optional ByVal milliseconds As Integer = 3000) As Boolean
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        ' DoEvents lets the window's timers run on this thread between checks. done is asked once
        ' more at the end, so a condition met right at the deadline still counts.
        Do While done() = False AndAlso DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        pump = done()
    End Function

    Private Shared Function board_clock() As Byte()
        Dim packet As WINUSB_SETUP_PACKET
        Dim clock(4) As Byte
        ' 0xC0 is a device-to-host vendor request. The result is ignored, so a failed read leaves
        ' five zeros.
        packet.RequestType = &HC0
        packet.Request = &H56
        packet.Length = 5
        USB_API.usb_ControlTransfer(packet, clock, 5, 0)
        board_clock = clock
    End Function

    <Fact>
    Public Sub start_opens_the_board_and_runs_the_axis_timer()
        open_gui()
        Assert.True(form.Visible)
        Assert.True(form.interrupt_timer.Enabled)
        Assert.Equal(8, form.interrupt_timer.Interval)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub start_with_no_board_says_so_and_ends()
        ' Without the folder, usb_open_device fails, so the window must show this one message and
        ' then close.
        Directory.Delete(board)
        open_gui()
        Assert.True(pump(Function() form.IsDisposed))
        Assert.Equal({"USB error during init - connect usb device"}, messages)
    End Sub

    <Fact>
    Public Sub axes_show_the_board_accelerometer()
        ' The stub sends each axis as two bytes, high byte first: 200 goes as 00 C8 and 400 as 01
        ' 90. The bars must show the raw values.
        File.WriteAllText(Path.Combine(board, "accel"), "0 200 400" & vbLf)
        open_gui()
        pump(Function() form.z_bar.Value <> 0)
        Assert.Equal({0, 200, 400}, {form.x_bar.Value, form.y_bar.Value, form.z_bar.Value})
    End Sub

    <Fact>
    Public Sub axes_stay_when_no_report_is_read()
        Dim accel As String = Path.Combine(board, "accel")
        File.WriteAllText(accel, "10 20 30")
        open_gui()
        Assert.True(pump(Function() form.z_bar.Value = 30))
        ' From here every read fails with nothing transferred. 200 ms gives the timer many ticks,
        ' and the bars must keep their last values.
        File.Delete(accel)
        pump(Function() False, 200)
        Assert.Equal({10, 20, 30}, {form.x_bar.Value, form.y_bar.Value, form.z_bar.Value})
    End Sub

    <Fact>
    Public Sub uart_send_counts_and_appends_to_the_board_uart()
        open_gui()
        form.uart_textbox.Text = "hello"
        Assert.Equal("5", form.number_of_charecters.Text)
        click(form.send_button)
        ' ReadAllText decodes UTF-8 unless a byte-order mark says otherwise, so each send must
        ' append UTF-8 with no mark. wörld is five characters but six bytes.
        form.uart_textbox.Text = "wörld"
        click(form.send_button)
        Assert.Equal("hellowörld", File.ReadAllText(Path.Combine(board, "uart")))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub enable_rtc_starts_the_board_clock()
        open_gui()
        click(form.Enable_rtc_button)
        ' The stub clock counts whole seconds of DateTime.Now and starts stopped at 0 on open, so
        ' the seconds byte reaches 1 only if the clock is running.
        Threading.Thread.Sleep(1100)
        Assert.True(board_clock()(4) >= 1)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub set_time_sets_the_board_clock()
        open_gui()
        form.days_text.Text = "1000"
        form.hours_text.Text = "12"
        form.minutes_text.Text = "34"
        form.seconds_text.Text = "56"
        click(form.set_time_button)
        Assert.Empty(messages)
        ' 1000 days is 0x03E8, sent as 3 and 232. The stub then holds 86,445,296 seconds, which
        ' reads back exactly because the clock is still stopped.
        Assert.Equal(New Byte() {&H3, &HE8, 12, 34, 56}, board_clock())
    End Sub

    <Fact>
    Public Sub set_time_refuses_bad_fields_and_sends_nothing()
        open_gui()
        ' Each row is days, hours, minutes, seconds and the one message expected. 65536 overflows
        ' the two bytes kept for days.
        Dim cases = New String()() {
            New String() {"", "1", "1", "1", "Days must be an integer"},
            New String() {"1", "x", "1", "1", "Hours must be an integer"},
            New String() {"1", "1", "1.x", "1", "Minutes must be an integer"},
            New String() {"1", "1", "1", " ", "Seconds must be an integer"},
            New String() {"1", "-1", "1", "1", "Days, hours, minutes and seconds cannot be negative"},
            New String() {"65536", "1", "1", "1", "Days cannot be greater than 65535"},
            New String() {"1", "24", "1", "1", "Hours cannot be greater than 23"},
            New String() {"1", "1", "60", "1", "Minutes cannot be greater than 59"},
            New String() {"1", "1", "1", "60", "Seconds cannot be greater than 59"}}
        For Each fields As String() In cases
            messages.Clear()
            form.days_text.Text = fields(0)
            form.hours_text.Text = fields(1)
            form.minutes_text.Text = fields(2)
            form.seconds_text.Text = fields(3)
            click(form.set_time_button)
            Assert.Equal({fields(4)}, messages)
            ' A clock still reading all zeros shows that no set request reached the board for any
            ' bad row.
            Assert.Equal(New Byte() {0, 0, 0, 0, 0}, board_clock())
        Next
    End Sub

    <Fact>
    Public Sub get_time_shows_the_board_clock()
        open_gui()
        Dim packet As WINUSB_SETUP_PACKET
        packet.RequestType = &H40
        packet.Request = &H49
        packet.Length = 5
        ' 0x40 is a host-to-device vendor request. The clock is set in the stub directly, so the
        ' get button alone must decode 3, 232 into 1000.
        Assert.True(USB_API.usb_ControlTransfer(packet, New Byte() {&H3, &HE8, 12, 34, 56}, 5, 0))
        click(form.get_time_button)
        Assert.Equal({"1000", "12", "34", "56"}, {form.days_text.Text, form.hours_text.Text, form.minutes_text.Text, form.seconds_text.Text})
    End Sub

    <Fact>
    Public Sub unplugging_the_board_closes_the_window()
        open_gui()
        ' Every stub call now fails, and the window must close itself without a message box.
        Directory.Delete(board)
        Assert.True(pump(Function() form.IsDisposed))
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub closing_the_window_frees_the_device()
        open_gui()
        form.Close()
        ' The folder still exists, so this is false only if closing the window freed the device.
        Assert.False(USB_API.usb_QueryDeviceInformation(1, 1, New Byte(4) {}))
    End Sub

    <Fact>
    Public Sub about_opens_the_about_window()
        open_gui()
        click(form.about_button)
        Dim about_form As About = Application.OpenForms.OfType(Of About)().Single()
        Assert.Equal("ColdFireUSB 1.0.0.0", about_form.name_label.Text)
        click(about_form.ok_button)
        Assert.True(about_form.IsDisposed)
    End Sub
End Class
