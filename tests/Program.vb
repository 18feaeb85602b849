''' <summary>
''' Runs the tests as xunit's own entry point does, without the watchdog that it leaves behind on
''' the thread pool, whose timer Mono's shutdown can crash.
''' </summary>
Module Program
    Function Main(ByVal args As String()) As Integer
        ' The display is opened here, before the runner's threads start: opened later, from a test
        ' thread, Mono's X11 connection now and then fails.
        Application.DoEvents()
        Using runner As New Xunit.Runner.InProc.SystemConsole.ConsoleRunner(args)
            Return runner.EntryPoint().GetAwaiter().GetResult()
        End Using
    End Function
End Module
