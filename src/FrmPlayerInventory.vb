' Shows the inventory of one player in two image grids. Loading the form, choosing a name in the
' dropdown, pressing Enter in it or clicking refresh all call requestInventory. That method looks
' up the player by the dropdown text, awaits the inventory JSON for the player's CrossID and
' passes it to DisplayPlayerInventory. DisplayPlayerInventory clears both grids and refills them.
' Bag items go to gridInventory2, while belt and equipment items go to gridInventory, each with a
' 60-pixel icon taken from the server's item icon folder.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace RAT4
Public Class FrmPlayerInventory
    Friend Sub DisplayPlayerInventory(message As String)
        ' The title and the cleared grids are set before parsing, so a null result still shows the
        ' newly chosen player with empty grids.
        Me.Text = ddlPlayerName.Text & "'s Inventory"
        gridInventory.Rows.Clear()
        gridInventory2.Rows.Clear()

        Dim jsonObject As JObject = JsonConvert.DeserializeObject(message)
        If IsNothing(jsonObject) Then Exit Sub

        ' Bag is read before belt, and each key is walked as a list of item objects.
        Dim sType As New List(Of String)({
        "bag",
        "belt"
        })

        Dim ItemList As New List(Of _InvItem)

        For Each type In sType
            For Each item In jsonObject(type)
                If item.ToString = "" Then Continue For
                Dim itemProperty = DirectCast(item, JObject)
                Dim NewItem As New _InvItem
                If IsNothing(itemProperty) Then Continue For
                Try
                    NewItem.Location = type
                    NewItem.ItemName = GetLocalString(itemProperty("name").ToString)
                    ' Quality is shown only when it is positive: a quality of 3 gives "3", and 0
                    ' gives an empty cell.
                    NewItem.Quality = If(CInt(itemProperty("quality")) > 0, itemProperty("quality").ToString, "")
                    If Not IsNothing(itemProperty("count")) Then
                        NewItem.Count = CInt(itemProperty("count").ToString)
                    Else
                        ' A missing count is stored as 0.
                        NewItem.Count = 0
                    End If
                    Dim icon As String = itemProperty("icon").ToString
                    ' An icon of "axe" gives ServerPath\Data\ItemIcons\axe.png. An empty icon
                    ' leaves the folder path itself, which File.Exists reports as false, so the
                    ' item has no image.
                    Dim iconPath As String = Server.Config.ServerPath & "\Data\ItemIcons\" & If(icon <> "", icon & ".png", "")
                    If IO.File.Exists(iconPath) Then
                        ' The bytes are read into memory first, so the image does not keep the
                        ' icon file open. It is then scaled to 60x60 to match the row height set
                        ' in RowFormatting.
                        NewItem.ItemImage = New Bitmap(Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(iconPath))), New Size(60, 60))
                    Else
                        NewItem.ItemImage = Nothing
                    End If

                    ' Belt rows carry a fifth Location column, which they share with equipment
                    ' rows in the same grid. Bag rows have only four values.
                    If type = "belt" Then
                        gridInventory.Rows.Add(NewItem.ItemImage, NewItem.Quality, NewItem.ItemName, NewItem.Count, NewItem.Location)
                    ElseIf type = "bag" Then
                        gridInventory2.Rows.Add(NewItem.ItemImage, NewItem.Quality, NewItem.ItemName, NewItem.Count)
                    End If
                Catch ex As Exception
                    ' A failure on one item is logged, and the loop moves on to the rest. The item
                    ' is still added to ItemList with whatever fields were set before the failure.
                    RATLog("Error displaying " & ddlPlayerName.Text & "'s " & type & ": " & ex.Message, False, Nothing, False)
                End Try
                ItemList.Add(NewItem)
            Next
        Next

        ' Equipment is an object keyed by slot. Each property's name becomes the Location shown
        ' beside belt items.
        For Each item As JProperty In jsonObject.Item("equipment")
            If item.ToString = "" Then Continue For
            Dim itemProperty = item
            Dim NewItem As New _InvItem
            ' Slots whose value is empty are skipped.
            If IsNothing(itemProperty) OrElse itemProperty.Value.ToString = "" Then Continue For
            Try
                NewItem.Location = itemProperty.Name
                NewItem.ItemName = GetLocalString(CStr(itemProperty.Value("name")))
                NewItem.Quality = If(CInt(itemProperty.Value("quality")) > 0, itemProperty.Value("quality").ToString, "")
                If Not IsNothing(itemProperty.Value("count")) Then
                    NewItem.Count = CInt(itemProperty.Value("count").ToString)
                Else
                    NewItem.Count = 0
                End If
                Dim icon As String = itemProperty.Value("icon").ToString
                Dim iconPath As String = Server.Config.ServerPath & "\Data\ItemIcons\" & If(icon <> "", icon & ".png", "")
                If IO.File.Exists(iconPath) Then
                    NewItem.ItemImage = New Bitmap(Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(iconPath))), New Size(60, 60))
                Else
                    NewItem.ItemImage = Nothing
                End If

                gridInventory.Rows.Add(NewItem.ItemImage, NewItem.Quality, NewItem.ItemName, NewItem.Count, NewItem.Location)
            Catch ex As Exception
                RATLog("Error displaying " & ddlPlayerName.Text & "'s equipment: " & ex.Message, False, Nothing, False)
            End Try
            ItemList.Add(NewItem)
        Next
    End Sub

    Private Sub ddlPlayerName_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles ddlPlayerName.SelectedIndexChanged
        requestInventory(ddlPlayerName.Text)
    End Sub

    Private Sub ddlPlayerName_KeyDown(sender As Object, e As KeyEventArgs) Handles ddlPlayerName.KeyDown
        If e.KeyCode = Keys.Enter Then
            requestInventory(ddlPlayerName.Text)
        End If
    End Sub

    Private Sub FrmPlayerInventory_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ddlPlayerName.Items.Clear()
        'Add all online players
        For Each it In Players.PlayerList
            Dim ip As Players._player = it.Value
            ' Only players whose status is "Online" are offered, but a name typed and confirmed
            ' with Enter is still requested.
            If ip.Info.Status = "Online" Then ddlPlayerName.Items.Add(ip.Info.Name)
        Next

        ' The form opens on the player selected in the main form and fetches that player's
        ' inventory straight away.
        Dim player = frmMain.GetSelectedPlayer
        ddlPlayerName.Text = player.Info.Name
        requestInventory(ddlPlayerName.Text)
    End Sub

    Private Sub gridInventory_RowFormatting(sender As Object, e As Telerik.WinControls.UI.RowFormattingEventArgs) Handles gridInventory.RowFormatting
        e.RowElement.RowInfo.Height = 60
    End Sub

    Private Sub gridInventory2_RowFormatting(sender As Object, e As Telerik.WinControls.UI.RowFormattingEventArgs) Handles gridInventory2.RowFormatting
        e.RowElement.RowInfo.Height = 60
    End Sub

    Private Sub btnRefreshInventory_Click(sender As Object, e As EventArgs) Handles btnRefreshInventory.Click
        requestInventory(ddlPlayerName.Text)
    End Sub

    ''' <summary>
    ''' Holds the fields parsed from one item before they are copied into a grid row.
    ''' </summary>
    Public Class _InvItem
        Friend ItemImage As Object
        Friend ItemName As String
        Friend Location As String
        Friend Quality As String
        Friend Count As Int32
    End Class

    ''' <summary>
    ''' A blank name, an unknown player or a missing CrossID does nothing, leaving the grids as they
    ''' were. After the await, the grids are refilled on the form's thread.
    ''' </summary>
    Private Async Sub requestInventory(playerId As String)
        If playerId <> "" Then
            Dim ip = Players.GetPlayer(playerId)
            If Not IsNothing(ip) AndAlso Not IsNothing(ip.Info.CrossID) Then
                DisplayPlayerInventory(Await allocs.GetPlayerInventory(ip.Info.CrossID))
            End If
        End If
    End Sub

End Class
End Namespace
