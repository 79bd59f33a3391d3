Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs this assembly's tests from bin/, so that the program's Application.StartupPath is the
''' install folder that melledor.exe and bp.exe share. An argument picks tests by a regular
''' expression on their full names. The exit code is the number of failures.
''' </summary>
Public Class Runner
    Implements ITestListener

    Public Shared Function Main(ByVal Args() As String) As Integer
        Dim TestRunner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        TestRunner.Load(GetType(Runner).Assembly, New Dictionary(Of String, Object))
        Dim Filter As TestFilter = TestFilter.Empty
        If Args.Length > 0 Then Filter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(Args(0)) & "</test></filter>")
        Dim Result As ITestResult = TestRunner.Run(New Runner(), Filter)
        Report(Result)
        Console.WriteLine("{0} passed, {1} failed, {2} skipped", Result.PassCount, Result.FailCount, Result.SkipCount + Result.InconclusiveCount)
        Environment.Exit(Result.FailCount)
        Return Result.FailCount
    End Function

    Private Shared Sub Report(ByVal Result As ITestResult)
        For Each Child As ITestResult In Result.Children
            Report(Child)
        Next
        If Result.HasChildren Then Return
        Console.WriteLine("{0}: {1}", Result.ResultState.Status, Result.FullName)
        If Result.ResultState.Status = TestStatus.Failed Then Console.WriteLine(Result.Message & vbNewLine & Result.StackTrace)
    End Sub

    Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
    End Sub

    Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
    End Sub

    Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
        Console.Write(output.Text)
    End Sub

    Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
    End Sub
End Class
