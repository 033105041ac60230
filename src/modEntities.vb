' Stores entity names taken from the reply to the "se" command in the entities table and fills the
' players' entity combo from it. importEntities clears and rewrites the table; DisplayEntities
' reads it through GetAll and labels each entry through GetLocalString.
Imports DBSQLite
Namespace RAT4
Module modEntities
	Private ratDB As _dbSQLite = frmMain.ratDB

	Friend Sub DisplayEntities(tmpForm As frmMain)
		tmpForm.cbPlayersEntityList.Items.Clear()
		'Populate entities from the database
		Dim AllEntities = GetAll()

		For Each kvp In AllEntities
			Dim entityItem As New Telerik.WinControls.UI.RadListDataItem
			' Uses the localized text unless it is empty or a single space; Tag keeps the raw
			' name.
			entityItem.Text = If(GetLocalString(kvp.Key) <> "" And GetLocalString(kvp.Key) <> " ", GetLocalString(kvp.Key), kvp.Key)
			entityItem.Tag = kvp.Key
			tmpForm.cbPlayersEntityList.Items.Add(entityItem)
		Next
		tmpForm.cbPlayersEntityList.SelectedIndex = 0
	End Sub

	Private Structure kvPair
		Friend key As String
		Friend value As String
	End Structure

	Friend Function GetAll() As Dictionary(Of String, String)
		Dim ResultDict As New Dictionary(Of String, String)
		Dim sql As String = $"SELECT * FROM entities"
		Dim theResults As DataTableReader = ratDB.QueryResultsNew(sql, Nothing)
		If theResults IsNot Nothing Then
			ResultDict.Clear()
			If theResults.HasRows Then
				While theResults.Read()
					' A repeated entity_name makes Dictionary.Add throw.
					ResultDict.Add(theResults.Item("entity_name"), theResults.Item("entity_description").ToString())
				End While
			End If
			theResults.Close()
			theResults.Dispose()
		End If
		Return ResultDict
	End Function


	'get data from the game
	Friend Async Function importEntities() As Task
		Dim dictionary As New Dictionary(Of String, String)

		Dim rEntity = Await WD.SendCommand("se")
		' With no reply the method returns before the DELETE, so stored entities stay unchanged.
		If rEntity Is Nothing Then Return


		Dim replyLines As List(Of String)
		replyLines = rEntity.data.result.Split(vbCr).ToList

		' Drops the first three reply lines; fewer than three makes RemoveRange throw.
		replyLines.RemoveRange(0, 3)
		For Each sLine In replyLines
			' After stripping LF and splitting on single spaces, index 4 is the entity name; lines
			' with under five fields are skipped.
			Dim fields() = sLine.Replace(vbLf, "").Split(" ")

			If fields.Length < 5 Then
				Continue For
			End If

			' A kept name seen twice makes Add throw.
			If fields(4).StartsWith("animal") OrElse fields(4).StartsWith("zombie") OrElse fields(4).StartsWith("Twitch") Then
				dictionary.Add(fields(4).Trim, fields(4).Trim)
			End If

		Next

		'Empty temp dict for adding, and empty the items db
		Dim tmpDict As New Dictionary(Of String, Object)
		Dim rc = ratDB.SqlCommand("DELETE From entities", tmpDict)

		'Import the entities
		For Each kvp In dictionary
			Dim Sql = "INSERT INTO entities (entity_name) VALUES (@entity_name);"
			Dim sqlParams As New Dictionary(Of String, Object) From {{"@entity_name", kvp.Key}}
			rc = ratDB.SqlCommand(Sql, sqlParams)
		Next

	End Function

End Module
End Namespace
