Imports System.ComponentModel
Imports DBSQLite
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Math

Namespace RAT4
''' <summary>
''' Searches logged inventory history by time and optional position, lists nearby players and shows
''' the matching items.
''' </summary>
Public Class FrmInventoryTracking

    'struct to hold inventory history data'
    Private Structure _invHistItem
        Friend Id As Integer
        Friend CrossId As String
        Friend PlayerInfo As Players._player
        Friend DT As Long
        Friend PlayerPosition As String
        Friend PlayerPosX As Integer
        Friend PlayerPosY As Integer
        Friend PlayerPosZ As Integer
        Friend ItemName As String
        Friend ItemLocation As String
        Friend ItemCount As Integer
        Friend ItemQuality As Integer
    End Structure

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FrmInventoryTracking_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'set the condition of the display clean view checkbox to the state saved in user settings'
        chkDisplayCleanView.Checked = My.Settings.invHistoryCleanView

    End Sub

    Private Sub FrmInventoryTracking_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        'when closing form, store the position and radius values but we don't need'
        'to save the start and end dates since they will always default to 1 week'
        My.Settings.invCheckBlocks = Convert.ToInt32(spnBlockRadius.Value)
        ' The position is stored as raw text and restored as is in the Shown handler.
        My.Settings.InvCheckPosition = txtPosition.Text
        My.Settings.Save()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs two queries over the same time window and position box: one fills the nearby player
    ''' list, the other fills the grid.
    ''' </summary>
    Private Sub GetData(Optional CrossID As String = "")
        'This will build a query for our data based upon the parameters in the form'
        Dim DB As _dbSQLite = frmMain.ratDB
        Dim dbRes As DataTableReader


        Dim strQuery As String = "SELECT p.cross_id, p.player_name from inv_history as ih INNER JOIN players p on p.cross_id = ih.cross_id WHERE date_time BETWEEN '{0}' and '{1}'"
        strQuery = String.Format(strQuery, Utils.TimeToUnix(cmbStartDate.Value.ToString("M-d-yyyy h:mm:ss tt")), Utils.TimeToUnix(cmbEndDate.Value.ToString("M-d-yyyy h:mm:ss tt")))
        Dim strQueryWithNames As String = "SELECT STRFTIME('%Y-%m-%d %H:%M:%S', DATETIME(ih.date_time, 'unixepoch')) as DT, ih.id, ih.cross_id, ih.date_time, ih.player_pos, ih.player_pos_x, ih.player_pos_y, ih.player_pos_z, ih.item_name, ih.item_location, ih.item_count, ih.item_quality, p.player_name from inv_history as ih INNER JOIN players p on p.cross_id = ih.cross_id WHERE date_time BETWEEN '{0}' and '{1}'"
        strQueryWithNames = String.Format(strQueryWithNames, Utils.TimeToUnix(cmbStartDate.Value.ToString("M-d-yyyy h:mm:ss tt")), Utils.TimeToUnix(cmbEndDate.Value.ToString("M-d-yyyy h:mm:ss tt")))
        'check if there is a position entered, if so, add it to the query'
        Dim strPos() As String
        Dim radius As Integer
        Dim posFiltered As Boolean = False
        Dim XMin, XMax, YMin, YMax, ZMin, ZMax As Integer
        Try
            ' The position must be three numbers separated by single spaces. With fewer parts, or
            ' a part that doesn't convert, the exception is raised before the filter is appended,
            ' so both queries run on time alone.
            If txtPosition.Text <> "" Then
                strPos = txtPosition.Text.Split(" ")
                radius = Convert.ToInt32(spnBlockRadius.Value)
                ' The bounds are swapped only when the radius is negative. This keeps Min no
                ' greater than Max, because SQL BETWEEN matches nothing when its lower bound is
                ' above its upper bound. For example, "100 64 -200" with radius 50 gives X
                ' 50..150, Y 14..114, Z -250..-150.
                If strPos(0) - radius > strPos(0) + radius Then
                    XMin = strPos(0) + radius
                    XMax = strPos(0) - radius
                Else
                    XMin = strPos(0) - radius
                    XMax = strPos(0) + radius
                End If
                If strPos(1) - radius > strPos(1) + radius Then
                    YMin = strPos(1) + radius
                    YMax = strPos(1) - radius
                Else
                    YMin = strPos(1) - radius
                    YMax = strPos(1) + radius
                End If
                If strPos(2) - radius > strPos(2) + radius Then
                    ZMin = strPos(2) + radius
                    ZMax = strPos(2) - radius
                Else
                    ZMin = strPos(2) - radius
                    ZMax = strPos(2) + radius
                End If
                strQueryWithNames &= " AND player_pos_x BETWEEN {0} and {1} AND player_pos_y BETWEEN {2} and {3} AND player_pos_z BETWEEN {4} and {5}"
                strQueryWithNames = String.Format(strQueryWithNames, XMin, XMax, YMin, YMax, ZMin, ZMax)

                strQuery &= " AND player_pos_x BETWEEN {0} and {1} AND player_pos_y BETWEEN {2} and {3} AND player_pos_z BETWEEN {4} and {5}"
                strQuery = String.Format(strQuery, XMin, XMax, YMin, YMax, ZMin, ZMax)
                posFiltered = True
            End If
        Catch ex As Exception
            Utils.RATLog("Error processing position data: " & ex.Message)
        End Try


        If CrossID <> "" Then
            ' Doubling single quotes keeps the cross id inside the SQL string literal.
            strQueryWithNames &= " AND ih.cross_id = '" & CrossID.Replace("'", "''") & "'"
        End If

        ' Sorting by cross_id then time keeps each player's rows together, which the clean view
        ' comparison relies on. LIMIT caps the grid at 10000 rows.
        strQueryWithNames &= " ORDER BY ih.cross_id, ih.date_time DESC, ih.item_name LIMIT 10000"

        ' The CrossID filter is added only to the grid query, so the nearby list keeps every
        ' player after one is clicked. GROUP BY gives one entry per name.
        strQuery &= " GROUP BY player_name ORDER BY player_name DESC"


        'this query will retrieve a list of nearby players to display in the nearby players list'

        Try
            ' The list is cleared first so repeated searches don't stack entries.
            lstNearbyPlayers.Items.Clear()
            dbRes = DB.QueryResultsNew(strQuery, Nothing)

            If dbRes IsNot Nothing Then
                If dbRes.HasRows Then
                    Dim Item As Telerik.WinControls.UI.ListViewDataItem
                    While dbRes.Read()
                        Item = New Telerik.WinControls.UI.ListViewDataItem
                        Item.Text = dbRes("player_name")
                        ' The Tag carries the cross_id that the click handler passes back to
                        ' GetData.
                        Item.Tag = dbRes("cross_id")
                        lstNearbyPlayers.Items.Add(Item)
                    End While
                End If
                dbRes.Close()
            End If
        Catch ex As Exception
            Utils.RATLog("Error displaying player tracking information in GetData: " & ex.Message, False, ex)
        End Try

        'this query will retrieve all the inventory history data for the given parameters'
        'and will be displayed in the grid'
        gridInvItems.Rows.Clear()
        Try
            dbRes = DB.QueryResultsNew(strQueryWithNames, Nothing)
            If dbRes IsNot Nothing Then
                If dbRes.HasRows Then
                    gridInvItems.BeginUpdate()
                    Dim prevLine As Object() = Nothing
                    While dbRes.Read()
                        'if we are doing a position check, work out how far the player was'
                        'from the given position along the X and Z axes and display the smaller one'
                        Dim distance As Integer
                        If posFiltered Then
                            Dim dbX As Integer = CType(dbRes("player_pos_x"), Integer)
                            Dim dbY As Integer = CType(dbRes("player_pos_y"), Integer)
                            Dim dbZ As Integer = CType(dbRes("player_pos_z"), Integer)
                            Dim pos() As String = txtPosition.Text.Split(" ")
                            Dim searchRadius As Integer = Convert.ToInt32(spnBlockRadius.Value)
                            Dim XDist As Integer = 0
                            Dim ZDist As Integer = 0
                            ' How far the player was from the given position along the X and Z
                            ' axes; the smaller one is displayed. Each axis counts only when the
                            ' row lies strictly inside the radius; at or beyond it that axis stays
                            ' 0. For example, position "100 64 200", radius 50, row x 110 and z 195
                            ' gives XDist -10 and ZDist -5. The nearer one, -5, is kept and then
                            ' negated to 5 below.
                            If dbX < (pos(0)) + searchRadius AndAlso dbX > pos(0) - searchRadius Then
                                XDist = Math.Abs(dbX - pos(0)) * -1
                            End If
                            If dbZ < (pos(2) + searchRadius) AndAlso dbZ > pos(2) - searchRadius Then
                                ZDist = Math.Abs(dbZ - pos(2)) * -1
                            End If
                            If XDist < ZDist Then
                                distance = ZDist
                            Else
                                distance = XDist
                            End If
                        End If
                        ' With no valid position entered, distance stays 0, so the Distance
                        ' column shows 0.
                        distance = distance * -1
                        ' A row that fails here is left out of the grid and prevLine is not
                        ' updated.
                        Try


                            ' DT is built from unixepoch, so it is UTC text; ToLocalTime treats an
                            ' unspecified DateTime as UTC and converts it.
                            Dim dt As String = CType(dbRes("DT"), DateTime).ToLocalTime.ToString(My.Settings.DateTimeFormat)
                            If chkDisplayCleanView.Checked = True AndAlso Not IsNothing(prevLine) Then
                                ' Repeated rows for the same player at the same position show only
                                ' the item details. prevLine is replaced after every row, so a
                                ' whole run after the first is blanked.
                                If prevLine(0) = dbRes("cross_id") AndAlso prevLine(1) = dbRes("player_pos_x") AndAlso prevLine(2) = dbRes("player_pos_y") AndAlso prevLine(3) = dbRes("player_pos_z") Then
                                    gridInvItems.Rows.Add(dbRes("id"), "", "", dt, "", "", dbRes("item_name"), dbRes("item_location"), dbRes("item_count"), dbRes("item_quality"))
                                Else
                                    gridInvItems.Rows.Add(dbRes("id"), dbRes("player_name"), dbRes("cross_id"), dt, distance, dbRes("player_pos_x") & " " & dbRes("player_pos_y") & " " & dbRes("player_pos_z"), dbRes("item_name"), dbRes("item_location"), dbRes("item_count"), dbRes("item_quality"))
                                End If
                            Else
                                gridInvItems.Rows.Add(dbRes("id"), dbRes("player_name"), dbRes("cross_id"), dt, distance, dbRes("player_pos_x") & " " & dbRes("player_pos_y") & " " & dbRes("player_pos_z"), dbRes("item_name"), dbRes("item_location"), dbRes("item_count"), dbRes("item_quality"))
                            End If
                            prevLine = New Object() {dbRes("cross_id"), dbRes("player_pos_x"), dbRes("player_pos_y"), dbRes("player_pos_z")}
                        Catch ex As Exception
                        End Try
                    End While
                    gridInvItems.EndUpdate()
                End If
                dbRes.Close()
                dbRes.Dispose()
            End If
        Catch ex As Exception
            Utils.RATLog("Error displaying player tracking information in GetData(2): " & ex.Message, False, ex)
        End Try
    End Sub


    Private Sub btnStartSearch_Click(sender As Object, e As EventArgs) Handles btnStartSearch.Click
        GetData()
    End Sub

    Private Sub lstNearbyPlayers_Click(sender As Object, e As EventArgs) Handles lstNearbyPlayers.Click

        If (lstNearbyPlayers.SelectedItems.Count > 0) Then
            Debug.WriteLine("Player Name: " & lstNearbyPlayers.SelectedItems(0).Text & " Cross ID: " & lstNearbyPlayers.SelectedItems(0).Tag)

            ' show only the inventory history records for the selected player's cross_id
            GetData(lstNearbyPlayers.SelectedItems(0).Tag)


        End If

    End Sub

    Private isLoading As Boolean = True

    Private Sub chkDisplayCleanView_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles chkDisplayCleanView.ToggleStateChanged
        ' Load sets the box from settings while isLoading is still True, so that assignment is not
        ' saved back.
        If isLoading = True Then Exit Sub

        'when the checkbox display clean view is changed'
        'set the value into user settings and store it'

        My.Settings.invHistoryCleanView = chkDisplayCleanView.Checked
        My.Settings.Save()
    End Sub

    Private Sub FrmInventoryTracking_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        ' The designer dates are replaced on every show with the last 7 days ending now.
        cmbStartDate.Value = Now.AddDays(-7)
        cmbEndDate.Value = Now
        cmbStartDate.DateTimePickerElement.ShowTimePicker = True
        cmbEndDate.DateTimePickerElement.ShowTimePicker = True
        cmbStartDate.DateTimePickerElement.CalendarSize = New Size(350, 250)
        spnBlockRadius.Value = My.Settings.invCheckBlocks
        txtPosition.Text = My.Settings.InvCheckPosition
        ' isLoading is cleared before the setting is applied again; from here on every toggle is
        ' saved.
        isLoading = False
        chkDisplayCleanView.Checked = My.Settings.invHistoryCleanView
    End Sub

    Private Sub btnExportToCSV_Click(sender As Object, e As EventArgs) Handles btnExportToCSV.Click
        Dim csvExporter As New Telerik.WinControls.UI.Export.ExportToCSV(gridInvItems)
        Dim exportFile As String = Utils.GetRATDataFolder() & "\player_inventory_history.csv"
        ' The file name is fixed, so each export replaces the previous one.
        If IO.File.Exists(exportFile) = True Then
            IO.File.Delete(exportFile)
        End If
        csvExporter.RunExport(exportFile)

        If Telerik.WinControls.RadMessageBox.Show(frmMain, "Player Inventory Exported, you can find it at: " & exportFile & vbCrLf & "Would you like to open the folder now?", "Export Player Inventory History", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) = DialogResult.Yes Then
            Process.Start(Utils.GetRATDataFolder())
        End If
    End Sub
End Class
End Namespace
