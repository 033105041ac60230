' Lets the user export stored events as indented JSON and import events from a JSON file or the
' clipboard. On load the export grid is filled from cev.EventList. Export serializes the events
' behind the selected rows, found by the evId cell, to a file or the clipboard. Import parses the
' JSON into ImportEventItems, which backs the import grid, the detail view and the final import,
' so DisplayImports must run before a row can be shown or imported. Importing compares each chosen
' item with stored events by name, type and source, applies the duplicate and enabled options,
' then writes rows through frmMain.ratDB.
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Namespace RAT4
Public Class frmEventImportExport
    ''' <summary>
    ''' Assigned only in DisplayImports; each parse replaces the whole list that the import grid,
    ''' detail view and import button read from.
    ''' </summary>
    Dim ImportEventItems As List(Of cev._event)

    Private Sub FrmEventImportExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DisplayExportEvents()
    End Sub

    Private Sub DisplayExportEvents()
        ' GetEvents runs before EventList is read, and the rows are cleared so each call rebuilds
        ' the grid instead of appending to it.
        cev.GetEvents()
        gridExportEvents.Rows.Clear()

        For Each ev In cev.EventList.Values
            ' The ID goes in the first cell; GetExportedEventContent later reads the evId cell to
            ' find the full event by key.
            gridExportEvents.Rows.Add({ev.ID,
                                       ev.Name,
                                       ev.Type,
                                       ev.Source}
                                    )
        Next
    End Sub
    Private Sub btnExportPath_Click(sender As Object, e As EventArgs) Handles btnExportPath.Click
        sfdMain.DefaultExt = "json"
        sfdMain.InitialDirectory = Utils.GetRATDataFolder()
        sfdMain.ExpandToCurrentDirectory = True
        sfdMain.SaveFileDialogForm.StartPosition = FormStartPosition.CenterScreen
        sfdMain.FileName = "rat_event_export.json"
        sfdMain.Filter = "All files (*.*)|*.*|Configuration Files (*.json)|*.json"
        sfdMain.FilterIndex = 2
        sfdMain.ShowHiddenFiles = True
        sfdMain.ExpandToCurrentDirectory = True

        ' Only an OK result updates the path box; cancelling keeps the previous filename.
        If sfdMain.ShowDialog() = DialogResult.OK Then
            txtExportFilename.Text = sfdMain.FileName
        End If

    End Sub
    Private Sub btnExportToClipboard_Click(sender As Object, e As EventArgs) Handles btnExportToClipboard.Click
        ' With no rows selected the clipboard receives an empty JSON array, not empty text.
        Clipboard.SetText(GetExportedEventContent())
        RadMessageBox.Show(Me, "The selected events have been copied to your clipboard.", "Export Events", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

    Private Sub btnExportEvents_Click(sender As Object, e As EventArgs) Handles btnExportEvents.Click
        Try
            ' WriteAllText replaces any existing file; a bad or empty path throws and is logged
            ' and shown by the Catch below.
            IO.File.WriteAllText(txtExportFilename.Text, GetExportedEventContent())
            RadMessageBox.Show(Me, "The selected events have been written to the file: " & txtExportFilename.Text, "Export Events", MessageBoxButtons.OK, RadMessageIcon.Info)
        Catch ex As Exception
            Utils.RATLog("Error exporting events to a file: " & ex.Message, False, Nothing, False)
            RadMessageBox.Show(Me, "Error exporting events to a file: " & ex.Message, "Export Events", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds an indented JSON array of the selected export rows' events, fetched from
    ''' cev.EventList by evId, skipping rows whose evId is -1. It has the same List(Of cev._event)
    ''' shape that DisplayImports parses, so its output can be imported directly.
    ''' </summary>
    Private Function GetExportedEventContent() As String

        Dim OutputEventList As New List(Of cev._event)
        For Each row As GridViewRowInfo In gridExportEvents.SelectedRows()
            Dim sid As String = row.Cells("evId").Value
            If sid = -1 Then
                Continue For
            Else
                OutputEventList.Add(cev.EventList(sid))
            End If

        Next

        Return JsonConvert.SerializeObject(OutputEventList, Newtonsoft.Json.Formatting.Indented)

    End Function

    Private Sub btnImportPath_Click(sender As Object, e As EventArgs) Handles btnImportPath.Click
        ofdMain.DefaultExt = "json"
        ofdMain.InitialDirectory = Utils.GetRATDataFolder()
        ofdMain.ExpandToCurrentDirectory = True
        ofdMain.OpenFileDialogForm.StartPosition = FormStartPosition.CenterScreen
        ofdMain.FileName = "rat_event_export.json"
        ofdMain.Filter = "All files (*.*)|*.*|Configuration Files (*.json)|*.json"
        ofdMain.FilterIndex = 2
        ofdMain.ShowHiddenFiles = True
        ofdMain.ExpandToCurrentDirectory = True

        If ofdMain.ShowDialog() = DialogResult.OK Then
            txtImportFilename.Text = ofdMain.FileName
        End If

        ' This check runs even when the dialog is cancelled, so a valid path already in the box is
        ' loaded again.
        If IO.File.Exists(txtImportFilename.Text) Then
            DisplayImports(False)
        End If
    End Sub

    ''' <summary>
    ''' Reads JSON from the path box or, when FromClipboard is True, from the clipboard, and
    ''' replaces ImportEventItems and the import grid with it. Read and parse errors are only
    ''' logged, not shown; when they occur before the grid is cleared, the previous import rows stay
    ''' visible.
    ''' </summary>
    Private Sub DisplayImports(Optional FromClipboard As Boolean = False)
        Dim contents As String
        Try
            If FromClipboard = False Then
                contents = IO.File.ReadAllText(txtImportFilename.Text)
            Else
                contents = Clipboard.GetText()
            End If
            ImportEventItems = JsonConvert.DeserializeObject(Of List(Of cev._event))(contents)
            gridImportEvents.Rows.Clear()

            For Each ev In ImportEventItems
                ' The last two values, Parameters and Script, are the text
                ' gridImportEvents_RowFormatting scans through the evParams and evScript cells.
                gridImportEvents.Rows.Add({ev.ID,
                                      ev.Name,
                                      ev.Type,
                                      ev.Source,
                                      ev.Parameters,
                                      ev.Script}
                                   )
            Next
        Catch ex As Exception
            Utils.RATLog("Error displaying imports, error: " & ex.Message, False, Nothing, False)
        End Try
    End Sub

    Private Sub btnDisplayImports_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Clicking a row shows its full details below the grid; rows whose evId is -1 are ignored.
    ''' </summary>
    Private Sub gridImportEvents_Click(sender As Object, e As EventArgs) Handles gridImportEvents.Click
        If gridImportEvents.CurrentRow Is Nothing Then Exit Sub
        Dim sid As String = gridImportEvents.CurrentRow.Cells("evId").Value
        If sid = -1 Then
            Exit Sub
        End If

        DisplayEvent(sid)
    End Sub

    Private Sub DisplayEvent(eventId As String)
        ' Looks up the parsed import list, not the database; if the file holds duplicate IDs, the
        ' first match is shown.
        Dim ev As cev._event = ImportEventItems.FirstOrDefault(Function(tmpEv As cev._event) tmpEv.ID = eventId)

        If IsNothing(ev) Then Exit Sub

        txtEventDescription.Text = ev.Description
        txtEventConditionals.Text = ev.Parameters
        txtEventName.Text = ev.Name
        txtEventOrder.Text = ev.OrderBy
        txtEventScript.Text = ev.Script
        chkAdvancedScript.Checked = ev.IsAdvancedScript
        chkEventEnabled.Checked = ev.Enabled
        chkServerEvent.Checked = ev.IsServerEvent
        cmbEventSource.Text = ev.Source
        cmbEventType.Text = ev.Type

    End Sub

    ''' <summary>
    ''' Each selected row is matched back to ImportEventItems by ID and inserted through SaveEvent.
    ''' The success message appears after the loop even if every row was skipped.
    ''' </summary>
    Private Sub btnImportSelectedEvents_Click(sender As Object, e As EventArgs) Handles btnImportSelectedEvents.Click
        For Each row As GridViewRowInfo In gridImportEvents.SelectedRows
            Dim sid As String = row.Cells("evId").Value
            If sid = -1 Then
                Continue For
            End If

            Dim ImportEventItem As cev._event = ImportEventItems.FirstOrDefault(Function(tmpEv As cev._event) tmpEv.ID = sid)

            Dim OnDuplicateEvent As String = ""

            ' A later check wins if more than one option is set; if none is checked the value
            ' stays empty and a duplicate is inserted unchanged.
            If rdoDuplicateOverwrite.IsChecked Then OnDuplicateEvent = "OVERWRITE"
            If rdoDuplicatePrefix.IsChecked Then OnDuplicateEvent = "PREFIX"
            If rdoDuplicateSkip.IsChecked Then OnDuplicateEvent = "SKIP"

            Dim OnImportEnabled As String = ""

            ' DEFAULT leaves Enabled as it came from the imported JSON.
            If rdoEnabledDefault.IsChecked Then OnImportEnabled = "DEFAULT"
            If rdoEnabledDisabled.IsChecked Then OnImportEnabled = "DISABLED"
            If rdoEnabledEnabled.IsChecked Then OnImportEnabled = "ENABLED"

            ' A stored event counts as a duplicate only when name, type and source all match
            ' exactly; IDs are not compared. Example: an import with the same name and type but
            ' another source is inserted without any duplicate handling.
            Dim foundEvent = From tmpEv In cev.EventList
                        Where tmpEv.Value.Name = ImportEventItem.Name
                        Where tmpEv.Value.Type = ImportEventItem.Type
                        Where tmpEv.Value.Source = ImportEventItem.Source
                        Select tmpEv

            Dim existingEvents As New List(Of cev._event)

            For Each tmpEv In foundEvent
                existingEvents.Add(tmpEv.Value)
            Next

            If existingEvents.Count <> 0 Then
                If OnDuplicateEvent = "SKIP" Then Continue For
                ' The rename changes the object held in ImportEventItems, so importing the same
                ' row again while it still collides yields a name starting with "(IMPORT) (IMPORT)
                ' ".
                If OnDuplicateEvent = "PREFIX" Then ImportEventItem.Name = "(IMPORT) " & ImportEventItem.Name
                If OnDuplicateEvent = "OVERWRITE" Then
                    ' Every stored match is deleted by ID before the insert, so several matching
                    ' events are replaced by one new row.
                    For Each exEv In existingEvents
                        DeleteEvent(exEv.ID)
                    Next

                End If

            End If
            If OnImportEnabled = "DISABLED" Then ImportEventItem.Enabled = "0"
            If OnImportEnabled = "ENABLED" Then ImportEventItem.Enabled = "1"
            ' Reached for non-duplicates, PREFIX and OVERWRITE alike; only SKIP avoids the insert.
            SaveEvent(ImportEventItem)

        Next

        RadMessageBox.Show(Me, "The selected events have been successfully imported", "Import Events", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

    ''' <summary>
    ''' Deletes one events row through a parameterized WHERE clause built by ratDB; the affected-row
    ''' count in result is not checked.
    ''' </summary>
    Friend Sub DeleteEvent(eventId As Integer)
        With frmMain.ratDB
            Dim sql As String
            Dim result As Integer
            Dim params As New Dictionary(Of String, Object) From {
                {"id", eventId}
                }
            sql = .SqlCommandTextBuilder("DELETE", "events", params, "WHERE id = @id")
            result = .SqlCommand(sql, params)
        End With
    End Sub

    ''' <summary>
    ''' Inserts the event as a new row; ID is not among the columns written, so the imported ID is
    ''' not stored.
    ''' </summary>
    Friend Sub SaveEvent(ev As cev._event)
        With frmMain.ratDB
            Dim sql As String
            Dim result As Integer
            Dim params As New Dictionary(Of String, Object) From {
                {"enabled", ev.Enabled},
                {"name", ev.Name},
                {"type", ev.Type},
                {"description", ev.Description},
                {"parameters", ev.Parameters},
                {"script", ev.Script},
                {"source", ev.Source},
                {"event_order", ev.OrderBy},
                {"IsAdvancedScript", ev.IsAdvancedScript},
                {"is_server_event", ev.IsServerEvent}
                }
            sql = .SqlCommandTextBuilder("INSERT", "events", params, "")
            result = .SqlCommand(sql, params)
        End With
    End Sub

    Private Sub txtImportFilename_LostFocus(sender As Object, e As EventArgs) Handles txtImportFilename.LostFocus
        ' Leaving the path box parses the file again; a missing or invalid path is only logged.
        DisplayImports(False)
    End Sub

    Private Sub frmEventImportExport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on close releases the form along with its parsed import list.
        Me.Dispose()
    End Sub

    Private Sub gridImportEvents_RowFormatting(sender As Object, e As RowFormattingEventArgs) Handles gridImportEvents.RowFormatting
        ' Rows missing either value get their local fill values cleared and are not checked.
        If IsNothing(e.RowElement.RowInfo.Cells("evParams").Value) = True Or IsNothing(e.RowElement.RowInfo.Cells("evScript").Value) = True Then
            ' Telerik reuses row elements as the grid scrolls, so local fill values set for a
            ' highlighted row must be cleared or they would appear on other rows.
            e.RowElement.ResetValue(VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.RowElement.ResetValue(LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.RowElement.ResetValue(LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)
            Exit Sub
        End If

        ' Parameters are checked against banWords and the script against warnWords; a match in
        ' either gives the same highlight.
        Dim banWords() As String = "wrt34g3g3".Split(",")
        Dim warnWords() As String = "SETGROUP,webtokens add,admin add".Split(",")

        'Check for banned words
        Dim tmpParams As String = CType(e.RowElement.RowInfo.Cells("evParams").Value, String)
        Dim tmpScript As String = CType(e.RowElement.RowInfo.Cells("evScript").Value, String)
        ' Both sides are lowercased, so matching ignores case: a script containing "Admin Add"
        ' matches "admin add". FirstOrDefault returns Nothing when no word is found.
        Dim banWord As String = banWords.FirstOrDefault(Function(banValue As String) tmpParams.ToLower.Contains(banValue.ToLower))
        Dim warnWord As String = warnWords.FirstOrDefault(Function(warnValue As String) tmpScript.ToLower.Contains(warnValue.ToLower))

        ' Matching rows get a solid dark orange fill so they stand out before being imported.
        If Not IsNothing(banWord) Or Not IsNothing(warnWord) Then
            e.RowElement.DrawFill = True
            e.RowElement.GradientStyle = Telerik.WinControls.GradientStyles.Solid
            e.RowElement.BackColor = Color.DarkOrange
        Else
            e.RowElement.ResetValue(VisualElement.BackColorProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.RowElement.ResetValue(LightVisualElement.GradientStyleProperty, Telerik.WinControls.ValueResetFlags.Local)
            e.RowElement.ResetValue(LightVisualElement.DrawFillProperty, Telerik.WinControls.ValueResetFlags.Local)

        End If

    End Sub

    Private Sub btnImportFromClipboard_Click(sender As Object, e As EventArgs) Handles btnImportFromClipboard.Click
        ' Uses the same parsing as file import, so clipboard text replaces the current import list
        ' and grid.
        DisplayImports(True)
    End Sub
End Class
End Namespace
