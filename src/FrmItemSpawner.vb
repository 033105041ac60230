' Lets an operator choose an online player, enter counts and qualities against a grid of every
' entry in AllItems, and spawn those items for that player. Load fills the player dropdown and the
' grid. Spawning takes two clicks: the first filters the grid down to rows with a nonzero count
' and turns the button into a confirm button, and the second walks the rows and sends the player
' group's configured header, row, command and footer text for each counted item. The isSpawnItems
' flag, shared by the spawn and edit buttons, records which of the two steps comes next.
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI

Namespace RAT4
Public Class FrmItemSpawner
    ''' <summary>
    ''' False means the next Spawn click only filters for confirmation; True means it actually
    ''' spawns. The edit button puts it back to False.
    ''' </summary>
    Dim isSpawnItems As Boolean = False
    Private Sub FrmItemSpawner_Load(sender As Object, e As EventArgs) Handles Me.Load

        ddlPlayerName.Items.Clear()

        ' Only players whose status is exactly "Online" are offered in the dropdown.
        For Each KVP As KeyValuePair(Of String, Players._player) In Players.PlayerList
            Dim p As Players._player = KVP.Value
            If p.Info.Status = "Online" Then
                ddlPlayerName.Items.Add(p.Info.Name)
            End If
        Next

        ' Preselects the player chosen on the main form, whose name may not be among the online
        ' names added above.
        Dim Player As Players._player = frmMain.GetSelectedPlayer
        ddlPlayerName.Text = Player.Info.Name

        gridItems.TableElement.RowScroller.ScrollMode = ItemScrollerScrollModes.Smooth
        LoadAllItems()
        DisplayItems()
    End Sub
    Private Sub DisplayItems()
        ' Clearing first lets this run again without duplicating rows, and the update bracket
        ' batches the adds into one grid refresh.
        gridItems.Rows.Clear()
        gridItems.BeginUpdate()

        For Each itm As gameItem In AllItems

            Dim name As String = itm.Name
            Dim localName As String = GetLocalString(itm.Name)
            Dim Category As String = itm.Category

            ' Picks the icon file name: a custom icon wins; a schematic drops the word, so
            ' "xSchematic" uses "x"; every book in a series shares one fixed volume's icon.
            Dim iName As String = name
            If itm.CustomIcon <> "" Then
                iName = itm.CustomIcon
            ElseIf Category = "Schematic" Then
                iName = name.Replace("Schematic", "")
            ElseIf Category = "Book" Then
                If name.StartsWith("bookArtOfMining") Then
                    iName = "bookArtOfMiningLuckyStrike"
                ElseIf name.StartsWith("bookAutoWeapons") Then
                    iName = "bookAutoWeaponsDamage"
                ElseIf name.StartsWith("bookBarBrawling") Then
                    iName = "bookBarBrawling1BasicMoves"
                ElseIf name.StartsWith("bookBatterUp") Then
                    iName = "bookBatterUpBigHits"
                ElseIf name.StartsWith("bookEnforcer") Then
                    iName = "bookEnforcerDamage"
                ElseIf name.StartsWith("bookFiremansAlmanac") Then
                    iName = "bookFiremansAlmanacHeat"
                ElseIf name.StartsWith("bookGreatHeist") Then
                    iName = "bookTheGreatHeistSafes"
                ElseIf name.StartsWith("bookHuntingJournal") Then
                    iName = "bookHuntingJournalBears"
                ElseIf name.StartsWith("bookLuckyLooter") Then
                    iName = "bookLuckyLooterDukes"
                ElseIf name.StartsWith("bookNeedleAndThread") Then
                    iName = "bookNeedleAndThreadWinterWear"
                ElseIf name.StartsWith("bookNightStalker") Then
                    iName = "bookNightStalkerStealthDamage"
                ElseIf name.StartsWith("bookPistolPete") Then
                    iName = "bookPistolPeteTakeAim"
                ElseIf name.StartsWith("bookRangers") Then
                    iName = "bookRangersArrowRecovery"
                ElseIf name.StartsWith("bookShotgun") Then
                    iName = "bookShotgunMessiahDamage"
                ElseIf name.StartsWith("bookSniper") Then
                    iName = "bookSniperDamage"
                ElseIf name.StartsWith("bookSpearHunter") Then
                    iName = "bookSpearHunter1Damage"
                ElseIf name.StartsWith("bookTechJunkie") Then
                    iName = "bookTechJunkie1Damage"
                ElseIf name.StartsWith("bookUrbanCombat") Then
                    iName = "bookUrbanCombatLanding"
                ElseIf name.StartsWith("bookWasteTreasures") Then
                    iName = "bookWasteTreasuresHoney"
                ElseIf name.StartsWith("bookEnforcerDamage") Then
                    iName = "bookEnforcerDamage"
                End If
            ElseIf Category.ToLower = "magazine" Then
                iName = itm.CustomIcon
            End If

            ' When iName is Nothing the path ends at the folder, File.Exists fails and the row
            ' gets no image.
            Dim ipath As String = "" & Server.Config.ServerPath & "\Data\ItemIcons\" & If(Not IsNothing(iName), iName & ".png", "")
            Dim Img As System.Drawing.Bitmap = Nothing

            If IO.File.Exists(ipath) Then
                ' The bitmap is built from bytes in memory rather than from the file, and is
                ' scaled to 60x60 to fit the 60-pixel rows set in RowFormatting.
                Img = New System.Drawing.Bitmap(Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(ipath))), New Size(60, 60))
            End If
            ' Count and quality start at 0, so no row is spawned until the operator edits it.
            gridItems.Rows.Add("", name, Category, Img, localName, 0, 0)
        Next
        gridItems.EndUpdate()
    End Sub

    Private Sub gridItems_RowFormatting(sender As Object, e As RowFormattingEventArgs) Handles gridItems.RowFormatting
        e.RowElement.RowInfo.Height = 60
    End Sub

    Private Sub btnSpawnItems_Click(sender As Object, e As EventArgs) Handles btnSpawnItems.Click
        If Not isSpawnItems Then
            ' First click: filter to the chosen items and wait for a confirming second click.
            ConfirmSpawnItems()
            isSpawnItems = True
            btnEditSpawnItems.Visible = True
            btnSpawnItems.Text = "&Confirm Items"
        Else
            btnEditSpawnItems.Visible = False
            isSpawnItems = False
            ' Second click: spawn, then optionally clear the filter and zero every row.
            SpawnItems()
            If chkResetItemList.Checked Then
                ResetItemList()
            End If

            btnSpawnItems.Text = "&Spawn Items"
        End If

    End Sub
    Private Sub ResetItemList()
        gridItems.BeginEdit()
        ' Clearing the filter descriptors brings back the rows hidden by the confirm step before
        ' counts and qualities are zeroed.
        gridItems.FilterDescriptors.Clear()
        gridItems.EndEdit()
        gridItems.BeginUpdate()
        For Each row As GridViewRowInfo In gridItems.Rows
            row.Cells("count").Value = 0
            row.Cells("quality").Value = 0
        Next
        gridItems.EndUpdate()
    End Sub
    Private Sub ConfirmSpawnItems()
        gridItems.BeginEdit()
        Dim countFilter As FilterDescriptor = New FilterDescriptor()
        countFilter.IsFilterEditor = True
        countFilter.PropertyName = "count"
        ' Rows whose count is "0" are hidden, so only the items about to be spawned remain visible
        ' for checking.
        countFilter.Operator = FilterOperator.IsNotEqualTo
        countFilter.Value = "0"
        gridItems.FilterDescriptors.Add(countFilter)
        gridItems.Columns("count").FilterDescriptor = countFilter
        gridItems.EndEdit()
    End Sub
    Private Sub SpawnItems()

        ' With no player name chosen, nothing is sent.
        If ddlPlayerName.Text = "" Then Exit Sub

        ' The count test below, not the grid filter, decides which rows are spawned.
        For Each row As GridViewRowInfo In gridItems.Rows
            Dim spawnItems As Boolean = False
            Dim cnt As String = ""
            Dim q As String = ""
            ' A count of 0 or less skips the row; a quality of 0 or less leaves q empty.
            If row.Cells("count").Value > 0 Then
                cnt = (row.Cells("count").Value)
                spawnItems = True
            End If

            If row.Cells("quality").Value > 0 Then q = (row.Cells("quality").Value)

            If spawnItems Then
                ' The header, row text, command and footer are all sent once per spawned row, not
                ' once per batch.
                Dim P As Players._player = Players.GetPlayer(ddlPlayerName.Text)
                AddPlayerToEvars(P, "")
                Dim itemtxtHeader As String = modGroups.GetGroupAttr(P.Info.GroupName, "spawn_item_header_txt")
                If itemtxtHeader <> "" Then
                    Send(ParseAllTokens(itemtxtHeader, P, Nothing), False, Nothing)
                End If

                SetEventVar("spawn_item_name", (row.Cells("ItemName").Value))
                SetEventVar("spawn_item_code", (row.Cells("ItemKey").Value))
                ' Quality is only passed for tool, weapon and armor items; a food row with quality
                ' 3 still gets an empty quality.
                Dim result = (From itm In AllItems
                              Where itm.Name = row.Cells("ItemKey").Value.ToString).FirstOrDefault

                Select Case result.Category.ToLower
                    Case "tool", "weapon", "armor"
                        SetEventVar("spawn_item_quality", q)
                    Case Else
                        SetEventVar("spawn_item_quality", "")
                End Select

                SetEventVar("spawn_item_quantity", cnt)
                Dim q_code As String = ""
                ' When the group marks cpm_installed as "true" and a quality is set, " 0" is
                ' appended to the spawn command template.
                If modGroups.GetGroupAttr(P.Info.GroupName, "cpm_installed") = "true" Then
                    If GetEventVar("spawn_item_quality") <> "" Then
                        q_code = " 0"
                    Else
                        q_code = ""
                    End If
                End If


                Dim itemtxtRow As String = modGroups.GetGroupAttr(P.Info.GroupName, "spawn_item_row_txt")
                If itemtxtRow <> "" Then
                    Send(ParseAllTokens(itemtxtRow, P, Nothing), False, Nothing)
                End If

                Dim SpawnCMD As String = modGroups.GetGroupAttr(P.Info.GroupName, "spawn_item_cmd")

                ' The command template plus q_code is parsed for this player, and the result is
                ' trimmed before it is sent.
                Send(ParseAllTokens(SpawnCMD & q_code, P, Nothing).Trim, False, Nothing)

                Dim itemtxtFooter As String = modGroups.GetGroupAttr(P.Info.GroupName, "spawn_item_footer_txt")
                If itemtxtFooter <> "" Then
                    Send(ParseAllTokens(itemtxtFooter, P, Nothing), False, Nothing)
                End If

            End If
        Next

    End Sub

    Private Sub btnResetItemList_Click(sender As Object, e As EventArgs) Handles btnResetItemList.Click
        ResetItemList()
    End Sub

    Private Sub btnEditSpawnItems_Click(sender As Object, e As EventArgs) Handles btnEditSpawnItems.Click
        ' Returns to the first step: restores the label, clears the flag and hides this button.
        btnSpawnItems.Text = "&Spawn Items"
        isSpawnItems = False
        btnEditSpawnItems.Visible = False

        gridItems.BeginEdit()
        Dim countFilter As FilterDescriptor = New FilterDescriptor()
        countFilter.IsFilterEditor = True
        countFilter.PropertyName = "count"
        ' An empty Contains value on the count column lets rows hidden by the confirm step's
        ' not-zero filter show again for editing.
        countFilter.Operator = FilterOperator.Contains
        countFilter.Value = ""
        gridItems.FilterDescriptors.Add(countFilter)
        gridItems.Columns("count").FilterDescriptor = countFilter
        gridItems.EndEdit()

    End Sub

End Class
End Namespace
