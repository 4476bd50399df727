''' <summary>
''' Runs the tests and ends with Environment.Exit, which stops Mono's leftover threads by suspending
''' them: a plain return from Main aborts them, and Mono 6.8 now and then crashes on that.
''' </summary>
Friend Module Program
    Public Function Main(ByVal args As String()) As Integer
        Environment.Exit(Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult())
        Return 0
    End Function
End Module
