' Stand-in for the USB driver FTD2XX_NET, with one simulated board attached: the board's USB
' module ("PREAMPLIFIER_0 B") and the firmware behind it. Every frame sent is printed on standard
' output as one line of hex bytes.
Namespace FTD2XX_NET

    Public Enum FT_STATUS
        FT_OK = 0
        FT_INVALID_HANDLE = 1
        FT_DEVICE_NOT_FOUND = 2
    End Enum

    Public Class FTDIUSBDevice

        Private Const BoardDescription As String = "PREAMPLIFIER_0 B"
        Private Const FirmwareVersion As Byte = 3

        Public FT_Status As FT_STATUS = FT_STATUS.FT_OK
        Public FT_Out_Buffer() As Byte
        Public FT_In_Buffer() As Byte = New Byte() {}

        Private isOpen As Boolean = False
        Private replies As New Queue(Of Byte)
        Private eeprom() As Byte = Enumerable.Repeat(CByte(&HFF), 256).ToArray()   ' FF until written
        Private ports(4) As Byte                                                 ' latches of ports A-E
        Private tris() As Byte = Enumerable.Repeat(CByte(&HFF), 5).ToArray()     ' all inputs
        Private i2c(255) As Byte                                                 ' last byte written to each address

        Public Sub Open_USB_Device_By_Description(ByVal description As String)
            isOpen = (description = BoardDescription)
            FT_Status = If(isOpen, FT_STATUS.FT_OK, FT_STATUS.FT_DEVICE_NOT_FOUND)
        End Sub

        ''' <summary>Sets FT_Status for a call that needs an open board; True when it is open.</summary>
        Private Function Ready() As Boolean
            FT_Status = If(isOpen, FT_STATUS.FT_OK, FT_STATUS.FT_INVALID_HANDLE)
            Return isOpen
        End Function

        Public Sub Reset_USB_Device()
            Ready()
        End Sub

        Public Sub Purge_USB_Device_In()
            If Ready() Then replies.Clear()
        End Sub

        Public Sub Purge_USB_Device_Out()
            Ready()
        End Sub

        Public Sub Close_USB_Device()
            If Ready() Then isOpen = False
        End Sub

        Public Function Get_USB_Device_Queue_Status() As Integer
            Return If(Ready(), replies.Count, 0)
        End Function

        Public Function Read_Data_Bytes(ByVal count As Integer) As Integer
            If Not Ready() Then Return 0
            Dim n As Integer = Math.Min(count, replies.Count)
            ReDim FT_In_Buffer(n - 1)
            For i As Integer = 0 To n - 1
                FT_In_Buffer(i) = replies.Dequeue()
            Next
            Return n
        End Function

        Public Sub Write_Data_Bytes(ByVal count As Integer)
            If Not Ready() Then Exit Sub
            Dim frame(count - 1) As Byte
            Array.Copy(FT_Out_Buffer, frame, count)
            Console.WriteLine(BitConverter.ToString(frame).Replace("-", " "))
            Answer(frame)
        End Sub

        ''' <summary>
        ''' The firmware: length byte (frame length - 2), command, read flag for A2-A8 (1 = read),
        ''' parameters, XOR checksum of all the bytes before it. A wrong frame is ignored.
        ''' </summary>
        Private Sub Answer(ByVal f() As Byte)
            Dim checksum As Byte = 0
            For i As Integer = 0 To f.Length - 2
                checksum = checksum Xor f(i)
            Next
            If f.Length < 3 OrElse f(0) <> f.Length - 2 OrElse f(f.Length - 1) <> checksum Then Exit Sub
            Dim isRead As Boolean = f.Length > 3 AndAlso f(1) >= &HA2 AndAlso f(2) = 1
            Dim regs() As Byte = If(f(1) >= &HA6, tris, ports)
            Select Case f(1)
                Case &HA1
                    Array.Clear(ports, 0, ports.Length)
                    Array.Clear(i2c, 0, i2c.Length)
                    replies.Clear()
                Case &HA2
                    If isRead Then replies.Enqueue(eeprom(f(3))) Else eeprom(f(3)) = f(4)
                Case &HA3
                    If isRead Then replies.Enqueue(i2c(f(3))) Else i2c(f(3)) = f(6)
                Case &HA4, &HA6
                    Dim mask As Byte = CByte(1 << f(4))
                    If isRead Then
                        replies.Enqueue(If((regs(f(3)) And mask) <> 0, 1, 0))
                    ElseIf f(5) = 0 Then
                        regs(f(3)) = regs(f(3)) And Not mask
                    Else
                        regs(f(3)) = regs(f(3)) Or mask
                    End If
                Case &HA5, &HA7
                    If isRead Then replies.Enqueue(regs(f(3))) Else regs(f(3)) = f(4)
                Case &HA8
                    replies.Enqueue(FirmwareVersion)
            End Select
        End Sub

    End Class

End Namespace
