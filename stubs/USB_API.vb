' Stand-in for the board's Windows USB driver library and the ColdFire MCF522xx board behind it,
' neither of which can be had here. The board is a folder, named by the environment variable
' COLDFIRE_BOARD, and is present while that folder exists: the interrupt pipe reports the three
' numbers in its file "accel", the bulk pipe appends to its file "uart", and the clock is kept
' here.

Public Structure GUID_APP
    Public DataA As Integer
    Public DataB As Short
    Public DataC As Short
    Public Data0 As Byte
    Public Data1 As Byte
    Public Data2 As Byte
    Public Data3 As Byte
    Public Data4 As Byte
    Public Data5 As Byte
    Public Data6 As Byte
    Public Data7 As Byte
End Structure

''' <summary>
''' Holds only PipeId and Interval here, while the WinUSB structure also carries PipeType and
''' MaximumPacketSize; this stub never fills either of those.
''' </summary>
Public Structure WINUSB_PIPE_INFORMATION
    Public PipeId As Byte
    Public Interval As Byte
End Structure

Public Structure WINUSB_SETUP_PACKET
    Public RequestType As Byte
    Public Request As Byte
    Public Value As UShort
    Public Index As UShort
    Public Length As UShort
End Structure

Public Module USB_API
    Const interrupt_pipe As Byte = &H81
    Const bulk_pipe As Byte = &H2

    Dim device_open As Boolean
    ' The clock: the seconds it held at rtc_since, running on from there while rtc_running.
    Dim rtc_seconds As Long
    Dim rtc_since As DateTime
    Dim rtc_running As Boolean

    Private Function board_folder() As String
        board_folder = Environment.GetEnvironmentVariable("COLDFIRE_BOARD")
    End Function

    Private Function board_present() As Boolean
        board_present = board_folder() <> "" AndAlso Directory.Exists(board_folder())
    End Function

    Private Function device_ready() As Boolean
        device_ready = device_open AndAlso board_present()
    End Function

    Private Function rtc_now() As Long
        rtc_now = rtc_seconds
        If rtc_running Then
            rtc_now += CLng(Math.Floor((DateTime.Now - rtc_since).TotalSeconds))
        End If
    End Function

    Public Function usb_open_device(ByVal guid As GUID_APP) As Boolean
        Dim board_guid As New Guid("C3B0826C-7C33-11DC-9733-2CD755D89593")
        usb_open_device = board_present() AndAlso board_guid.Equals(New Guid(guid.DataA, guid.DataB, guid.DataC, guid.Data0, guid.Data1, guid.Data2, guid.Data3, guid.Data4, guid.Data5, guid.Data6, guid.Data7))
        If usb_open_device Then
            ' The board runs from the bus, so its clock starts at zero, stopped.
            device_open = True
            rtc_seconds = 0
            rtc_running = False
        End If
    End Function

    Public Function usb_QueryDeviceInformation(ByVal InformationType As Integer, ByRef BufferLength As Long, ByVal Buffer() As Byte) As Boolean
        usb_QueryDeviceInformation = device_ready()
    End Function

    Public Function usb_QueryPipe(ByVal InterfaceNumber As Byte, ByVal PipeIndex As Byte, ByRef PipeInformation As WINUSB_PIPE_INFORMATION) As Boolean
        usb_QueryPipe = device_ready() AndAlso InterfaceNumber = 0 AndAlso PipeIndex <= 1
        If usb_QueryPipe = False Then
            Exit Function
        End If
        If PipeIndex = 0 Then
            PipeInformation.PipeId = interrupt_pipe
            PipeInformation.Interval = 4
        Else
            PipeInformation.PipeId = bulk_pipe
        End If
    End Function

    Public Function usb_SetPipePolicy(ByVal PipeId As Byte, ByVal PolicyType As Integer, ByVal ValueLength As Integer, ByRef Value As UInteger) As Boolean
        usb_SetPipePolicy = device_ready() AndAlso (PipeId = interrupt_pipe Or PipeId = bulk_pipe)
    End Function

    Public Function usb_ReadPipe(ByVal PipeId As Byte, ByVal Buffer() As Byte, ByVal BufferLength As Integer, ByRef LengthTransferred As Integer) As Boolean
        Dim accel_file As String
        Dim axes() As String

        LengthTransferred = 0
        usb_ReadPipe = False
        If device_ready() = False OrElse PipeId <> interrupt_pipe OrElse BufferLength < 6 Then
            Exit Function
        End If
        accel_file = Path.Combine(board_folder(), "accel")
        If File.Exists(accel_file) = False Then
            Exit Function
        End If
        axes = File.ReadAllText(accel_file).Split(New Char() {}, StringSplitOptions.RemoveEmptyEntries)
        If axes.Length < 3 Then
            Exit Function
        End If
        ' Two bytes an axis, high byte first, in x, y, z order.
        For axis As Integer = 0 To 2
            Dim reading As Integer = CInt(axes(axis))
            Buffer(2 * axis) = (reading >> 8) And &HFF
            Buffer(2 * axis + 1) = reading And &HFF
        Next
        LengthTransferred = 6
        usb_ReadPipe = True
    End Function

    Public Function usb_WritePipe(ByVal PipeId As Byte, ByVal Buffer() As Byte, ByVal BufferLength As Integer, ByRef LengthTransferred As Integer) As Boolean
        LengthTransferred = 0
        usb_WritePipe = False
        If device_ready() = False OrElse PipeId <> bulk_pipe Then
            Exit Function
        End If
        Using uart As New FileStream(Path.Combine(board_folder(), "uart"), FileMode.Append)
            uart.Write(Buffer, 0, BufferLength)
        End Using
        LengthTransferred = BufferLength
        usb_WritePipe = True
    End Function

    Public Function usb_ControlTransfer(ByVal SetupPacket As WINUSB_SETUP_PACKET, ByVal Buffer() As Byte, ByVal BufferLength As Integer, ByRef LengthTransferred As Integer) As Boolean
        Dim clock As Long

        LengthTransferred = 0
        usb_ControlTransfer = False
        If device_ready() = False OrElse BufferLength < SetupPacket.Length Then
            Exit Function
        End If

        Select Case SetupPacket.Request
            Case &H76
                ' The count of bytes that follow on the bulk pipe; the bulk write carries them.
            Case &H35
                rtc_seconds = rtc_now()
                rtc_since = DateTime.Now
                rtc_running = (SetupPacket.Value = 1)
            Case &H49
                If SetupPacket.Length < 5 Then
                    Exit Function
                End If
                rtc_seconds = (((CLng(Buffer(0)) << 8) Or Buffer(1)) * 86400) + (Buffer(2) * 3600) + (Buffer(3) * 60) + Buffer(4)
                rtc_since = DateTime.Now
            Case &H56
                If SetupPacket.Length < 5 Then
                    Exit Function
                End If
                clock = rtc_now()
                Buffer(0) = ((clock \ 86400) >> 8) And &HFF
                Buffer(1) = (clock \ 86400) And &HFF
                Buffer(2) = (clock \ 3600) Mod 24
                Buffer(3) = (clock \ 60) Mod 60
                Buffer(4) = clock Mod 60
            Case Else
                Exit Function
        End Select
        LengthTransferred = SetupPacket.Length
        usb_ControlTransfer = True
    End Function

    Public Function usb_Free() As Boolean
        usb_Free = device_open
        device_open = False
    End Function
End Module
