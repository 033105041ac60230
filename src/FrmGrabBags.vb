' Edits "grab bags" stored in the SQLite tables gb_bags and gb_bag_items through the shared ratDB
' handle. A bag grid, a contents grid for the chosen bag and an item chooser filled from AllItems
' work together. Every edit is saved one row at a time: ending a cell edit rebuilds a record from
' that row's cells and issues an UPDATE, or an INSERT for a new record. CurrentBagId is set
' whenever the bag selection changes, and it links the bag grid to the contents shown and to items
' added from the chooser.
Imports System.ComponentModel
Imports System.Data.Common
Imports DBSQLite
Imports DBSQLite._dbSQLite
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Namespace RAT4
Public Class FrmGrabBags
    ''' <summary>
    ''' Database handle taken from frmMain when the form is built; the delete methods call
    ''' frmMain.ratDB directly instead.
    ''' </summary>
    Dim ratDB As _dbSQLite = frmMain.ratDB
    ''' <summary>
    ''' Id of the bag row last selected, kept by gridBags_SelectionChanged; it stays 0 until a bag
    ''' row is selected.
    ''' </summary>
    Dim CurrentBagId As Integer
    ''' <summary>
    ''' Id of the contents row last clicked, set in gridBagContents_Click.
    ''' </summary>
    Dim currentItemId As Integer
    ''' <summary>
    ''' True only while DisplayBagList is rebuilding the bag grid.
    ''' </summary>
    Dim IsDisplayBagList As Boolean = False
    ''' <summary>
    ''' Order matters: the bag grid must be filled before its first row can be selected, and
    ''' DisplayBagItems relies on that selection having set CurrentBagId through the
    ''' SelectionChanged handler.
    ''' </summary>
    Private Sub FrmGrabBags_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DisplayBagList()
        If gridBags.Rows.Count > 0 Then
            gridBags.GridNavigator.SelectFirstRow()
            DisplayBagItems(CurrentBagId)
        End If
        LoadAllItems()
        DisplayItems()
    End Sub
#Region "Item Chooser"
    ''' <summary>
    ''' Rebuilds the chooser with each gameItem's name and its localized string; BeginUpdate and
    ''' EndUpdate bracket the adds so the grid refreshes once.
    ''' </summary>
    Private Sub DisplayItems()
        gridItems.Rows.Clear()
        gridItems.BeginUpdate()
        For Each item As gameItem In AllItems
            Dim itemName As String = item.Name
            Dim itemLoc As String = GetLocalString(item.Name)
            gridItems.Rows.Add(itemName, itemLoc)
        Next

        gridItems.MasterTemplate.BestFitColumns()
        gridItems.EndUpdate()
    End Sub
#End Region
#Region "Grab Bags"
    ''' <summary>
    ''' SaveBag(0) inserts a default record, and the reload from GetBags makes the new row appear
    ''' with its database id.
    ''' </summary>
    Private Sub btnBagNew_Click(sender As Object, e As EventArgs) Handles btnBagNew.Click
        SaveBag(0)
        DisplayBagList()
    End Sub
    ''' <summary>
    ''' Values come from the grid's selected row, and the id used is CurrentBagId, so both must
    ''' point at the same bag.
    ''' </summary>
    Private Sub gridBags_CellEndEdit(sender As Object, e As GridViewCellEventArgs) Handles gridBags.CellEndEdit
        ' Save the selected bag
        If IsNothing(gridBags.CurrentRow) Then
            Exit Sub
        End If
        SaveBag(CurrentBagId)
    End Sub

    ''' <summary>
    ''' A bagId of 0 inserts a default bag; any other value updates from the selected row. Returns
    ''' True only when the command's result is non-negative.
    ''' </summary>
    Private Function SaveBag(bagId As Integer) As Boolean
        ' Check to make sure we don't disable all bags
        If bagId <> 0 AndAlso (gridBags.SelectedRows.Count = 0 OrElse
            gridBags.SelectedRows(0).Cells("bagEnabled").Value = False AndAlso
            Not gridBags.Rows.Cast(Of GridViewRowInfo)().Any(Function(r) r IsNot gridBags.SelectedRows(0) AndAlso r.Cells("bagEnabled").Value = True)) Then
            ' Reached when editing with no row selected, or when the selected row is unchecked and
            ' no other row is checked. For bags A and B with B already disabled, unchecking A
            ' lands here; if B were enabled the save would go on.
            RadMessageBox.Show(Me, "Unable to save bag, there must be at least one enabled bag!", "Save Bag", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Return (False)
        End If

        ' Initialize result to False
        Dim result As Boolean = False
        Dim NewRecord As Boolean = False
        ' The new/edit decision rests only on the argument, not on the row's id cell.
        If bagId = 0 Then NewRecord = True
        Dim oValues As New Dictionary(Of String, Object)
        Dim oBag As New _GrabBag
        ' Save
        If NewRecord Then
            ' Add
            oBag.Name = ""
            ' Placeholders only; the name and chance are replaced just below.
            oBag.Chance = 0
            oBag.Enabled = False
            oBag.IsExcluded = False
            oBag.GroupName = ""
        Else
            ' Edit
            oBag.id = gridBags.SelectedRows(0).Cells("bagId").Value
            oBag.Name = gridBags.SelectedRows(0).Cells("bagName").Value
            oBag.Chance = CInt(gridBags.SelectedRows(0).Cells("bagPerChance").Value)
            oBag.Enabled = gridBags.SelectedRows(0).Cells("bagEnabled").Value
            oBag.IsExcluded = gridBags.SelectedRows(0).Cells("bagIsExcluded").Value
            oBag.GroupName = gridBags.SelectedRows(0).Cells("bagGroupName").Value
        End If
        ' An empty name becomes "New Bag"; otherwise the name is read again from the selected row.
        oBag.Name = If(oBag.Name = "", "New Bag", gridBags.SelectedRows(0).Cells("bagName").Value)
        ' A chance outside 1..100 becomes 10, otherwise the cell value is kept: a new bag's 0
        ' gives 10, an edited 150 gives 10, an edited 25 stays 25.
        oBag.Chance = If(oBag.Chance <= 0 Or oBag.Chance > 100, 10, gridBags.SelectedRows(0).Cells("bagPerChance").Value)
        oValues.Add("bag_name", If(oBag.Name <> "", oBag.Name, "NewBag"))
        oValues.Add("bag_chance", oBag.Chance)
        oValues.Add("enabled", oBag.Enabled)
        oValues.Add("is_excluded", oBag.IsExcluded)
        oValues.Add("group_name", If(oBag.GroupName <> "", oBag.GroupName, ""))

        Dim lResult As Integer
        Dim sCommand As String

        Try

            If Not NewRecord Then
                ' The dictionary keys name the columns to set, and the same dictionary is passed
                ' along as the values.
                sCommand = ratDB.SqlCommandTextBuilder("UPDATE", "gb_bags", oValues, $"WHERE id = '{oBag.id}'")
                lResult = ratDB.SqlCommand(sCommand, oValues)
            Else
                sCommand = ratDB.SqlCommandTextBuilder("INSERT", "gb_bags", oValues, "")
                lResult = ratDB.SqlCommand(sCommand, oValues)
            End If
        Catch ex As Exception
            ' Exceptions are logged and mapped to -1 so the single error message below covers both
            ' failure paths.
            RATLog($"Error in SaveBag: {ex.Message}", False, Nothing, False)
            lResult = -1
        End Try

        If lResult < 0 Then
            RadMessageBox.Show(Me, $"Error saving bag {oBag.Name}!", "Save Bag", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
        Else
            result = True
        End If

        Return (result)

    End Function

    ''' <summary>
    ''' Column order in Rows.Add must match the grid's columns: id, enabled, excluded, name, chance,
    ''' group.
    ''' </summary>
    Private Sub DisplayBagList()
        ' Display all bags
        IsDisplayBagList = True

        Dim oBags As List(Of _GrabBag) = GetBags()

        gridBags.Rows.Clear()
        For Each oBag As _GrabBag In oBags
            gridBags.Rows.Add(oBag.id, oBag.Enabled, oBag.IsExcluded, oBag.Name, oBag.Chance, oBag.GroupName)
        Next

        gridBags.MasterTemplate.BestFitColumns()
        IsDisplayBagList = False

    End Sub

#End Region
#Region "Bag Contents"
    ''' <summary>
    ''' The row starts with itemId 0 so SaveItem inserts it, with quality 1-1, quantity 1-1 and
    ''' chance 10. It is made current because SaveCurrentBagItem reads CurrentRow, and the new id is
    ''' then written back so later edits update the same record.
    ''' </summary>
    Private Sub AddItemToBag(itemCode As String, itemName As String)
        gridBagContents.Rows.Add(0, CurrentBagId, True, itemCode, itemName, 1, 1, 1, 1, 10)
        gridBagContents.CurrentRow = gridBagContents.Rows(gridBagContents.Rows.Count - 1)
        SaveCurrentBagItem()
    End Sub
    ''' <summary>
    ''' The code and name are read from the two columns filled by DisplayItems: the item's name and
    ''' its localized string.
    ''' </summary>
    Private Sub gridItems_DoubleClick(sender As Object, e As EventArgs) Handles gridItems.DoubleClick
        ' Add item to the bag
        Dim itemCode As String = gridItems.CurrentRow.Cells("itemCode").Value
        Dim itemName As String = gridItems.CurrentRow.Cells("itemName").Value
        AddItemToBag(itemCode, itemName)
    End Sub

    Private Sub gridBagContents_CellEndEdit(sender As Object, e As GridViewCellEventArgs) Handles gridBagContents.CellEndEdit
        ' Save bag item when edited
        SaveCurrentBagItem()
    End Sub

    ''' <summary>
    ''' Reloads all bags and copies the Items of the bag whose id matches. An unknown id leaves the
    ''' grid empty. With no current bag row the method returns before clearing, so the old contents
    ''' stay.
    ''' </summary>
    Private Sub DisplayBagItems(bagId As Integer)

        If IsNothing(gridBags.CurrentRow) Then
            Exit Sub
        End If
        Dim oBags As List(Of _GrabBag) = GetBags()

        gridBagContents.Rows.Clear()
        ' Find currently selected bag
        For Each oBag As _GrabBag In oBags
            If oBag.id = bagId Then
                For Each oItem As _BagItem In oBag.Items
                    gridBagContents.Rows.Add(oItem.id, oItem.BagId, oItem.Enabled, oItem.ItemCode,
                                             oItem.ItemName, oItem.QualityMin, oItem.QualityMax, oItem.QuantityMin,
                                             oItem.QuantityMax, oItem.Chance)
                Next
            End If
        Next

        gridBagContents.MasterTemplate.BestFitColumns()
    End Sub
    ''' <summary>
    ''' Saving is refused when the grid has one row or none and the current row is unchecked, so a
    ''' one-item bag keeps its item enabled. The row count is checked, not the number of enabled
    ''' rows.
    ''' </summary>
    Private Sub SaveCurrentBagItem()
        If IsNothing(gridBagContents.CurrentRow) Then
            Exit Sub
        End If
        If gridBagContents.Rows.Count() <= 1 And gridBagContents.CurrentRow.Cells("itemEnabled").Value = False Then
            RadMessageBox.Show(Me, "Unable to save item, each bag must contain at least one enabled item!", "Save Bag Item", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Exit Sub
        End If

        Dim bagItem As New _BagItem
        bagItem.id = gridBagContents.CurrentRow.Cells("itemId").Value
        bagItem.BagId = CInt(gridBagContents.CurrentRow.Cells("bagId").Value)
        bagItem.ItemCode = gridBagContents.CurrentRow.Cells("itemCode").Value
        bagItem.ItemName = gridBagContents.CurrentRow.Cells("itemName").Value
        bagItem.QualityMin = gridBagContents.CurrentRow.Cells("itemQualityMin").Value
        bagItem.QualityMax = gridBagContents.CurrentRow.Cells("itemQualityMax").Value
        bagItem.QuantityMin = gridBagContents.CurrentRow.Cells("itemQuantityMin").Value
        bagItem.QuantityMax = gridBagContents.CurrentRow.Cells("itemQuantityMax").Value
        bagItem.Chance = gridBagContents.CurrentRow.Cells("ItemPerChance").Value
        bagItem.Enabled = gridBagContents.CurrentRow.Cells("itemEnabled").Value

        SaveItem(bagItem)
    End Sub
    ''' <summary>
    ''' An itemId of 0 inserts; any other id updates that record. Returns True when the command
    ''' result is not -1 or lower.
    ''' </summary>
    Private Function SaveItem(bagItem As _BagItem) As Boolean

        Dim result As Boolean = False
        Dim NewRecord As Boolean = False
        If bagItem.id = 0 Then NewRecord = True
        Dim sCommand As String
        Dim oValues As New Dictionary(Of String, Object)

        ' Unlike bags, 0 is kept here; only values below 0 or above 100 become 10, so -5 gives 10
        ' and 0 stays 0.
        bagItem.Chance = If(bagItem.Chance < 0 Or bagItem.Chance > 100, 10, bagItem.Chance)
        oValues.Add("bag_id", bagItem.BagId)
        ' Empty codes and names get placeholder text so the stored columns are never empty
        ' strings.
        oValues.Add("item_code", If(bagItem.ItemCode <> "", bagItem.ItemCode, "UnknownItemCode"))
        oValues.Add("item_name", If(bagItem.ItemName <> "", bagItem.ItemName, "UnknownItemName"))
        oValues.Add("quality_min", bagItem.QualityMin)
        oValues.Add("quality_max", bagItem.QualityMax)
        oValues.Add("quantity_min", bagItem.QuantityMin)
        oValues.Add("quantity_max", bagItem.QuantityMax)
        oValues.Add("per_chance", bagItem.Chance)
        oValues.Add("enabled", bagItem.Enabled)

        Dim lResult As Integer

        Try

            If Not NewRecord Then
                sCommand = ratDB.SqlCommandTextBuilder("UPDATE", "gb_bag_items", oValues, $"WHERE id = '{bagItem.id}'")
                lResult = ratDB.SqlCommand(sCommand, oValues)
            Else
                sCommand = ratDB.SqlCommandTextBuilder("INSERT", "gb_bag_items", oValues, "")
                lResult = ratDB.SqlCommand(sCommand, oValues)
            End If
        Catch ex As Exception
            RATLog($"Error in SaveItem: {ex.Message}", False, Nothing, False)
            lResult = -1
        End Try

        ' For an insert the command's result is stored as the new row's itemId, so the next edit
        ' of that row takes the UPDATE path.
        If lResult > -1 Then
            If NewRecord Then gridBagContents.CurrentRow.Cells("itemId").Value = lResult
            result = True
        Else
            RadMessageBox.Show(Me, $"Error saving item {bagItem.ItemName}!", "Save Item", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
        End If

        Return (result)

    End Function

    ''' <summary>
    ''' Tracks the clicked contents row; empty clicks with no current row are ignored.
    ''' </summary>
    Private Sub gridBagContents_Click(sender As Object, e As EventArgs) Handles gridBagContents.Click
        If IsNothing(gridBagContents.CurrentRow) Then
            Exit Sub
        End If
        currentItemId = gridBagContents.CurrentRow.Cells("itemId").Value
    End Sub

#End Region

    ''' <summary>
    ''' Closing and Closed both dispose the form.
    ''' </summary>
    Private Sub FrmGrabBags_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Dispose this form when closing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The bag list is reloaded and the contents grid cleared even when the user declines the
    ''' confirmation.
    ''' </summary>
    Private Sub btnBagDelete_Click(sender As Object, e As EventArgs) Handles btnBagDelete.Click
        ' Delete the currently selected grab bag
        If IsNothing(gridBags.CurrentRow) Then
            Exit Sub
        End If
        DeleteBag(gridBags.CurrentRow.Cells("bagId").Value)
        DisplayBagList()
        gridBagContents.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes the bag row before its items; if the bag delete returns
    ''' -1, the items are left alone. Returns True only when both commands succeed.
    ''' </summary>
    Private Function DeleteBag(bagId As Integer) As Boolean

        ' Confirm Delete?
        If RadMessageBox.Show(Me, "Are you sure you want to delete this bag and all of its contents?", "Delete Grab Bag",
                              MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Exclamation) <> DialogResult.Yes Then
            Return (False)
        End If

        Dim result As Integer

        Try
            result = frmMain.ratDB.SqlCommand($"DELETE FROM gb_bags WHERE id = {bagId}", Nothing)
            If result <> -1 Then
                result = frmMain.ratDB.SqlCommand($"DELETE FROM gb_bag_items WHERE bag_id = {bagId}", Nothing)
                If result <> -1 Then
                    RadMessageBox.Show(Me, "The selected bag and all of its contents were deleted successfully.", "Delete Bag",
                                       MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
                Else
                    RadMessageBox.Show(Me, "Error deleting bag items, but the bag itself was successfully deleted!",
                                       "Delete Bag", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
                End If
            Else
                RadMessageBox.Show(Me, "Error deleting bag!", "Delete Bag", MessageBoxButtons.OK,
                                   Telerik.WinControls.RadMessageIcon.Exclamation)
            End If
        Catch ex As Exception
            RATLog($"Error in DeleteBag: {ex.Message}", False, Nothing, False)
            result = -1
        End Try

        Return (result <> -1)
    End Function

    ''' <summary>
    ''' A bag must keep at least one row, so deletion needs two or more. After deleting, the
    ''' contents are reloaded from the database for the bag in the bag grid's current row.
    ''' </summary>
    Private Sub btnItemDelete_Click(sender As Object, e As EventArgs) Handles btnItemDelete.Click
        If IsNothing(gridBagContents.CurrentRow) Then
            Exit Sub
        End If
        If gridBagContents.Rows.Count() <= 1 Then
            RadMessageBox.Show(Me, "Unable to delete bag item, each bag must contain at least one enabled item!", "Delete Bag", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Exit Sub
        End If

        DeleteBagItem(gridBagContents.CurrentRow.Cells("itemId").Value)
        DisplayBagItems(gridBags.CurrentRow.Cells("bagId").Value)

    End Sub

    ''' <summary>
    ''' Deletes by id without a confirmation prompt and reports the outcome in a message box; -1 or
    ''' an exception counts as failure.
    ''' </summary>
    Private Function DeleteBagItem(bagItemId As Integer) As Boolean

        Dim result As Integer
        Try
            result = frmMain.ratDB.SqlCommand($"DELETE FROM gb_bag_items WHERE id = {bagItemId}", Nothing)
            If result <> -1 Then
                RadMessageBox.Show(Me, "The selected item was removed from the bag successfully.", "Remove Item",
                                   MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
            Else
                RadMessageBox.Show(Me, "Error deleting selected bag item!", "Remove Item", MessageBoxButtons.OK,
                                   Telerik.WinControls.RadMessageIcon.Exclamation)
            End If
        Catch ex As Exception
            RATLog($"Error in DeleteBagItem: {ex.Message}", False, Nothing, False)
            result = -1
        End Try

        Return (result <> -1)

    End Function

    ''' <summary>
    ''' Only the id is stored here; the contents grid is refreshed on click, so a selection change
    ''' alone does not reload it.
    ''' </summary>
    Private Sub gridBags_SelectionChanged(sender As Object, e As EventArgs) Handles gridBags.SelectionChanged
        ' Remember the bag selected in the grid
        If IsNothing(gridBags.CurrentRow) Then
            Exit Sub
        End If
        CurrentBagId = gridBags.CurrentRow.Cells("bagId").Value
    End Sub

    ''' <summary>
    ''' Shows the contents of the bag recorded by the last selection change.
    ''' </summary>
    Private Sub gridBags_Click(sender As Object, e As EventArgs) Handles gridBags.Click
        DisplayBagItems(CurrentBagId)
    End Sub

    Private Sub FrmGrabBags_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Dispose this form when closing
        Me.Dispose()
    End Sub

    Private Sub gridItems_Click(sender As Object, e As EventArgs) Handles gridItems.Click

    End Sub
End Class
End Namespace
