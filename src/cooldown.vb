Imports Newtonsoft.Json

Namespace RAT4
''' <summary>
''' Per-player cooldowns of events (the COOLDOWN condition), kept in
''' &lt;data&gt;\&lt;DisplayName&gt;_cooldowns.dat between runs.
''' </summary>
Module cooldown
	Friend Class _cooldown
		Public Property CrossId As String
		Public Property Command As String
		''' <summary>Epoch seconds.</summary>
		Public Property ExpireTime As Integer
		Public Property PlayerName As String
	End Class

	Friend CoolDowns As New List(Of _cooldown)

	Private Function CoolDownFile() As String
		Return GetRATDataFolder() & "\" & Server.Config.DisplayName & "_cooldowns.dat"
	End Function

	''' <summary>A missing file leaves the list as it is.</summary>
	Friend Sub Import()
		Try
			If IO.File.Exists(CoolDownFile()) Then
				CoolDowns = If(JsonConvert.DeserializeObject(Of List(Of _cooldown))(IO.File.ReadAllText(CoolDownFile())), New List(Of _cooldown))
			End If
		Catch ex As Exception
			RATLog("Error reading cooldowns from file: " & ex.Message)
			LogException(ex)
		End Try
	End Sub

	Friend Sub Export()
		Try
			IO.File.WriteAllText(CoolDownFile(), JsonConvert.SerializeObject(CoolDowns, Formatting.Indented))
		Catch ex As Exception
			RATLog("Error writing cooldowns to file: " & ex.Message)
			LogException(ex)
		End Try
	End Sub

	''' <summary>True while the event's player has an unexpired cooldown for this event.</summary>
	Friend Function IsCooling(ev As cev._event) As Boolean
		Return ASMethods.ISCOOLDOWN(ev.PlayerInfo.Info.CrossID, ev)
	End Function

	''' <summary>parts is the split condition, e.g. COOLDOWN:30M gives {"COOLDOWN", "30M"}.</summary>
	Friend Sub Add(ev As cev._event, parts As String())
		ASMethods.SETCOOLDOWN(ev.PlayerInfo.Info.CrossID, parts(1), ev)
	End Sub
End Module
End Namespace
