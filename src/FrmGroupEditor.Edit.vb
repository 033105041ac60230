' Group and attribute editing actions for the player-group editor form. Buttons and list events go
' to small routines that set the NewGroup and NewAttr flags, clear or reselect fields, and call
' SaveAttr, DeleteAttr or DeleteGroup. After each attribute write, PlayerGroups is reloaded with
' GetGroups and CurrentGroup is fetched again by the selected list text, so the cached group
' matches the database. SaveAllAttrs passes each fixed-key control through UpdateKnownAttr, which
' deletes, inserts (copying metadata from the DEFAULT group) or updates that key for the current
' group.
Imports Telerik.WinControls

Namespace RAT4
Partial Public Class FrmGroupEditor
    Inherits Telerik.WinControls.UI.RadForm

    ' ── Private fields ───────────────────────────────────────────────────────────

    ' ── Group CRUD ───────────────────────────────────────────────────────────────

    ''' <summary>Clear the form fields, ready to create a new group.</summary>
    Private Sub GroupNew()
        ' NewGroup is set before the fields are cleared, marking the blank form as a new group; in
        ' this file only GroupCancel resets it. The attribute fields are also cleared because they
        ' belong to the previous group.
        NewGroup = True
        txtGroupName.Text = ""
        txtGroupTag.Text = ""
        txtGroupDesc.Text = ""
        lstAttrs.Items.Clear()
        txtAttrName.Text = ""
        txtAttrDesc.Text = ""
        txtAttrKey.Text = ""
        txtAttrValue.Text = ""
        txtAttrCategory.Text = ""
        txtGroupName.Focus()
    End Sub

    ''' <summary>Delete the selected group (not 'DEFAULT') after confirmation.</summary>
    Private Sub GroupDelete()
        ' The match is exact and case-sensitive on the tag. DEFAULT must survive because
        ' UpdateKnownAttr looks up PlayerGroups("DEFAULT") to copy metadata for missing keys.
        If CurrentGroup.GTag = "DEFAULT" Then
            RadMessageBox.Show(Me, "You cannot edit the 'DEFAULT' group, but you can and should edit the default group attributes.", "Delete Group", MessageBoxButtons.OK, RadMessageIcon.Error)
            Exit Sub
        End If
        ' Any answer other than Yes, including closing the box, aborts. The prompt reads
        ' lstGroups.SelectedItem, so a group must be selected.
        If RadMessageBox.Show(Me, "Are you sure you wish to delete the group " & lstGroups.SelectedItem.Text & "?  This will also delete all associated attributes as well and cannot be undone.", "Delete Player Group", vbYesNo, Telerik.WinControls.RadMessageIcon.Question) <> DialogResult.Yes Then Exit Sub
        DeleteGroup(CurrentGroup)
        ' The list is redrawn from the database after the delete so the removed group disappears,
        ' and the main form's group menu with it.
        DisplayGroupList()
        frmMain.SetPlayerGroups()
    End Sub

    ''' <summary>Discard the new-group form and reselect the first item.</summary>
    Private Sub GroupCancel()
        NewGroup = False
        ' Moving to the last index and then to 0 makes the second assignment a real change, so
        ' selection handling runs again even if item 0 was already selected. With one item both
        ' values are 0; with an empty list the first is -1.
        lstGroups.SelectedIndex = lstGroups.Items.Count - 1
        lstGroups.SelectedIndex = 0
    End Sub

    ' ── Attribute CRUD ───────────────────────────────────────────────────────────

    ''' <summary>Clear the attribute form fields, ready to create a new attribute.</summary>
    Private Sub AttrNew()
        ' Only the attribute fields are cleared; the group and its list stay as they are. NewAttr
        ' stays True until a save or cancel.
        NewAttr = True
        txtAttrName.Text = ""
        txtAttrDesc.Text = ""
        txtAttrKey.Text = ""
        txtAttrValue.Text = ""
        txtAttrCategory.Text = ""
        txtAttrName.Focus()
    End Sub

    ''' <summary>Save the currently-populated attribute to the database.</summary>
    Private Sub AttrSave()
        Dim items As _GroupAttrs
        ' Only the key is trimmed, so a typed "bank_enabled " still matches the case-insensitive
        ' lookups in UpdateKnownAttr. The Id comes from CurrentAttr even for a new attribute;
        ' NewAttr tells SaveAttr whether to insert.
        items = New _GroupAttrs With {.AName = txtAttrName.Text, .ADesc = txtAttrDesc.Text, .AKey = txtAttrKey.Text.Trim, .AValue = txtAttrValue.Text, .Id = CurrentAttr.Id, .ACategory = txtAttrCategory.Text}
        SaveAttr(items, NewAttr, CInt(CurrentGroup.GId))
        ' Reloading and then re-fetching by the selected group's text refreshes
        ' CurrentGroup.GAttrs. The lookup requires that text to be a key in PlayerGroups.
        PlayerGroups = GetGroups()
        CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
        DisplayUserAttrList(CurrentGroup.GTag)
        NewAttr = False
        RadMessageBox.Show(Me, "Attribute " & items.AName & " has been saved.", "Save Group Attribute", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

    ''' <summary>Delete the selected attribute after confirmation.</summary>
    Private Sub AttrDelete()
        Dim deleted As Boolean
        If RadMessageBox.Show(Me, "Are you sure you wish to delete the group attribute " & lstAttrs.SelectedItem.Text & "?", "Delete Player Group Attribute", vbYesNo, Telerik.WinControls.RadMessageIcon.Question) <> DialogResult.Yes Then Exit Sub
        deleted = DeleteAttr(CInt(CurrentAttr.Id))
        ' The same reload and re-fetch as in AttrSave, so the list shows the attributes left after
        ' the delete.
        PlayerGroups = GetGroups()
        CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
        DisplayUserAttrList(CurrentGroup.GTag)
    End Sub

    ''' <summary>Discard the new-attribute form and reselect the first item.</summary>
    Private Sub AttrCancel()
        NewAttr = False
        ' The same last-then-first trick as GroupCancel, applied to the attribute list.
        lstAttrs.SelectedIndex = lstAttrs.Items.Count - 1
        lstAttrs.SelectedIndex = 0
    End Sub

    ' ── Event handlers ───────────────────────────────────────────────────────────

    Private Sub FrmGroupEditor_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Every close saves the group with the True argument before the form is disposed. The
        ' close is never cancelled here.
        GroupSave(True)
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Removing an item from lstAttrs runs the full confirm-and-delete path, which reads
    ''' lstAttrs.SelectedItem for its prompt.
    ''' </summary>
    Private Sub lstAttrs_ItemRemoved(sender As Object, e As Telerik.WinControls.UI.ListViewItemEventArgs) Handles lstAttrs.ItemRemoved
        AttrDelete()
    End Sub

    Private Sub chkBankEnabled_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>Write every known attribute to the database via UpdateKnownAttr.</summary>
    Private Sub SaveAllAttrs()
        'BANK ATTRS:
        UpdateKnownAttr("bank_enabled", chkBankEnabled.Checked.ToString.ToLower)
        ' Checkboxes are stored as lowercase "true"/"false" and spinners through CStr. An empty
        ' text box deletes the group's own copy of that key instead of saving a blank value.
        UpdateKnownAttr("bank_exchange_rate", CStr(spnBankExchangeRate.Value))
        UpdateKnownAttr("bank_disabled_txt", txtBankDisabledMessage.Text)
        UpdateKnownAttr("bank_balance_txt", txtBankBalance.Text)
        UpdateKnownAttr("bank_has_funds_false_txt", txtBankInsufficientFunds.Text)
        UpdateKnownAttr("bank_exchange_cmd", txtBankWithdrawFunds.Text)
        UpdateKnownAttr("bank_withdraw_txt", txtBankWithdrawSuccess.Text)
        UpdateKnownAttr("bank_funds_changed_txt", txtBankBalanceChanged.Text)

        'GrabBag:
        UpdateKnownAttr("grabbag_header_txt", txtGBHeader.Text)
        UpdateKnownAttr("grabbag_row_txt", txtGBItemRow.Text)

        'Teleporter:
        UpdateKnownAttr("tele_enabled", chkTeleEnabled.Checked.ToString.ToLower)
        UpdateKnownAttr("tele_teleport_txt", txtTeleMessage.Text)
        UpdateKnownAttr("tele_teleport", txtTeleCommand.Text)
        UpdateKnownAttr("tele_max_destinations", CStr(spnTeleMaxDestinations.Value))
        UpdateKnownAttr("tele_max_destinations_txt", txtTeleMastDestReached.Text)
        UpdateKnownAttr("tele_saved_txt", txtTeleSaved.Text)
        UpdateKnownAttr("tele_wait_time", CStr(spnTeleWaitTime.Value))
        UpdateKnownAttr("tele_dests_list_header_txt", txtTeleDestHeader.Text)
        UpdateKnownAttr("tele_dests_list_item_txt", txtTeleDestItem.Text)
        UpdateKnownAttr("tele_deleted_txt", txtTeleDestDeleted.Text)
        UpdateKnownAttr("tele_delete_failed_txt", txtTeleDestDeleteFailed.Text)
        UpdateKnownAttr("tele_not_found_txt", txtTeleDestUnknown.Text)
        UpdateKnownAttr("tele_must_wait_txt", txtTeleMustWait.Text)
        UpdateKnownAttr("tele_disabled_txt", txtTeleDisabled.Text)

        'Discord:
        UpdateKnownAttr("discord_public_channel", txtDiscordPublicChannel.Text)
        UpdateKnownAttr("discord_private_channel", txtDiscordPrivateChannel.Text)
        UpdateKnownAttr("discord_link", txtDiscordServerCode.Text)
        UpdateKnownAttr("thumbnail_link", txtDiscordThumbnailURL.Text)
        UpdateKnownAttr("embed_link", txtDiscordEmbedURL.Text)

        'Pings:
        UpdateKnownAttr("ping_enabled", chkPingCheckEnabled.Checked.ToString.ToLower)
        UpdateKnownAttr("ping_max_value", CStr(spnPingCheckMaxPing.Value))
        UpdateKnownAttr("ping_max_failures", CStr(spnPingCheckMaxFailures.Value))

        'Item Spawns:
        UpdateKnownAttr("spawn_item_header_txt", txtItemSpawnHeader.Text)
        UpdateKnownAttr("spawn_item_row_txt", txtItemSpawnItem.Text)
        UpdateKnownAttr("spawn_item_footer_txt", txtItemSpawnFooter.Text)
        UpdateKnownAttr("spawn_item_cmd", txtItemSpawnCommand.Text)

        'Misc
        UpdateKnownAttr("rat_player_positions_csv_enabled", chkPlayerPositionWriteCSV.Checked.ToString.ToLower)
        UpdateKnownAttr("rat_player_positions_json_enabled", chkPlayerPositionWriteJSON.Checked.ToString.ToLower)
        UpdateKnownAttr("player_positions_failed", txtPlayerPositionUpdateFailed.Text)
        UpdateKnownAttr("blood_moon_tonight", txtBloodMoonTonight.Text)

        'Chat Moderation:
        UpdateKnownAttr("rat_chat_mod_enabled", chkChatModEnabled.Checked.ToString.ToLower)
        UpdateKnownAttr("rat_ignore_game_chat_string", txtChatSuppressionText.Text)

        'Server Voting:
        UpdateKnownAttr("server_voting_enabled", chkServerVoteEnabled.Checked.ToString.ToLower)
        UpdateKnownAttr("server_voting_max_items", CStr(spnServerVoteMaxItems.Value))
        ' The combo's index is stored, not its text. With no bag selected the index is -1, which
        ' UpdateKnownAttr treats as a request to delete the key.
        UpdateKnownAttr("server_voting_bag_id", CStr(cmbServerVoteRewardBags.SelectedIndex))
        UpdateKnownAttr("server_voting_disabled_txt", txtServerVoteDisabledMessage.Text)
        UpdateKnownAttr("server_voting_already_claimed_txt", txtServerVoteRewardAlreadyClaimed.Text)
        UpdateKnownAttr("server_voting_claimed_txt", txtServerVoteRewardClaimed.Text)
        UpdateKnownAttr("server_voting_error_txt", txtServerVoteServerError.Text)
    End Sub

    Private Sub UpdateKnownAttr(attrKey As String, ByVal attrValue As String)
        ' With no group selected or no attributes loaded, nothing is written.
        If IsNothing(CurrentGroup) OrElse IsNothing(CurrentGroup.GAttrs) Then Exit Sub

        ' Both "-1" and "" count as empty. A spinner set to -1 also deletes the key, the same as
        ' an empty text box or an unselected combo.
        If attrValue = "-1" OrElse attrValue = "" Then
            'remove the attribute...
            RemoveKnownAttrKey(attrKey, attrValue)
            Exit Sub
        End If

        ' Keys are compared in upper case, so "Tele_Enabled" matches "tele_enabled". Every stored
        ' AKey must be non-null, because ToUpper runs on each one.
        Dim groupAttr As _GroupAttrs = CurrentGroup.GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attrKey.ToUpper)
        ' When the group lacks the key, a new row is made with this group's value but the name,
        ' description and category of the DEFAULT group's attribute. That requires DEFAULT to hold
        ' the same key.
        If IsNothing(groupAttr) OrElse IsNothing(groupAttr.AKey) Then
            'if the attribute key is missing - inherit the default attribute values...
            Dim defaultAttr As _GroupAttrs = PlayerGroups("DEFAULT").GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attrKey.ToUpper)
            ' Id Nothing together with True makes SaveAttr insert, and the scope is always "RAT"
            ' for these known keys.
            SaveAttr(New _GroupAttrs With {.AKey = attrKey, .AValue = attrValue, .AName = defaultAttr.AName, .ADesc = defaultAttr.ADesc, .ACategory = defaultAttr.ACategory, .AScope = "RAT", .Id = Nothing}, True, CInt(CurrentGroup.GId))
            ' The reload puts the new row, with its database Id, into CurrentGroup.GAttrs, so
            ' later keys in the same SaveAllAttrs pass see current data.
            PlayerGroups = GetGroups()
            CurrentGroup = PlayerGroups(lstGroups.SelectedItem.Text)
            Exit Sub
        End If
        ' An existing attribute is changed in place and saved as an update. No reload is needed,
        ' since the cached object already holds the new value.
        groupAttr.AValue = attrValue
        SaveAttr(groupAttr, False, CInt(CurrentGroup.GId))
    End Sub

    Private Sub RemoveKnownAttrKey(attrKey As String, attrValue As String)
        'delete the attribute if "-1" or empty
        Dim c As _GroupAttrs = New _GroupAttrs
        ' This uses the same case-insensitive key match as UpdateKnownAttr.
        c = CurrentGroup.GAttrs.FirstOrDefault(Function(tmpAttr) tmpAttr.AKey.ToUpper = attrKey.ToUpper)
        ' The group may not hold this key at all; then there is nothing to delete.
        If IsNothing(c) OrElse IsNothing(c.Id) Then Exit Sub
        ' CurrentGroup is not reloaded here, so its cached GAttrs keep the deleted entry until the
        ' next GetGroups call.
        DeleteAttr(CInt(c.Id))
    End Sub

    Private Sub btnGroupNew_Click(sender As Object, e As EventArgs) Handles btnGroupNew.Click
        GroupNew()
    End Sub

    Private Sub btnGroupDelete_Click(sender As Object, e As EventArgs) Handles btnGroupDelete.Click
        GroupDelete()
    End Sub

    Private Sub btnGroupReset_Click(sender As Object, e As EventArgs) Handles btnGroupReset.Click
        GroupCancel()
    End Sub

    Private Sub btnAttrNew_Click(sender As Object, e As EventArgs) Handles btnAttrNew.Click
        AttrNew()
    End Sub

    Private Sub btnAttrDelete_Click(sender As Object, e As EventArgs) Handles btnAttrDelete.Click
        AttrDelete()
    End Sub

    Private Sub btnAttrReset_Click(sender As Object, e As EventArgs) Handles btnAttrReset.Click
        AttrCancel()
    End Sub

    Private Sub btnGroupSave_Click(sender As Object, e As EventArgs) Handles btnGroupSave.Click
        ' The button passes False, while closing the form passes True.
        GroupSave(False)
    End Sub

    Private Sub ctxAttributes_DropDownOpening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ctxAttributes.DropDownOpening
        ' Cancelling on every opening means the attributes drop-down never appears. The casts
        ' throw InvalidCastException unless the sender is a RadLabelElement whose parent is a
        ' RadLabelRootElement.
        e.Cancel = True
        Dim lab As Telerik.WinControls.UI.RadLabelElement = CType(sender, Telerik.WinControls.UI.RadLabelElement)
        Dim menu As Telerik.WinControls.UI.RadLabelRootElement = CType(lab.Parent, Telerik.WinControls.UI.RadLabelRootElement)
    End Sub

    Private Sub btnSaveCustomAttr_Click(sender As Object, e As EventArgs) Handles btnSaveCustomAttr.Click
        ' This saves whatever the attribute fields hold, as a new attribute or an update depending
        ' on NewAttr.
        AttrSave()
    End Sub

End Class
End Namespace
