' Builds short command frames for a preamplifier's controller and sends them over an FTDI USB link
' inherited from the base class, returning any reply bytes. Every public method resizes the shared
' CommandBuffer and fills in a length byte, a command code and its arguments. It then has
' CalculateChecksum fill the last byte from the bytes before it. SendCommand passes the frame to
' the base class's write routine and, for read requests, waits and collects whatever the device
' has queued. Read and write variants of a command share one code and differ only in the flag
' placed in byte 2.
Imports System.Threading
Imports System.IO
Imports FTD2XX_NET
Public Class clsPreamplifier
    Inherits FTDIUSBDevice


    ''' <summary>
    ''' Command codes go in byte 1 of each frame. The WR codes serve both reading and writing, and
    ''' byte 2 selects which: 1 reads, 0 writes.
    ''' </summary>
    Private Const cmdSetI2CCondition As Byte = &HA0
    Private Const cmdReset As Byte = &HA1
    Private Const cmdWREEPROM As Byte = &HA2
    Private Const cmdWRI2C As Byte = &HA3
    Private Const cmdWRPortBit As Byte = &HA4
    Private Const cmdWRPortByte As Byte = &HA5
    Private Const cmdWRTRISBit As Byte = &HA6
    Private Const cmdWRTRISByte As Byte = &HA7
    Private Const cmdReadFirmwareVersion As Byte = &HA8

    ''' <summary>
    ''' Holds the frame currently being built. Each command method replaces it with ReDim, so its
    ''' contents only matter between building one frame and sending it.
    ''' </summary>
    Private CommandBuffer() As Byte


    ''' <summary>
    ''' XORs every byte except the last slot, which is reserved for the result. For ReadEEPROM(5)
    ''' the bytes are 3, &amp;HA2, 1, 5: 3 Xor &amp;HA2 = &amp;HA1, Xor 1 = &amp;HA0, Xor 5 =
    ''' &amp;HA5.
    ''' </summary>
    Private Function CalculateChecksum() As Byte
        Try
            Dim checkSum As Byte = 0
            Dim i As Integer = 0
            ' Stopping at Length - 2 skips the final slot, so the checksum must be computed only
            ' after all other bytes are in place.
            For i = 0 To (CommandBuffer.Length - 2)
                checkSum = (checkSum Xor CommandBuffer(i))
            Next
            Return checkSum
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Function
    Public Function ReadEEPROM(ByVal address As Byte) As Byte()
        Try
            ' Byte 0 counts the bytes between it and the checksum (here 3: code, read flag and
            ' address), so it always equals the array length minus 2.
            ReDim CommandBuffer(4)
            CommandBuffer(0) = 3
            CommandBuffer(1) = cmdWREEPROM
            CommandBuffer(2) = 1
            CommandBuffer(3) = address
            CommandBuffer(4) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function

    ''' <summary>
    ''' Takes no argument; byte 2 carries the read flag 1, which gives a length byte of 2.
    ''' </summary>
    Public Function ReadFirmwareVersion() As Byte()
        Try
            ReDim CommandBuffer(3)
            CommandBuffer(0) = 2
            CommandBuffer(1) = cmdReadFirmwareVersion
            CommandBuffer(2) = 1
            CommandBuffer(3) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function
    ''' <summary>
    ''' Read form of the I2C command; WriteI2C uses the same code with flag 0 and four arguments.
    ''' </summary>
    Public Function ReadI2C(ByVal address As Byte) As Byte()
        Try
            ReDim CommandBuffer(4)
            CommandBuffer(0) = 3
            CommandBuffer(1) = cmdWRI2C
            CommandBuffer(2) = 1
            CommandBuffer(3) = address
            CommandBuffer(4) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function
    ''' <summary>
    ''' Port and bit are sent as given, with no range check in this method.
    ''' </summary>
    Public Function ReadPortBit(ByVal port As Byte, ByVal bit As Byte) As Byte()
        Try
            ReDim CommandBuffer(5)
            CommandBuffer(0) = 4
            CommandBuffer(1) = cmdWRPortBit
            CommandBuffer(2) = 1
            CommandBuffer(3) = port
            CommandBuffer(4) = bit
            CommandBuffer(5) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function
    Public Function ReadPortByte(ByVal port As Byte) As Byte()
        Try
            ReDim CommandBuffer(4)
            CommandBuffer(0) = 3
            CommandBuffer(1) = cmdWRPortByte
            CommandBuffer(2) = 1
            CommandBuffer(3) = port
            CommandBuffer(4) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function
    ''' <summary>
    ''' TRIS reads have the same frame shapes as the port reads but use their own codes.
    ''' </summary>
    Public Function ReadTRISBit(ByVal port As Byte, ByVal bit As Byte) As Byte()
        Try
            ReDim CommandBuffer(5)
            CommandBuffer(0) = 4
            CommandBuffer(1) = cmdWRTRISBit
            CommandBuffer(2) = 1
            CommandBuffer(3) = port
            CommandBuffer(4) = bit
            CommandBuffer(5) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function
    Public Function ReadTRISByte(ByVal port As Byte) As Byte()
        Try
            ReDim CommandBuffer(4)
            CommandBuffer(0) = 3
            CommandBuffer(1) = cmdWRTRISByte
            CommandBuffer(2) = 1
            CommandBuffer(3) = port
            CommandBuffer(4) = CalculateChecksum()
            Return SendCommand(True)
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
    End Function

    ''' <summary>
    ''' Reset carries only its code, so the length byte is 1 and no reply is read.
    ''' </summary>
    Public Sub Reset()
        Try
            ReDim CommandBuffer(2)
            CommandBuffer(0) = 1
            CommandBuffer(1) = cmdReset
            CommandBuffer(2) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Without isReadCommand it writes the frame, pauses 50 ms and returns an empty array.
    ''' </summary>
    Private Function SendCommand(Optional ByVal isReadCommand As Boolean = False) As Byte()
        Try
            ' The base class transmits from FT_Out_Buffer, so the frame is placed there before its
            ' full length is written.
            FT_Out_Buffer = CommandBuffer
            Write_Data_Bytes(CommandBuffer.Length)
            Thread.Sleep(50)
            If isReadCommand Then
                ' Reads wait 100 ms in total before polling, giving the device time to queue its
                ' reply. The read then takes however many bytes are queued at that moment.
                Thread.Sleep(50)
                Dim numBytesQueued As Integer = Get_USB_Device_Queue_Status()
                Dim numBytesRead As Integer = Read_Data_Bytes(numBytesQueued)
                ' The reply is copied out of the base class's FT_In_Buffer and trimmed to the
                ' count actually read; if zero bytes are read, the bounds 0 to -1 give an empty
                ' array.
                Dim returnBuffer(numBytesRead - 1) As Byte
                Dim i As Integer = 0
                For i = 0 To (numBytesRead - 1)
                    returnBuffer(i) = FT_In_Buffer(i)
                Next
                Return returnBuffer
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
            Return New Byte() {}
        End Try
        Return New Byte() {}
    End Function

    ''' <summary>
    ''' The condition byte sits where other commands put the read/write flag, and no reply is
    ''' collected.
    ''' </summary>
    Public Sub SetI2CCondition(ByVal condition As Byte)
        Try
            ReDim CommandBuffer(3)
            CommandBuffer(0) = 2
            CommandBuffer(1) = cmdSetI2CCondition
            CommandBuffer(2) = condition
            CommandBuffer(3) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Appends a diagnostic dump to diag_preampControl.txt in the application's startup folder. It
    ''' writes the buffer length, then the requested count, then each of the first
    ''' numElementsToWrite bytes as a decimal number on its own line, and ends with a blank line.
    ''' numElementsToWrite must not exceed buffer.Length, or indexing throws and the message box is
    ''' shown.
    ''' </summary>
    Private Sub WriteBufferToFile(ByVal buffer() As Byte, ByVal numElementsToWrite As Integer)
        Try
            Dim writer As TextWriter = File.AppendText(Application.StartupPath & "\diag_preampControl.txt")
            writer.WriteLine("totalNumElements = " & buffer.Length)
            writer.WriteLine("numElementsToWrite = " & numElementsToWrite)
            Dim i As Integer = 0
            For i = 0 To (numElementsToWrite - 1)
                writer.WriteLine(CInt(buffer(i)))
            Next
            writer.WriteLine()
            writer.Flush()
            writer.Close()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Write form: flag 0 followed by address and data, so the length byte is 4.
    ''' </summary>
    Public Sub WriteEEPROM(ByVal address As Byte, ByVal data As Byte)
        Try
            ReDim CommandBuffer(5)
            CommandBuffer(0) = 4
            CommandBuffer(1) = cmdWREEPROM
            CommandBuffer(2) = 0
            CommandBuffer(3) = address
            CommandBuffer(4) = data
            CommandBuffer(5) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Six bytes follow the length byte: code, write flag, address, instruction, includeInstr and
    ''' data, each sent as given.
    ''' </summary>
    Public Sub WriteI2C(ByVal address As Byte, ByVal instruction As Byte, ByVal includeInstr As Byte, ByVal data As Byte)
        Try
            ReDim CommandBuffer(7)
            CommandBuffer(0) = 6
            CommandBuffer(1) = cmdWRI2C
            CommandBuffer(2) = 0
            CommandBuffer(3) = address
            CommandBuffer(4) = instruction
            CommandBuffer(5) = includeInstr
            CommandBuffer(6) = data
            CommandBuffer(7) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' bitState is sent as a whole byte after port and bit, giving a length byte of 5.
    ''' </summary>
    Public Sub WritePortBit(ByVal port As Byte, ByVal bit As Byte, ByVal bitState As Byte)
        Try
            ReDim CommandBuffer(6)
            CommandBuffer(0) = 5
            CommandBuffer(1) = cmdWRPortBit
            CommandBuffer(2) = 0
            CommandBuffer(3) = port
            CommandBuffer(4) = bit
            CommandBuffer(5) = bitState
            CommandBuffer(6) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Same code as ReadPortByte, but with flag 0 and a data byte after the port.
    ''' </summary>
    Public Sub WritePortByte(ByVal port As Byte, ByVal data As Byte)
        Try
            ReDim CommandBuffer(5)
            CommandBuffer(0) = 4
            CommandBuffer(1) = cmdWRPortByte
            CommandBuffer(2) = 0
            CommandBuffer(3) = port
            CommandBuffer(4) = data
            CommandBuffer(5) = CalculateChecksum()
            SendCommand()
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.NewLine & ex.StackTrace)
        End Try
    End Sub
    Public Sub New()
        MyBase.New()

    End Sub
End Class
