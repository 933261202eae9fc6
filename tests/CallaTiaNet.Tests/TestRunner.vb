Imports System.Threading
Imports Xunit.Runners

''' <summary>
''' Runs this assembly's tests in this process, started with no arguments, so that the program's
''' Command() is empty and Application.StartupPath is this folder (the page templates lie here).
''' </summary>
Public Module TestRunner

    Private ReadOnly finished As New ManualResetEvent(False)
    Private failed As Integer
    Private passed As Integer

    Public Function Main() As Integer
        Dim path As String = GetType(TestRunner).Assembly.Location
        Using runner As AssemblyRunner = AssemblyRunner.WithoutAppDomain(path)
            runner.OnTestStarting = Sub(info) Console.WriteLine("RUN  " & info.TypeName & "." & info.MethodName)
            runner.OnTestPassed = Sub(info) Interlocked.Increment(passed)
            runner.OnTestFailed =
                Sub(info)
                    Interlocked.Increment(failed)
                    Console.WriteLine("FAIL " & info.TypeName & "." & info.MethodName & ": " & info.ExceptionMessage)
                    Console.WriteLine(info.ExceptionStackTrace)
                End Sub
            runner.OnExecutionComplete = Sub(info) finished.Set()
            ' TEST_CLASS (a full class name) runs that class alone.
            runner.Start(Environment.GetEnvironmentVariable("TEST_CLASS"), parallel:=False)
            finished.WaitOne()
            While runner.Status <> AssemblyRunnerStatus.Idle
                Thread.Sleep(100)
            End While
        End Using
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Console.Out.Flush()
        Ui.Run(Sub() Application.Exit())
        ' Ends here, with the forms still open on the UI thread, rather than in their teardown.
        Environment.Exit(If(failed = 0 AndAlso passed > 0, 0, 1))
        Return 1
    End Function

End Module
