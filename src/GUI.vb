''' <summary>
''' A Windows Forms front end for a USB device reached through the USB_API wrapper. On load it opens
''' the device and queries two pipes, and buttons then send vendor control requests to set, read and
''' enable a real-time clock or push text over a bulk pipe. A timer polls the interrupt pipe for
''' three 16-bit values shown in progress bars. The pipe records usb_ep0 and usb_ep1 are filled by
''' usb_endpoint_init and used by every later transfer. The open_device flag is cleared by the
''' disconnect poll, and FormClosing frees the device only while the flag is set.
''' </summary>
Public Class GUI
    Dim usb_ep0 As WINUSB_PIPE_INFORMATION
    Dim usb_ep1 As WINUSB_PIPE_INFORMATION
    ''' <summary>
    ''' Holds 1 once usb_init has opened the device, and 0 before that or after the disconnect poll
    ''' fails. It gates usb_close on closing and the query in usb_still_connected.
    ''' </summary>
    Dim open_device As Integer

    Private Sub Enable_rtc_button_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Enable_rtc_button.MouseClick
        If rtc_enable() = False Then
            MsgBox("USB error")
            Exit Sub
        End If
    End Sub

    Private Sub GUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If usb_init() = False Then
            MsgBox("USB error during init - connect usb device")
            ' Closing here skips the flag assignment below, so FormClosing does not call usb_close
            ' for a device that never opened.
            Me.Close()
            Exit Sub
        End If

        ' Set once the open succeeds, so that FormClosing frees the device even when the pipe
        ' setup fails.
        open_device = 1
        If usb_endpoint_init() = False Then
            MsgBox("USB descriptor error")
            Me.Close()
        End If
    End Sub

    Private Sub GUI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If open_device = 1 Then
            usb_close()
        End If
    End Sub

    Private Sub uart_textbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uart_textbox.TextChanged
        ' This counts characters, not the UTF-8 bytes actually sent, so a non-ASCII character can
        ' make the sent length larger than shown.
        number_of_charecters.Text = uart_textbox.TextLength
    End Sub

    Private Sub send_button_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles send_button.MouseClick
        Dim Buffer() As Byte
        Dim text_encoding As New System.Text.UTF8Encoding
        ' Buffer.Length is the UTF-8 byte count passed on. For example, the text "é" gives two
        ' bytes.
        Buffer = text_encoding.GetBytes(uart_textbox.Text)

        If uart_bulk_transfer(Buffer, Buffer.Length) = False Then
            MsgBox("Bulk error")
            Exit Sub
        End If
    End Sub

    Private Sub set_time_button_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles set_time_button.MouseClick
        Dim Buffer(4) As Byte
        Dim day_reg As Integer
        Dim hour_reg As Integer
        Dim minute_reg As Integer
        Dim second_reg As Integer

        ' IsNumeric also accepts decimals such as "12.7". Val then returns 12.7, and the Integer
        ' assignment rounds it to 13 before the range checks.
        If IsNumeric(days_text.Text) = False Then
            MsgBox("Days must be an integer")
            Exit Sub
        End If

        If IsNumeric(hours_text.Text) = False Then
            MsgBox("Hours must be an integer")
            Exit Sub
        End If

        If IsNumeric(minutes_text.Text) = False Then
            MsgBox("Minutes must be an integer")
            Exit Sub
        End If

        If IsNumeric(seconds_text.Text) = False Then
            MsgBox("Seconds must be an integer")
            Exit Sub
        End If

        day_reg = Val(days_text.Text)
        hour_reg = Val(hours_text.Text)
        minute_reg = Val(minutes_text.Text)
        second_reg = Val(seconds_text.Text)

        If day_reg < 0 Or hour_reg < 0 Or minute_reg < 0 Or second_reg < 0 Then
            MsgBox("Days, hours, minutes and seconds cannot be negative")
            Exit Sub
        End If

        ' The day count travels as two bytes, so 65535 is the largest value that fits.
        If day_reg > 65535 Then
            MsgBox("Days cannot be greater than 65535")
            Exit Sub
        End If

        ' Each remaining field takes one byte, and these limits keep it within Byte range so the
        ' assignments below cannot overflow.
        If hour_reg > 23 Then
            MsgBox("Hours cannot be greater than 23")
            Exit Sub
        End If

        If minute_reg > 59 Then
            MsgBox("Minutes cannot be greater than 59")
            Exit Sub
        End If

        If second_reg > 59 Then
            MsgBox("Seconds cannot be greater than 59")
            Exit Sub
        End If

        'days MSB
        Buffer(0) = (day_reg And &HFF00) >> 8
        'day LSB
        Buffer(1) = (day_reg And &HFF)
        'hours
        Buffer(2) = hour_reg
        'minutes
        Buffer(3) = minute_reg
        'seconds
        Buffer(4) = second_reg

        ' The payload is day high byte, day low byte, hours, minutes and seconds. For example, 300
        ' days at 14:05:09 gives 01 2C 0E 05 09.
        If rtc_set_clock(Buffer) = False Then
            MsgBox("RTC set clock error")
            Exit Sub
        End If
    End Sub

    Private Sub get_time_button_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles get_time_button.MouseClick
        Dim Buffer(4) As Byte
        If rtc_get_clock(Buffer) = False Then
            MsgBox("RTC get clock error")
            Exit Sub
        End If
        ' This reassembles the big-endian day count: bytes 01 2C give 256 + 44 = 300. CInt widens
        ' first, because a Byte shift count is masked to three bits and Byte << 8 would leave the
        ' value unshifted.
        days_text.Text = (CInt(Buffer(0)) << 8) Or Buffer(1)
        hours_text.Text = Buffer(2)
        minutes_text.Text = Buffer(3)
        seconds_text.Text = Buffer(4)
    End Sub

    Private Sub interrupt_timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles interrupt_timer.Tick
        ' The six bytes hold three big-endian 16-bit values for x, y and z.
        Dim Buffer(5) As Byte
        ' The timer period is set in usb_endpoint_init. A failed or short read leaves the bars
        ' unchanged until the next tick.
        If usb_read_interrupt(Buffer) = False Then
            Exit Sub
        End If

        Dim x_val As UInteger
        Dim y_val As UInteger
        Dim z_val As UInteger

        x_val = (CInt(Buffer(0)) << 8) Or Buffer(1)
        y_val = (CInt(Buffer(2)) << 8) Or Buffer(3)
        z_val = (CInt(Buffer(4)) << 8) Or Buffer(5)

        x_bar.Value = x_val
        y_bar.Value = y_val
        z_bar.Value = z_val
    End Sub

    Private Sub usb_device_interrupt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles usb_device_interrupt.Tick
        ' Clearing the flag before Close stops FormClosing from freeing a device that no longer
        ' answers.
        If usb_still_connected() = False Then
            open_device = 0
            Me.Close()
        End If
    End Sub

    Private Sub about_button_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles about_button.MouseClick
        About.Show()
    End Sub

    Public Function usb_init() As Boolean
        'guid for usb device vendor and product ids
        Dim usb_app_guid As GUID_APP
        usb_app_guid.DataA = &HC3B0826C
        usb_app_guid.DataB = &H7C33
        usb_app_guid.DataC = &H11DC
        usb_app_guid.Data0 = &H97
        usb_app_guid.Data1 = &H33
        usb_app_guid.Data2 = &H2C
        usb_app_guid.Data3 = &HD7
        usb_app_guid.Data4 = &H55
        usb_app_guid.Data5 = &HD8
        usb_app_guid.Data6 = &H95
        usb_app_guid.Data7 = &H93

        usb_init = USB_API.usb_open_device(usb_app_guid)
    End Function

    Public Function usb_still_connected() As Boolean
        Dim length As Long = 1
        Dim Buffer(4) As Byte

        ' This avoids querying when no device is open, including after an earlier failed poll.
        If open_device = 0 Then
            usb_still_connected = False
            Exit Function
        End If

        ' Any successful information query counts as connected; the returned bytes are not
        ' inspected.
        If USB_API.usb_QueryDeviceInformation(1, length, Buffer) = True Then
            usb_still_connected = True
        Else
            usb_still_connected = False
        End If
    End Function

    Public Function usb_endpoint_init() As Boolean
        Dim Status As Boolean
        Dim Value As UInteger = 5

        Status = USB_API.usb_QueryPipe(0, 0, usb_ep0)
        ' A Boolean And evaluates both operands, so both pipes are queried even when the first
        ' query fails. Status ends True only if both succeed.
        Status = USB_API.usb_QueryPipe(0, 1, usb_ep1) And Status
        If Status = False Then
            usb_endpoint_init = False
            Exit Function
        End If

        'set ep0 read pipe timeout
        Status = USB_API.usb_SetPipePolicy(usb_ep0.PipeId, 3, 4, Value)
        ' The poll period treats the endpoint's Interval as an exponent. For example, an Interval
        ' of 4 gives 2^3 = 8 ms.
        interrupt_timer.Interval = 2 ^ (usb_ep0.Interval - 1)
        interrupt_timer.Enabled = True

        'set ep1 read pipe timeout
        Status = USB_API.usb_SetPipePolicy(usb_ep1.PipeId, 3, 4, Value) And Status

        ' This is True only if both pipe policy calls succeeded.
        usb_endpoint_init = Status
    End Function

    Public Function usb_read_interrupt(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal Buffer() As Byte) As Boolean
        Dim Status As Boolean
        Dim LengthTransferred As Integer

        Status = USB_API.usb_ReadPipe(usb_ep0.PipeId, Buffer, 6, LengthTransferred)

        ' A read that returns other than six bytes is treated as a failure, even when the wrapper
        ' reports success.
        If LengthTransferred <> 6 Then
            usb_read_interrupt = False
            Exit Function
        End If

        usb_read_interrupt = Status
    End Function

    Public Function usb_write_bulk(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean
        Dim Status As Boolean
        Dim LengthSent As Integer
        Status = USB_API.usb_WritePipe(usb_ep1.PipeId, Buffer, BufferLength, LengthSent)
        ' Success also requires that every requested byte was written.
        If BufferLength <> LengthSent Then
            usb_write_bulk = False
            Exit Function
        End If

        usb_write_bulk = Status
    End Function

    Public Function uart_bulk_transfer(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal Buffer() As Byte, ByVal BufferLength As Integer) As Boolean
        Dim Status As Boolean
        Dim BytesTransferred As Integer
        Dim ControlBuffer(1) As Byte
        Dim StandardSetupPacket As WINUSB_SETUP_PACKET

        ' This is vendor OUT request 0x76 with no data stage. Its Value announces the byte count
        ' of the bulk message sent next.
        StandardSetupPacket.RequestType = &H40
        StandardSetupPacket.Request = &H76
        StandardSetupPacket.Index = &H0
        StandardSetupPacket.Length = &H0
        StandardSetupPacket.Value = BufferLength

        Status = USB_API.usb_ControlTransfer(StandardSetupPacket, ControlBuffer, 0, BytesTransferred)

        'transmit message
        Status = usb_write_bulk(Buffer, BufferLength)
        uart_bulk_transfer = Status
    End Function

    Public Function rtc_set_clock(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal Buffer() As Byte) As Boolean
        Dim Status As Boolean
        Dim BytesTransferred As Integer
        Dim StandardSetupPacket As WINUSB_SETUP_PACKET

        ' This is vendor OUT request 0x49, whose data stage is the five clock bytes.
        StandardSetupPacket.RequestType = &H40
        StandardSetupPacket.Request = &H49
        StandardSetupPacket.Index = &H0
        StandardSetupPacket.Length = &H5
        StandardSetupPacket.Value = &H5

        Status = USB_API.usb_ControlTransfer(StandardSetupPacket, Buffer, 5, BytesTransferred)

        ' A short transfer counts as failure even if the call reported success.
        If BytesTransferred <> 5 Then
            rtc_set_clock = False
            Exit Function
        End If

        rtc_set_clock = Status
    End Function

    Public Function rtc_enable() As Boolean
        Dim Status As Boolean
        Dim BytesTransferred As Integer
        Dim StandardSetupPacket As WINUSB_SETUP_PACKET
        Dim ControlBuffer(1) As Byte

        ' This is vendor OUT request 0x35 with Value 1 and no data stage.
        StandardSetupPacket.RequestType = &H40
        StandardSetupPacket.Request = &H35
        StandardSetupPacket.Index = &H0
        StandardSetupPacket.Length = &H0
        StandardSetupPacket.Value = &H1

        Status = USB_API.usb_ControlTransfer(StandardSetupPacket, ControlBuffer, 1, BytesTransferred)

        rtc_enable = Status
    End Function

    Public Function rtc_get_clock(<System.Runtime.InteropServices.In(), System.Runtime.InteropServices.Out()> ByVal Buffer() As Byte) As Boolean
        Dim Status As Boolean
        Dim BytesTransferred As Integer
        Dim StandardSetupPacket As WINUSB_SETUP_PACKET

        ' RequestType 0xC0 makes this a vendor device-to-host request. The five clock bytes arrive
        ' in Buffer in the same layout rtc_set_clock sends.
        StandardSetupPacket.RequestType = &HC0
        StandardSetupPacket.Request = &H56
        StandardSetupPacket.Index = &H0
        StandardSetupPacket.Length = &H5
        StandardSetupPacket.Value = &H0

        Status = USB_API.usb_ControlTransfer(StandardSetupPacket, Buffer, 5, BytesTransferred)
        If BytesTransferred <> 5 Then
            rtc_get_clock = False
            Exit Function
        End If

        rtc_get_clock = Status
    End Function

    Public Function usb_close() As Boolean
        ' This releases the device through the wrapper. FormClosing calls it only while
        ' open_device is set.
        usb_close = USB_API.usb_Free
    End Function

End Class
