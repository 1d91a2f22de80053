Module Program
    ' Runs the tests, or with --drive STEP…, the program from its own start driven by those steps.
    Function Main(args As String()) As Integer
        Dim result As Integer
        If args.Length > 0 AndAlso args(0) = "--drive" Then
            Dim driver As New Driver(args.Skip(1).ToArray()) With {.Echo = True}
            GetType(ZenleRia.frmMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        Else
            result = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        End If
        ' Mono may abort when the runner's pool threads are still being torn down at a plain return.
        Environment.Exit(result)
        Return result
    End Function
End Module
