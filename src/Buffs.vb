' Fills the player buff picker from the buffs table and rebuilds that table from the reply to a
' "buffplayer" command. DisplayBuffs reads GetAll's command-to-description map and filters it. It
' shows a localized label for each command and keeps the raw command in the item's Tag.
' importBuffs awaits the WD.SendCommand reply and parses its lines into command and description
' pairs. It then clears the table and inserts the new rows, so a later DisplayBuffs shows the
' imported set.
Namespace RAT4
Module Buffs

    Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB

    Friend Sub DisplayBuffs(tmpForm As frmMain)
        Dim allBuffs As Dictionary(Of String, String)
        Dim newItem As Telerik.WinControls.UI.RadListDataItem
        Dim newText As String

        tmpForm.cbPlayersBuffList.Items.Clear()
        tmpForm.ctxPlayerListBuffs.Items.Clear()

        allBuffs = GetAll()

        For Each kvp As KeyValuePair(Of String, String) In allBuffs
            ' Commands starting with "test" or "trigger" are never listed; each check lowercases
            ' the key, so case does not matter.
            If kvp.Key.ToLower.StartsWith("test") OrElse kvp.Key.ToLower.StartsWith("trigger") Then
                Continue For
            End If
            ' Of the commands starting with "twitch", only those with the "twitchaction_" or
            ' "twitchbuff_" prefix stay in the list.
            If kvp.Key.ToLower.StartsWith("twitch") _
           AndAlso Not kvp.Key.ToLower.StartsWith("twitchaction_") _
           AndAlso Not kvp.Key.ToLower.StartsWith("twitchbuff_") Then
                Continue For
            End If

            newItem = New Telerik.WinControls.UI.RadListDataItem

            newText = kvp.Key
            ' Buff commands look up their label under the key plus "name", so "buffFoo" is looked
            ' up as "buffFooname"; a lookup result that ends in "name" falls back to the raw
            ' command.
            If newText.ToLower.StartsWith("buff") Then
                newText += "name"
                If GetLocalString(newText).EndsWith("name") Then
                    newItem.Text = kvp.Key
                Else
                    ' A blank or single-space localized string also falls back to the raw command.
                    newItem.Text = If(GetLocalString(newText) <> "" And GetLocalString(newText) <> " ", GetLocalString(newText), kvp.Key)
                End If
            Else
                newItem.Text = If(GetLocalString(newText) <> "" And GetLocalString(newText) <> " ", GetLocalString(newText), kvp.Key)
            End If

            ' Tag keeps the raw command whatever label is shown, so code that needs the command
            ' reads Tag, not Text.
            newItem.Tag = kvp.Key
            tmpForm.cbPlayersBuffList.Items.Add(newItem)
        Next

        tmpForm.cbPlayersBuffList.SelectedIndex = 0
    End Sub

    Friend Function GetAll() As Dictionary(Of String, String)
        Dim foundDict As New Dictionary(Of String, String)
        Dim sql As String
        sql = "SELECT * FROM buffs"
        Dim R As DataTableReader

        R = ratDB.QueryResultsNew(sql, Nothing)

        If R IsNot Nothing Then
            foundDict.Clear()

            If R.HasRows Then
                'we got something
                While R.Read
                    ' Each row maps command to description, and Dictionary.Add raises on a
                    ' repeated command; when the query returns Nothing, the empty map is returned.
                    foundDict.Add(CStr(R("command")), CStr(R("description")))
                End While
            End If

            R.Close() : R.Dispose()
        End If

        Return foundDict
    End Function

    Private Structure kvPair
        Friend key As String
        Friend value As String
    End Structure

    ''' <summary>
    ''' A Task, so the Import Buffs menu can await the rows before it shows them.
    ''' </summary>
    Friend Async Function importBuffs() As Task
        Dim tmpDict As New Dictionary(Of String, String)

        Dim tmpResult = Await WD.SendCommand("buffplayer")
        If tmpResult Is Nothing Then Return

        Dim tmpList As List(Of String) = tmpResult.data.result.Split(vbCr).ToList
        ' The first two lines of the reply are dropped before any parsing.
        tmpList.RemoveRange(0, 2)

        For Each tmpLine As String In tmpList
            ' The third token is the command. A line with four or more tokens carries a separate
            ' description. For example, "a b cmd (Desc)" gives key "cmd" and description "Desc".
            ' A three-token line uses the command itself as the description.
            Dim tmpSplit() As String = tmpLine.Split(" ")
            If tmpSplit.Length < 3 Then Continue For
            Dim tmpDesc As String
            If tmpSplit.Length >= 4 Then
                ' A description keeps at most 20 tokens after the command, joined with single
                ' spaces; its parentheses are stripped when it is stored below.
                tmpDesc = String.Join(" ", tmpSplit.Skip(3).Take(20))
            Else
                tmpDesc = tmpSplit(2)
            End If
            tmpDict.Add(tmpSplit(2).Trim(), tmpDesc.Trim().Replace("(", "").Replace(")", ""))
        Next

        'delete all old buff values
        Dim tmpParams As New Dictionary(Of String, Object)

        ' Every line is parsed before this delete, so a parse error such as a repeated command
        ' leaves the old rows in place. Inserts then run one at a time inside the Try, and a
        ' failure logs and stops the rest, leaving only the rows inserted so far.
        Dim i As Integer = ratDB.SqlCommand("DELETE From buffs", tmpParams)

        Dim tmpSql As String

        Try
            For Each tmpPair As KeyValuePair(Of String, String) In tmpDict
                ' Single quotes are doubled so each value stays a well-formed SQL string literal.
                tmpSql = String.Format("INSERT INTO buffs (command, description) VALUES ('{0}', '{1}');",
                    tmpPair.Key.Replace("'", "''"), tmpPair.Value.Replace("'", "''"))

                i = ratDB.SqlCommand(tmpSql, tmpParams)
            Next
        Catch ex As Exception
            RATLog("Error in importBuffs: " & ex.Message, True, ex, False)
        End Try
    End Function

End Module
End Namespace
