' Runs this assembly's NUnit tests in the process itself (NUnitLite is not served here, and the
' NUnit console needs assemblies that Debian's mono lacks); the exit code is the number of failures.
Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

Module Runner
    Function Main() As Integer
        Dim run As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        run.Load(GetType(Runner).Assembly, New Dictionary(Of String, Object))
        Dim result = run.Run(TestListener.NULL, TestFilter.Empty)
        Report(result)
        Console.WriteLine("Passed {0}, failed {1}", result.PassCount, result.FailCount)
        Return result.FailCount
    End Function

    Private Sub Report(result As ITestResult)
        If Not result.HasChildren AndAlso result.ResultState.Status = TestStatus.Failed Then Console.WriteLine("FAIL {0}: {1}", result.FullName, result.Message)
        For Each child In result.Children
            Report(child)
        Next
    End Sub
End Module
