Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs this assembly's tests in its own process, so the programs' code reads Tests.exe.config as
''' it reads its own .config. Prints each failure and a closing "N passed, N failed" line.
''' </summary>
Module TestRunner

    <STAThread>
    Function Main(ByVal args() As String) As Integer
        Dim objRunner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        Dim objFilter As ITestFilter = TestFilter.Empty
        If args.Length > 0 Then objFilter = TestFilter.FromXml("<filter><test re=""1"">" & args(0) & "</test></filter>")
        objRunner.Load(GetType(TestRunner).Assembly, New Dictionary(Of String, Object))
        Dim objResult As ITestResult = objRunner.Run(TestListener.NULL, objFilter)
        Report(objResult)
        Console.WriteLine(objResult.PassCount & " passed, " & objResult.FailCount & " failed")
        Return If(objResult.FailCount = 0 AndAlso objResult.PassCount > 0, 0, 1)
    End Function

    Private Sub Report(ByVal objResult As ITestResult)
        If objResult.HasChildren Then
            For Each objChild As ITestResult In objResult.Children
                Report(objChild)
            Next
        ElseIf objResult.ResultState.Status <> TestStatus.Passed Then
            Console.WriteLine(objResult.ResultState.ToString() & ": " & objResult.FullName & Environment.NewLine & objResult.Message & Environment.NewLine & objResult.StackTrace)
        End If
    End Sub

End Module
