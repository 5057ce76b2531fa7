''' <summary>
''' The test exe's start: xunit's console runner, then a wait shorter than the runner's one-second
''' exit watch, so that the watch has started its timer before Mono shuts down. Mono can otherwise
''' abort it while the timer starts, and crash after the tests have passed.
''' </summary>
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim rc As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(200)
        Return rc
    End Function

End Module
