' Rebuilds the console-command table from a JSON file and lists those commands in the form's combo
' box. importConsoleCommands replaces every row of rat_console_commands, and
' DisplayConsoleCommands reads them back through GetAll, so the combo reflects an import only if
' it is refreshed after one.
Imports DBSQLite
Namespace RAT4
Module modConsoleCommands
	Private ratDB As _dbSQLite = frmMain.ratDB

	Friend Sub DisplayConsoleCommands(tmpForm As frmMain)
		tmpForm.cmbConsoleCommands.Items.Clear()
		' The blank first entry is what index 0 selects below, so the combo starts with no command
		' chosen.
		tmpForm.cmbConsoleCommands.Items.Add("")

		For Each kvp In GetAll()
			Dim DI As New Telerik.WinControls.UI.RadListDataItem
			' Shows only the first space-separated word, e.g. "kick <player>" displays as "kick";
			' the description rides in Tag.
			DI.Text = kvp.Key.Split(" ")(0)
			DI.Tag = kvp.Value
			tmpForm.cmbConsoleCommands.Items.Add(DI)
		Next
		tmpForm.cmbConsoleCommands.SelectedIndex = 0
	End Sub

	Private Structure kvPair
		Friend key As String
		Friend value As String
	End Structure

	Private Function GetAll() As Dictionary(Of String, String)
		Dim ResultDict As New Dictionary(Of String, String)
		Dim sql As String = $"SELECT * FROM rat_console_commands"
		Dim theResults As DataTableReader = ratDB.QueryResultsNew(sql, Nothing)
		If theResults IsNot Nothing Then
			ResultDict.Clear()
			If theResults.HasRows Then
				While theResults.Read()
					' A repeated command keeps the first description read, since Add would throw
					' on the duplicate.
					If Not ResultDict.ContainsKey(theResults.Item("commands")) Then
						ResultDict.Add(theResults.Item("commands"), theResults.Item("description"))
					End If
				End While
			End If
			theResults.Close()
			theResults.Dispose()
		End If
		Return ResultDict

	End Function

	Friend Sub importConsoleCommands()

		Dim jsonText As String
		' The custom file wins when both exist.
		If IO.File.Exists(GetRATDataFolder() & "\console_commands_custom.json") Then
			jsonText = IO.File.ReadAllText(GetRATDataFolder() & "\console_commands_custom.json")
		ElseIf IO.File.Exists(GetRATDataFolder() & "\console_commands.json") Then
			jsonText = IO.File.ReadAllText(GetRATDataFolder() & "\console_commands.json")
		Else
			Telerik.WinControls.RadMessageBox.Show(frmMain, "Unable to locate the console_commands.json file.  Please make sure you have a copy of the console_commands.json file in your " & GetRATDataFolder() & "  folder.", "Import Console Commands", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
			Exit Sub
		End If
		' Parsing runs before the DELETE below, so malformed JSON throws here and leaves the
		' existing rows in place.
		Dim theJSON = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Newtonsoft.Json.Linq.JArray)(jsonText)

		'Empty temp dict for adding, and empty the items db
		Dim tmpDict As New Dictionary(Of String, Object)
		Dim rc = ratDB.SqlCommand("DELETE From rat_console_commands", tmpDict)

		'Import the Console commands
		For Each item As Newtonsoft.Json.Linq.JObject In theJSON
			' Only each object's first property counts: {"kick <player>": "Kicks a player"}
			' inserts command "kick", description "Kicks a player", permission '0'; a missing name
			' or value becomes an empty string.
			Dim entry = item.ToObject(Of Dictionary(Of String, String))
			Dim cKey = (If(IsNothing(entry.Keys(0)), "", entry.Keys(0))).Split(" ")(0)
			Dim cValue = If(IsNothing(entry.Values(0)), "", entry.Values(0))
			Dim Sql = "INSERT INTO rat_console_commands (commands, permission, description) VALUES (@commands, '0', @description);"
			Dim sqlParams As New Dictionary(Of String, Object) From {{"@commands", cKey}, {"@description", cValue}}
			rc = ratDB.SqlCommand(Sql, sqlParams)
		Next
	End Sub

End Module
End Namespace
