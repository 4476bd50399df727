''' <summary>Job 10: clsPreamplifier's public calls on an open board.</summary>
Public Class BoardTests

    Private Function OpenBoard() As clsPreamplifier
        Dim board As New clsPreamplifier
        board.Open_USB_Device_By_Description("PREAMPLIFIER_0 B")
        Return board
    End Function

    <Fact>
    Public Sub EachCommandSendsItsFrame()
        Dim board As clsPreamplifier = OpenBoard()
        Dim sent As String() = Frames(Sub()
                                          board.ReadFirmwareVersion()
                                          board.ReadEEPROM(5)
                                          board.WriteEEPROM(5, &H42)
                                          board.ReadI2C(44)
                                          board.WriteI2C(44, 0, 1, 200)
                                          board.ReadPortBit(2, 7)
                                          board.WritePortBit(2, 7, 1)
                                          board.ReadPortByte(1)
                                          board.WritePortByte(1, &H5A)
                                          board.ReadTRISBit(0, 3)
                                          board.ReadTRISByte(0)
                                          board.SetI2CCondition(2)
                                          board.Reset()
                                      End Sub)
        ' Each frame is a length byte (the count of command and parameters), the command, a read
        ' flag on reads, the parameters, then the XOR of all earlier bytes: ReadFirmwareVersion
        ' gives 02, A8, 01 and 02 Xor A8 Xor 01 = AB. SetI2CCondition and Reset carry no read
        ' flag, so 02 A0 02 A0 and 01 A1 A0.
        Assert.Equal({"02 A8 01 AB", "03 A2 01 05 A5", "04 A2 00 05 42 E1", "03 A3 01 2C 8D", "06 A3 00 2C 00 01 C8 40", _
                      "04 A4 01 02 07 A4", "05 A4 00 02 07 01 A5", "03 A5 01 01 A6", "04 A5 00 01 5A FA", _
                      "04 A6 01 00 03 A0", "03 A7 01 00 A5", "02 A0 02 A0", "01 A1 A0"}, sent)
    End Sub

    <Fact>
    Public Sub ReadsReturnTheBoardsReply()
        Dim board As clsPreamplifier = OpenBoard()
        board.WriteEEPROM(5, &H42)
        board.WriteI2C(44, 0, 1, 200)
        board.WritePortBit(2, 7, 1)
        board.WritePortByte(1, &H5A)
        Assert.Equal({&H42}, board.ReadEEPROM(5))
        Assert.Equal({200}, board.ReadI2C(44))
        ' WritePortBit(2, 7, 1) sets mask 1 << 7 on port C's latch, so the bit reads 1 and the
        ' whole byte reads &H80.
        Assert.Equal({1}, board.ReadPortBit(2, 7))
        Assert.Equal({&H80}, board.ReadPortByte(2))
        Assert.Equal({&H5A}, board.ReadPortByte(1))
        Assert.Equal({1}, board.ReadTRISBit(0, 3))
        Assert.Equal({&HFF}, board.ReadTRISByte(0))
        Assert.Equal({3}, board.ReadFirmwareVersion())
    End Sub

End Class
