''' <summary>
''' The test program's entry point, in place of the one xunit generates. The runner starts a
''' one-second watchdog as it returns, and Mono aborts when its shutdown meets that starting timer,
''' so Main waits for the watchdog before the process ends.
''' </summary>
Friend Module TestMain
    Function Main(ByVal args As String()) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(1500)
        Return result
    End Function
End Module
