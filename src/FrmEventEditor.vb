Namespace RAT4
''' <summary>
''' Lists the events (cev.EventList) and edits one at a time: name, type, description, conditionals,
''' script, order and enabled. New, Save and Delete write the events table, then the list is
''' reloaded from it with cev.GetEvents.
''' </summary>
Public Class FrmEventEditor

    ' ID of the event in the fields; "" while a new event is being written.
    Private currentId As String = ""

    Private Sub FrmEventEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadEvents("")
    End Sub

    Private Sub LoadEvents(selectId As String)
        cev.GetEvents()
        gridEvents.BeginUpdate()
        gridEvents.Rows.Clear()
        Dim found As Boolean = False
        For Each ev As cev._event In cev.EventList.Values
            gridEvents.Rows.Add(ev.ID, ev.Name, ev.Type, If(ev.Enabled, "Yes", "No"))
            If ev.ID = selectId Then
                gridEvents.CurrentRow = gridEvents.Rows(gridEvents.Rows.Count - 1)
                found = True
            End If
        Next
        gridEvents.EndUpdate()
        If Not found Then ClearFields()
    End Sub

    Private Sub ClearFields()
        currentId = ""
        gridEvents.ClearSelection()
        txtName.Text = ""
        cmbType.Text = ""
        txtDescription.Text = ""
        txtConditionals.Text = ""
        txtScript.Text = ""
        txtOrder.Text = "0"
        chkEnabled.Checked = True
    End Sub

    Private Sub gridEvents_SelectionChanged(sender As Object, e As EventArgs) Handles gridEvents.SelectionChanged
        If gridEvents.SelectedRows.Count = 0 Then Exit Sub
        Dim ev As cev._event = Nothing
        If Not cev.EventList.TryGetValue(gridEvents.SelectedRows(0).Cells("id").Value & "", ev) Then Exit Sub

        currentId = ev.ID
        txtName.Text = ev.Name
        cmbType.Text = ev.Type
        txtDescription.Text = ev.Description
        txtConditionals.Text = ev.Parameters
        txtScript.Text = ev.Script
        txtOrder.Text = CStr(ev.OrderBy)
        chkEnabled.Checked = ev.Enabled
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        ClearFields()
        txtName.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If txtName.Text.Trim = "" Or cmbType.Text.Trim = "" Then
            MsgBox("An event needs a name and a type.", MsgBoxStyle.Exclamation, "Event Editor")
            Exit Sub
        End If

        Dim sql As String
        ' Conditionals and script lines are CRLF-separated, whatever line ends the text box gives.
        Dim params As New Dictionary(Of String, Object) From {
            {"enabled", If(chkEnabled.Checked, 1, 0)},
            {"name", txtName.Text},
            {"type", cmbType.Text},
            {"description", txtDescription.Text},
            {"parameters", txtConditionals.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)},
            {"script", txtScript.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)},
            {"event_order", CInt(Val(txtOrder.Text))}
            }
        With frmMain.ratDB
            If currentId = "" Then
                ' Events made here are the user's own, with a plain script.
                params.Add("source", "User")
                params.Add("IsAdvancedScript", 0)
                params.Add("is_server_event", 0)
                sql = .SqlCommandTextBuilder("INSERT", "events", params, "")
            Else
                params.Add("id", CLng(currentId))
                sql = .SqlCommandTextBuilder("UPDATE", "events", params, "WHERE id = @id")
            End If
            Dim result As Integer = .SqlCommand(sql, params)
            If result < 0 Then
                MsgBox("The event could not be saved, see the RAT Log tab.", MsgBoxStyle.Exclamation, "Event Editor")
                Exit Sub
            End If
            ' An INSERT returns the new row's id.
            If currentId = "" Then currentId = CStr(result)
        End With
        LoadEvents(currentId)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If currentId = "" Then Exit Sub
        If MsgBox("Delete the event """ & txtName.Text & """?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Event Editor") <> MsgBoxResult.Yes Then Exit Sub

        Dim params As New Dictionary(Of String, Object) From {{"id", CLng(currentId)}}
        With frmMain.ratDB
            .SqlCommand(.SqlCommandTextBuilder("DELETE", "events", params, "WHERE id = @id"), params)
        End With
        LoadEvents("")
    End Sub

    Private Sub btnImportExport_Click(sender As Object, e As EventArgs) Handles btnImportExport.Click
        Using f As New frmEventImportExport
            f.ShowDialog(Me)
        End Using
        ' Imports add, and may overwrite, events.
        LoadEvents(currentId)
    End Sub
End Class
End Namespace
