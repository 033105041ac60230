Imports Discord.WebSocket

Namespace RAT4
''' <summary>
''' Runs one event after its handler has set the event variables: the conditionals first, then,
''' when none of them stops the event, its script.
''' </summary>
Module ASScript
	Friend Async Sub ProcessScript(ev As cev._event)
		Try
			' Handlers that look the player up themselves leave it in cev.EventPlayer.
			If ev.PlayerInfo Is Nothing Then ev.PlayerInfo = cev.EventPlayer
			If String.IsNullOrEmpty(ev.InitiatedBy) AndAlso ev.PlayerInfo IsNot Nothing Then ev.InitiatedBy = ev.PlayerInfo.Info.Name

			' The words of a chat message become the numbered variables: "/tele home" gives
			' 0 = "/tele" and 1 = "home".
			Dim dm As SocketMessage = TryCast(cev.GetEventVar("RAT_DMESSAGE"), SocketMessage)
			Dim chat As String = If(dm IsNot Nothing, dm.Content, CStr(cev.GetEventVar("chat_content")))
			If chat IsNot Nothing Then
				For Each key In cev.EventVars.Keys.Where(Function(k) k.All(AddressOf Char.IsDigit)).ToList
					cev.RemoveEventVar(key)
				Next
				Dim words As String() = chat.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
				For i As Integer = 0 To words.Length - 1
					cev.SetEventVar(i.ToString, words(i))
				Next
			End If

			' StartProcess returns True when a condition stops the event.
			If Not Await conditionals.StartProcess(ev) Then script.ProcessEventScript(ev)
		Catch ex As Exception
			RATLog("Error processing the script of event: " & ev.Name & " - " & ex.Message)
			LogException(ex)
		End Try
	End Sub
End Module
End Namespace
