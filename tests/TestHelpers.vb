''' <summary>Waiting on the UI loop, and reading the program's DB.</summary>
Friend Module TestHelpers

	''' <summary>Runs the message loop until the condition holds; fails after the timeout.</summary>
	Friend Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
		Dim endTime = Now.AddSeconds(seconds)
		While Not condition()
			If Now > endTime Then Throw New TimeoutException("Condition not met in " & seconds & " s")
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		End While
	End Sub

	Friend Function Scalar(sql As String) As String
		Dim r = frmMain.ratDB.QueryResultsNew(sql)
		r.Read()
		Return r(0).ToString
	End Function

End Module
