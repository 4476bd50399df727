Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's controls through their own events and reads what reaches the board.</summary>
Public Module TestSupport

    ''' <summary>frmMain, created and shown as Sub Main does, with the shipped config.ini.</summary>
    Public Function ShowMain() As frmMain
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

    Public Function Connected() As frmMain
        Dim form As frmMain = ShowMain()
        Click(form.btnDeviceConnection)
        Return form
    End Function

    ''' <summary>The frames the board stand-in prints while the action runs.</summary>
    Public Function Frames(ByVal action As Action) As String()
        Dim before As TextWriter = Console.Out
        Dim captured As New StringWriter
        Console.SetOut(captured)
        Try
            action()
        Finally
            Console.SetOut(before)
        End Try
        Return captured.ToString.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>A frame: length byte, the bytes, XOR checksum, in hex.</summary>
    Public Function Frame(ByVal ParamArray bytes() As Byte) As String
        Dim all As New List(Of Byte) From {CByte(bytes.Length)}
        all.AddRange(bytes)
        Dim checksum As Byte = 0
        For Each b As Byte In all
            checksum = checksum Xor b
        Next
        all.Add(checksum)
        Return BitConverter.ToString(all.ToArray).Replace("-", " ")
    End Function

    ''' <summary>The frame of WriteI2C(address, 0, includeInstr, data).</summary>
    Public Function I2C(ByVal address As Byte, ByVal includeInstr As Byte, ByVal data As Byte) As String
        Return Frame(&HA3, 0, address, 0, includeInstr, data)
    End Function

    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal args As EventArgs)
        control.GetType.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, New Object() {args})
    End Sub

    Public Sub Click(ByVal control As Control)
        Raise(control, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub Mouse(ByVal control As Control, ByVal method As String, ByVal x As Integer)
        Raise(control, method, New MouseEventArgs(MouseButtons.Left, 1, x, 5, 0))
    End Sub

    ''' <summary>Drags the slider's thumb by dx pixels and releases it.</summary>
    Public Sub Drag(ByVal slider As dragonHSB.dragonHSB, ByVal dx As Integer)
        Dim x As Integer = slider.CursorPosition + 2
        Mouse(slider, "OnMouseDown", x)
        Mouse(slider, "OnMouseMove", x + dx)
        Mouse(slider, "OnMouseUp", x + dx)
    End Sub

End Module
