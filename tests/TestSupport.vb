<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's controls through their own events and reads what reaches the board.</summary>
Public Module TestSupport

    ''' <summary>frmMain, created and shown as Sub Main does, with the shipped config.ini.</summary>
    Public Function ShowMain() As frmMain
        Dim form As New frmMain
        form.Show()
        Return form
    End Function

End Module
