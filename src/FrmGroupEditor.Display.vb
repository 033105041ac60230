' Loads player groups and grab bags into the group editor form, shows the selected group's
' attributes in the tabbed controls, and writes each edit back when a control loses focus. Groups
' are held in the PlayerGroups dictionary, keyed by group tag. CurrentGroup and CurrentAttr hold
' the selection that GetAttr, SetTT and the display methods read. Changing the group in lstGroups
' redraws the group fields, the user-scope attribute list and every tab, while
' IsDisplayingGroupList stops that redraw from running while the list is rebuilt. GetBags must run
' before DisplayRATAttrs because the vote-reward combo is matched against BagList.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Namespace RAT4
Partial Public Class FrmGroupEditor
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The order matters: bags are loaded before any group is displayed so the vote-reward combo
    ''' can be matched, and the group list is built before DEFAULT is searched for.
    ''' </summary>
    Private Sub FrmGroupEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetBags()
        DisplayGroupList()

        ' Selects the DEFAULT group, matched case-insensitively, if it is present; setting
        ' SelectedItem fires lstGroups_SelectedItemChanged, which redraws the form for that group.
        For Each Item As ListViewDataItem In lstGroups.Items
            If Item.Text.ToUpper = "DEFAULT" Then
                lstGroups.SelectedItem = Item
                Exit For
            End If
        Next


        ' If the list is empty, SelectedItem is Nothing and reading its Text throws, so Load needs
        ' at least one group.
        CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)

        DisplayRATAttrs()

        '// Set up the common lost focus handler 

        For Each pg As RadPageViewPage In pvAttribs.Pages
            ' The pvCustom page is skipped. On the other pages every control except labels gets
            ' the shared LostFocus handler, so leaving an edited field writes that attribute under
            ' the key held in its Tag.
            If pg.Name = "pvCustom" Then Continue For

            For Each ct As Control In pg.Controls
                If ct.GetType.ToString = "Telerik.WinControls.UI.RadLabel" Then Continue For
                AddHandler ct.LostFocus, AddressOf AttributeLostFocus

            Next
        Next


    End Sub

    ''' <summary>
    ''' Replaces BagList with a fresh load and rebuilds the vote-reward combo; each combo item shows
    ''' the bag name and keeps the bag itself in Tag.
    ''' </summary>
    Private Sub GetBags()

        BagList.Clear()
        cmbServerVoteRewardBags.Items.Clear()
        BagList = modGrabBags.GetBags()

        For Each bag As _GrabBag In BagList

            Dim rbag As New RadListDataItem
            rbag.Text = bag.Name
            rbag.Tag = bag
            cmbServerVoteRewardBags.Items.Add(rbag)

        Next

    End Sub

    ''' <summary>
    ''' Reads the edited control's value as a string by its Telerik type: text boxes give Text, spin
    ''' editors give Value, check boxes give 'true' or 'false' in lower case, and anything else
    ''' gives Text. The control's Tag is the attribute key.
    ''' </summary>
    Private Sub AttributeLostFocus(sender As Object, e As EventArgs)
        Dim Value As String
        If sender.GetType.ToString = "Telerik.WinControls.UI.RadTextBox" Then
            Value = sender.Text

        ElseIf sender.GetType.ToString = "Telerik.WinControls.UI.RadSpinEditor" Then
            Value = sender.Value

        ElseIf sender.GetType.ToString = "Telerik.WinControls.UI.RadCheckBox" Then
            Value = sender.Checked.ToString.ToLower

        Else
            Value = sender.Text
        End If

        Dim GroupTag As Integer = 1

        ' CurrentAttr is looked up in the current group before the write, so it follows the last
        ' edited field.
        CurrentAttr = GetAttr(sender.tag, CurrentGroup.GTag)

        ' The combo shows bag names but the attribute stores the bag id, so the typed or selected
        ' name is matched case-insensitively against BagList and replaced by that bag's id. If no
        ' name matches, the combo text itself is stored.
        If sender.tag = "server_voting_bag_id" Then
            '// User has pushed the text to the box. We need to set the value to bagid
            For Each bag As _GrabBag In BagList
                If bag.Name.ToLower = cmbServerVoteRewardBags.Text.ToLower Then
                    Value = bag.id
                    Exit For
                End If
            Next

        End If

        ' UpdateKnownAttr receives the key and the string value; every control type ends here.
        UpdateKnownAttr(sender.tag, Value)


    End Sub
    ''' <summary>
    ''' IsDisplayingGroupList is raised while the items are cleared and refilled so
    ''' lstGroups_SelectedItemChanged ignores those changes. It is lowered before index 0 is
    ''' selected, so that selection does fire the handler and redraw the form.
    ''' </summary>
    Private Sub DisplayGroupList()
        IsDisplayingGroupList = True
        lstGroups.Items.Clear()
        GetPlayerGroups()

        ' The items are the dictionary keys, which are the group tags, in the dictionary's
        ' enumeration order; other methods index PlayerGroups with an item's Text.
        For Each pg As KeyValuePair(Of String, _Groups) In PlayerGroups
            lstGroups.Items.Add(pg.Key)
        Next

        IsDisplayingGroupList = False
        If lstGroups.Items.Count > 0 Then lstGroups.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Replaces PlayerGroups with a new load; objects already taken from the old dictionary, such
    ''' as CurrentGroup, are not swapped for the new ones.
    ''' </summary>
    Private Sub GetPlayerGroups()

        PlayerGroups = modGroups.GetGroups()

    End Sub

    ''' <summary>
    ''' Returns the first attribute with the given key in the named group, or the default of
    ''' _GroupAttrs when the key is absent. An empty groupTag means the current group, and a tag
    ''' that is not a key of PlayerGroups throws.
    ''' </summary>
    Private Function GetAttr(key As String, Optional groupTag As String = "") As _GroupAttrs

        Dim Attr As _GroupAttrs
        If groupTag = "" Then groupTag = CurrentGroup.GTag
        Attr = (From x As _GroupAttrs In PlayerGroups(groupTag).GAttrs
                Where x.AKey = key).
                FirstOrDefault

        Return Attr

    End Function

    ''' <summary>
    ''' Builds the tooltip as '(key) description', so for key tele_enabled the text begins
    ''' '(tele_enabled) '. The description comes from CurrentGroup, or from the DEFAULT group when
    ''' it is empty, so groups that leave descriptions blank still show text.
    ''' </summary>
    Private Function SetTT(ctrl As Control, key As String, Optional groupTag As String = "")

        '// Lookup the tooltip myself so I can put the attribute name in it
        Dim Attr As _GroupAttrs
        If groupTag = "" Then groupTag = CurrentGroup.GTag
        Attr = (From x As _GroupAttrs In CurrentGroup.GAttrs
                Where x.AKey = key).
                FirstOrDefault
        Dim description As String
        If Not Attr.ADesc = "" Then description = Attr.ADesc Else description = GetAttr(key, "DEFAULT").ADesc


        ttGroups.SetToolTip(ctrl, $"({key}) {description}")

    End Function
    ''' <summary>
    ''' Pushes each known attribute of the current group into its control. Booleans go through
    ''' Convert.ToBoolean and numbers through CInt, so a stored value that is neither 'true'/'false'
    ''' nor numeric throws here.
    ''' </summary>
    Private Sub DisplayRATAttrs()

        chkBankEnabled.Checked = Convert.ToBoolean(GetAttr("bank_enabled").AValue)
        spnBankExchangeRate.Value = CInt(GetAttr("bank_exchange_rate").AValue)
        txtBankDisabledMessage.Text = GetAttr("bank_disabled_txt").AValue
        txtBankBalance.Text = GetAttr("bank_balance_txt").AValue

        txtBankInsufficientFunds.Text = GetAttr("bank_has_funds_false_txt").AValue
        txtBankWithdrawFunds.Text = GetAttr("bank_exchange_cmd").AValue
        txtBankWithdrawSuccess.Text = GetAttr("bank_withdraw_txt").AValue
        txtBankBalanceChanged.Text = GetAttr("bank_funds_changed_txt").AValue


        txtGBHeader.Text = GetAttr("grabbag_header_txt").AValue
        txtGBItemRow.Text = GetAttr("grabbag_row_txt").AValue
        txtGBFooter.Text = GetAttr("grabbag_footer_txt").AValue
        txtGBItemCommand.Text = GetAttr("grabbag_item_cmd").AValue

        chkTeleEnabled.Checked = Convert.ToBoolean(GetAttr("tele_enabled").AValue)
        txtTeleMessage.Text = GetAttr("tele_teleport_txt").AValue
        txtTeleCommand.Text = GetAttr("tele_teleport").AValue
        spnTeleMaxDestinations.Value = CInt(GetAttr("tele_max_destinations").AValue)
        txtTeleMastDestReached.Text = GetAttr("tele_max_destinations_txt").AValue
        txtTeleSaved.Text = GetAttr("tele_saved_txt").AValue
        spnTeleWaitTime.Value = CInt(GetAttr("tele_wait_time").AValue)
        txtTeleDestHeader.Text = GetAttr("tele_dests_list_header_txt").AValue
        txtTeleDestItem.Text = GetAttr("tele_dests_list_item_txt").AValue
        txtTeleDestDeleted.Text = GetAttr("tele_deleted_txt").AValue
        txtTeleDestDeleteFailed.Text = GetAttr("tele_delete_failed_txt").AValue
        txtTeleDestUnknown.Text = GetAttr("tele_not_found_txt").AValue
        txtTeleMustWait.Text = GetAttr("tele_must_wait_txt").AValue
        txtTeleDisabled.Text = GetAttr("tele_disabled_txt").AValue
        txtDiscordPublicChannel.Text = GetAttr("discord_public_channel").AValue
        txtDiscordPrivateChannel.Text = GetAttr("discord_private_channel").AValue
        txtDiscordServerCode.Text = GetAttr("discord_link").AValue
        txtDiscordThumbnailURL.Text = GetAttr("thumbnail_link").AValue
        txtDiscordEmbedURL.Text = GetAttr("embed_link").AValue
        chkPingCheckEnabled.Checked = Convert.ToBoolean(GetAttr("ping_enabled").AValue)
        spnPingCheckMaxPing.Value = CInt(GetAttr("ping_max_value").AValue)
        spnPingCheckMaxFailures.Value = CInt(GetAttr("ping_max_failures").AValue)
        txtItemSpawnHeader.Text = GetAttr("spawn_item_header_txt").AValue
        txtItemSpawnItem.Text = GetAttr("spawn_item_row_txt").AValue
        txtItemSpawnFooter.Text = GetAttr("spawn_item_footer_txt").AValue
        txtItemSpawnCommand.Text = GetAttr("spawn_item_cmd").AValue

        chkServerVoteEnabled.Checked = Convert.ToBoolean(GetAttr("server_voting_enabled").AValue)
        ' A stored value of zero or less shows as 2: for example '0' gives 2 and '5' gives 5.
        spnServerVoteMaxItems.Value = If(CDbl(GetAttr("server_voting_max_items").AValue) <= 0, 2, GetAttr("server_voting_max_items").AValue)

        ' Ids below 1 are raised to 1 before the lookup, so a stored 0 looks for bag 1.
        Dim BagID As Integer = CInt(GetAttr("server_voting_bag_id").AValue) ' GrabBagID
        If BagID < 1 Then BagID = 1
        Dim BagInDB = (From bg As _GrabBag In BagList
                       Where bg.id = BagID).
                                     FirstOrDefault

        ' A found bag is selected in the combo by name, case-insensitively. If no combo item
        ' carries its name, or no bag has the id, the first item is selected instead.
        If Not BagInDB.id = Nothing Then
            For Each CurrBag As RadListDataItem In cmbServerVoteRewardBags.Items
                If BagInDB.Name.ToLower = CurrBag.Text.ToLower Then
                    cmbServerVoteRewardBags.SelectedItem = CurrBag
                    Exit For
                End If
            Next

            If cmbServerVoteRewardBags.SelectedIndex < 0 Then cmbServerVoteRewardBags.SelectedIndex = 0
        Else
            '// BagID couldn't be found. Select the first.
            If cmbServerVoteRewardBags.Items.Count > 0 Then cmbServerVoteRewardBags.SelectedIndex = 0

        End If

        txtServerVoteDisabledMessage.Text = GetAttr("server_voting_disabled_txt").AValue
        txtServerVoteRewardAlreadyClaimed.Text = GetAttr("server_voting_already_claimed_txt").AValue
        txtServerVoteRewardClaimed.Text = GetAttr("server_voting_claimed_txt").AValue
        txtServerVoteServerError.Text = GetAttr("server_voting_error_txt").AValue
        txtServerVotePlayerHasNotVoted.Text = GetAttr("server_voting_notvoted_txt").AValue
        txtServerVoteURL.Text = GetAttr("server_voting_url").AValue


        chkPlayerPositionWriteJSON.Checked = Convert.ToBoolean(GetAttr("rat_player_positions_json_enabled").AValue)
        chkPlayerPositionWriteCSV.Checked = Convert.ToBoolean(GetAttr("rat_player_positions_csv_enabled").AValue)
        chkChatModEnabled.Checked = Convert.ToBoolean(GetAttr("rat_player_positions_json_enabled").AValue)
        txtPlayerPositionUpdateFailed.Text = GetAttr("player_positions_failed").AValue

        txtBloodMoonTonight.Text = GetAttr("blood_moon_tonight").AValue

        chkChatModEnabled.Checked = Convert.ToBoolean(GetAttr("rat_chat_mod_enabled").AValue)
        txtChatSuppressionText.Text = GetAttr("rat_ignore_game_chat_string").AValue
        '// Common setup for tooltips on all fields
        For Each pg As RadPageViewPage In pvAttribs.Pages

            ' Tooltips go only on labels and check boxes that carry a Tag, on every page except
            ' pvCustom; that Tag is the attribute key passed to SetTT.
            If pg.Name = "pvCustom" Then Continue For

            For Each ct As Control In pg.Controls
                If ct.GetType.ToString = "Telerik.WinControls.UI.RadLabel" Or
                    ct.GetType.ToString = "Telerik.WinControls.UI.RadCheckBox" Or
                    ct.GetType.ToString = "System.Windows.Forms.CheckBox" Then
                    '// Set the tooltip
                    If Not IsNothing(ct.Tag) Then SetTT(ct, ct.Tag)
                End If

            Next
        Next

    End Sub


    ''' <summary>
    ''' Looks up the attribute by the menu item's Tag and asks for confirmation; any answer but Yes
    ''' returns at once.
    ''' </summary>
    Private Sub ctxDeleteAttribute_Click(sender As Object, e As EventArgs) Handles ctxDeleteAttribute.Click

        '// Determine which menu item was clicked
        Dim Attr As _GroupAttrs
        Attr = (From x As _GroupAttrs In CurrentGroup.GAttrs
                Where x.AKey = sender.tag).
                FirstOrDefault

        If RadMessageBox.Show(Me, "Are you sure you wish to delete the group attribute " & CurrentAttr.AName & "?", "Delete Player Group Attribute", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If


    End Sub

    ''' <summary>
    ''' Lists only attributes whose scope is USER. Each item's Tag keeps the key, which
    ''' lstAttrs_SelectedItemChanged uses to find the attribute again.
    ''' </summary>
    Private Sub DisplayUserAttrList(groupTag As String)
        lstAttrs.Items.Clear()
        For Each Attr As _GroupAttrs In (From x As _GroupAttrs In PlayerGroups(groupTag).GAttrs
                                         Where x.AScope = "USER")
            Dim item As New ListViewDataItem
            item.Text = Attr.AName
            item.Tag = Attr.AKey
            lstAttrs.Items.Add(item)

        Next

        ' Selecting the first item fires lstAttrs_SelectedItemChanged, which sets CurrentAttr.
        If lstAttrs.Items.Count > 0 Then lstAttrs.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Ignored while DisplayGroupList rebuilds the list. CurrentGroup is taken from PlayerGroups
    ''' before GetPlayerGroups reloads it, and then the parts are redrawn in order.
    ''' DisplayUserAttrList must precede DisplayAttrInfo because its selection sets CurrentAttr.
    ''' </summary>
    Private Sub lstGroups_SelectedItemChanged(sender As Object, e As EventArgs) Handles lstGroups.SelectedItemChanged
        If IsDisplayingGroupList Then Return
        NewGroup = False

        If IsNothing(lstGroups.SelectedItem) Then Return
        CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
        GetPlayerGroups()
        DisplayGroupInfo()
        DisplayUserAttrList(CurrentGroup.GTag)
        DisplayAttrInfo()
        DisplayRATAttrs()

    End Sub
    Private Sub DisplayGroupInfo()

        txtGroupName.Text = CurrentGroup.GName
        txtGroupTag.Text = CurrentGroup.GTag
        txtGroupDesc.Text = CurrentGroup.GDesc


    End Sub
    ''' <summary>
    ''' Shows nothing unless an attribute row is selected and CurrentAttr has a key, so an empty
    ''' list leaves the previous values in the boxes.
    ''' </summary>
    Private Sub DisplayAttrInfo()
        If lstAttrs.SelectedIndex < 0 Then Return
        If IsNothing(CurrentAttr) Then Return
        If IsNothing(CurrentAttr.AKey) Then Return

        txtAttrName.Text = CurrentAttr.AName
        txtAttrDesc.Text = CurrentAttr.ADesc
        txtAttrKey.Text = CurrentAttr.AKey
        txtAttrValue.Text = CurrentAttr.AValue
        txtAttrCategory.Text = CurrentAttr.ACategory


    End Sub
    ''' <summary>
    ''' Selecting a row means an existing attribute is shown, so NewAttr is cleared; the row's Tag
    ''' holds the AKey to look up in the current group.
    ''' </summary>
    Private Sub lstAttrs_SelectedItemChanged(sender As Object, e As EventArgs) Handles lstAttrs.SelectedItemChanged

        NewAttr = False
        If lstAttrs.SelectedIndex < 0 Then Return
        CurrentAttr = (From x As _GroupAttrs In CurrentGroup.GAttrs
                       Where x.AKey = lstAttrs.Items(lstAttrs.SelectedIndex).Tag).
                       FirstOrDefault
        DisplayAttrInfo()


    End Sub

    ''' <summary>
    ''' Silent, true by default, suppresses both message boxes. An existing DEFAULT group is never
    ''' saved, but a new group skips the check because NewGroup is set.
    ''' </summary>
    Private Sub GroupSave(Optional ByVal Silent As Boolean = True)
        If Not NewGroup And CurrentGroup.GTag = "DEFAULT" Then
            If Not Silent Then RadMessageBox.Show(Me, "You cannot edit the 'DEFAULT' group, but you can and should edit the default group attributes.", "Save Group", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Return
        End If
        Dim groupName As String = txtGroupName.Text
        CurrentGroup.GName = txtGroupName.Text
        CurrentGroup.GTag = txtGroupTag.Text
        CurrentGroup.GDesc = txtGroupDesc.Text
        ' SaveGroup is told whether the group is new, and its result replaces CurrentGroup, so the
        ' GId used below comes from that result.
        CurrentGroup = SaveGroup(CurrentGroup, NewGroup)

        ' Every saved group also gets a RAT-scope attribute, rat_sample_attr, whose value is the
        ' group id.
        Dim dummyAttr As New _GroupAttrs With {.AName = "Example", .ADesc = "RAT Generated, don't modify or delete.", .AKey = "rat_sample_attr", .AValue = CurrentGroup.GId, .ACategory = "RAT Default", .AScope = "RAT"}
        SaveAttr(dummyAttr, False, CurrentGroup.GId)
        ' After the reload, DisplayGroupList selects the first list item and CurrentGroup is taken
        ' from that selection. If the reload throws, the list is still rebuilt, since
        ' DisplayGroupList loads the groups itself.
        Try
            PlayerGroups = GetGroups()
            DisplayGroupList()
            CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
        Catch ex As Exception
            DisplayGroupList()
            CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
        End Try

        ' The main form's group data is refreshed, and NewGroup is cleared so the next save treats
        ' the group as existing.
        frmMain.SetPlayerGroups()
        NewGroup = False
        If Not Silent Then RadMessageBox.Show(Me, "Group " & groupName & " has been saved.", "Save Player Group", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)

    End Sub


End Class
End Namespace
