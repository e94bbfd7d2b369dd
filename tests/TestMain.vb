Imports System.Reflection
Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the tests in this process, on its STA main thread, beside ObbeTor.exe and its
''' RTSETTINGS.txt (Application.StartupPath is this folder). An argument selects tests by a
''' regular expression on their full names. The exit code is the number of failures.
''' </summary>
Public Module TestMain
    ' NUnit captures Console.Out while tests run: reports go to the process's own output.
    Private ReadOnly Out As IO.TextWriter = Console.Out
    Private Finished As Boolean

    <STAThread>
    Public Function Main(ByVal args() As String) As Integer
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
        ' The program's End (exit code 0) in a test must not pass for a finished run.
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() If Not Finished Then Environment.FailFast("The program ended the test run")
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(GetType(TestMain).Assembly, New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}})
        Dim filter As TestFilter = TestFilter.Empty
        If args.Length > 0 Then filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim result As ITestResult = runner.Run(New Listener, filter)
        ' Finalizers that talk to the X server run now, while it is still connected.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Console.WriteLine("{0} passed, {1} failed", result.PassCount, result.FailCount)
        Finished = True
        Return result.FailCount
    End Function

    Private Class Listener
        Implements ITestListener
        Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
        End Sub
        Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
            If result.Test.IsSuite AndAlso result.ResultState.Site <> FailureSite.SetUp Then Exit Sub
            Out.WriteLine("{0} {1}", result.ResultState.Status.ToString.ToUpper, result.Test.FullName)
            If result.ResultState.Status = TestStatus.Failed Then Out.WriteLine(result.Message & vbLf & result.StackTrace)
        End Sub
        Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
            Out.Write(output.Text)
        End Sub
        Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class
End Module
