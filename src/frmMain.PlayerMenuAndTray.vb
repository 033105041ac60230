' Handles the main window's player context menu, tray icon, command bar and main menu, mostly by
' forwarding to the shared Players, Server and ratDB modules or by opening other forms. Player
' actions act on the row returned by GetSelectedPlayer. The teleport deletions then reload the
' list with Players.GetPlayers and redraw it with DisplayPlayersList. The tray works as a small
' state cycle: minimising with MinimizeToTray set hides the window and shows the icon, and
' double-clicking the icon or using its Show menu restores the window. TrayPopupVisible, set by
' the balloon shown and closed events, stops mouse moves from reopening a balloon that is already
' up. Database and token actions first check the telnet or Discord connection state.
Imports Newtonsoft.Json.Linq
Imports Telerik.WinControls


Namespace RAT4
Partial Public Class frmMain
    Inherits Telerik.WinControls.UI.RadForm

    'Required by the Windows Form Designer


    ' / Player Context Menu Events
    Private Sub ctxPlayerListVIewInventory_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListVIewInventory.Click
        FrmPlayerInventory.Show()
    End Sub

    Private Sub ctxPlayerListSpawnItems_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListSpawnItems.Click
        FrmItemSpawner.Show()
    End Sub


    Private Sub ctxPlayerListKickPlayer_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListKickPlayer.Click
        KickSelectedPlayer()
    End Sub

    Private Sub ctxPlayerListKillPlayer_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListKillPlayer.Click
        KillSelectedPlayer()
    End Sub

    Private Sub ctxPlayerListViewSteamProfile_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListViewSteamProfile.Click
        ViewSteamProfile()
    End Sub


    Private Sub ctxPlayerListBan_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListBan.Click
        ' ShowDialog is modal, so the rest of the window waits until the ban form closes.
        FrmAddBan.ShowDialog()
    End Sub

    Private Sub ctxPlayerListUnBan_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListUnBan.Click
        ' Uses whatever player GetSelectedPlayer returns for the current grid selection, and the
        ' prompt below shows that player's name.
        Dim p As Players._player = GetSelectedPlayer()

        If RadMessageBox.Show(Me, String.Format("Remove ban for player {0}?", p.Info.Name), "Remove Player Ban", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' A removal is sent for the CrossID every time, and for the Steam and XBL IDs only when
        ' each is set and not "0". One player can therefore produce up to three separate ban
        ' remove commands.
        Server.Send(String.Format("ban remove {0}", p.Info.CrossID), False, Nothing)
        If Not IsNothing(p.Info.SteamID) And p.Info.SteamID <> "0" Then
            Server.Send(String.Format("ban remove {0}", p.Info.SteamID), False, Nothing)
        End If
        If Not IsNothing(p.Info.XBLId) And p.Info.XBLId <> "0" Then
            Server.Send(String.Format("ban remove {0}", p.Info.XBLId), False, Nothing)
        End If
    End Sub

    Private Sub ctxPlayerListSetGroup_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListSetGroup.Click
        SetPlayerGroups()
    End Sub

    Private Sub ctxPlayerListDeletePlayerData_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListDeletePlayerData.Click
        Dim p As Players._player = GetSelectedPlayer()

        ' Unlike the teleport deletion below, this does not reload or redraw the player list
        ' afterwards.
        Players.DeleteRATPlayerData(p)
    End Sub

    Private Sub ctxPlayerListDeletePlayerTeleports_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListDeletePlayerTeleports.Click
        Dim p As Players._player = GetSelectedPlayer()
        ' The list is reloaded and then redrawn in that order, so the grid stops showing the
        ' teleports that were just deleted.
        Players.DeleteRATPlayerTeleports(p)
        Players.GetPlayers()
        DisplayPlayersList()
    End Sub

    '   / NotifyI Icon Menu Events
    Private Sub mnuNiShowRAT_click(sender As Object, e As EventArgs) Handles mnuNiShowRAT.Click
        ' Show raises Resize while the window is still minimised, and frmMain_Resize would send it
        ' back to the tray: it is left out until the window is restored.
        RemoveHandler Resize, AddressOf frmMain_Resize
        Show()
        WindowState = FormWindowState.Normal
        AddHandler Resize, AddressOf frmMain_Resize
        ' TopMost is set to True here and is not reset in this handler, so the window stays above
        ' other windows after being restored from the tray.
        BringToFront()
        TopMost = True
        Activate()
    End Sub
    Private Sub mnuNiCloseRAT_click(sender As Object, e As EventArgs) Handles mnuNiCloseRAT.Click
        ' The flag is set before Close is called, so it is already true when the form's closing
        ' events run.
        IsCloseApp = True

        Me.Close()
    End Sub

    Private Sub cbarWebMapDisplay_Click(sender As Object, e As EventArgs) Handles cbarWebMapDisplay.Click
        Process.Start("http://" & Server.Config.RemoteHost & ":" & Server.Config.WDPort)
    End Sub

    ''' <summary>
    ''' Runs each time the context menu opens, so the teleport submenu lists the players online at
    ''' that moment. With no current row it exits before clearing, and the items from the last build
    ''' stay in place.
    ''' </summary>
    Private Sub BuildTeleportToPlayerList() Handles cntxMenuPlayerList.DropDownOpening
        If IsNothing(gridPlayers.CurrentRow) Then Exit Sub

        ctxPlayerListTeleportToPlayer.Items.Clear()

        ' Lists only players whose status is exactly "Online", ordered by name.
        For Each p As Players._player In Players.PlayerList.Values.Where(Function(pl) pl.Info.Status = "Online").OrderBy(Function(pl) pl.Info.Name)
            ' The selected player is skipped by comparing names with the grid's playerName cell,
            ' so any other player with the same name is skipped too.
            If p.Info.Name = gridPlayers.CurrentRow.Cells("playerName").Value Then Continue For

            Dim item_teleportTo_player As New Telerik.WinControls.UI.RadMenuItem
            With item_teleportTo_player
                .Name = String.Format("player_{0}", p.Info.CrossID)
                .Text = p.Info.Name
                ' The CrossID in Tag is the only thing on the item, apart from its display text,
                ' that identifies the target player.
                .Tag = p.Info.CrossID
            End With


            ctxPlayerListTeleportToPlayer.Items.Add(item_teleportTo_player)
            ' Every generated item shares one click handler. All items are discarded by the Clear
            ' call on the next menu opening.
            AddHandler item_teleportTo_player.Click, AddressOf ctxPlayerListTeleportToPlayer_Clicked
        Next
    End Sub
    Private Sub cbarShutdownWindow_Click(sender As Object, e As EventArgs) Handles cbarShutdownWindow.Click
        ' The button is disabled while the modal dialog is open and enabled again once ShowDialog
        ' returns.
        cbarShutdownWindow.Enabled = False
        FrmServerShutdownRestart.ShowDialog()
        cbarShutdownWindow.Enabled = True
    End Sub

    ''' <summary>
    ''' Only a minimise with MinimizeToTray enabled changes anything. Other resizes and window
    ''' states pass through untouched.
    ''' </summary>
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            If My.Settings.MinimizeToTray Then
                Me.Hide()
                ' NotifyIcon.ShowBalloonTip throws when BalloonTipText is null or empty, so a
                ' single space is put in to keep the later mouse-move balloon from failing.
                If IsNothing(trayIcon.BalloonTipText) OrElse trayIcon.BalloonTipText = "" Then
                    trayIcon.BalloonTipText = " "
                End If
                trayIcon.Visible = True
                ' Cleared so the first mouse move over the new tray icon can show a balloon.
                TrayPopupVisible = False
            End If
        End If
    End Sub

    Private Sub trayIcon_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles trayIcon.MouseDoubleClick
        ' As in mnuNiShowRAT_click, frmMain_Resize is left out while the window is restored.
        RemoveHandler Resize, AddressOf frmMain_Resize
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        AddHandler Resize, AddressOf frmMain_Resize
        ' The icon is hidden again because the window is visible, and the balloon flag is reset
        ' for the next time the window goes to the tray.
        trayIcon.Visible = False
        TrayPopupVisible = False
    End Sub

    Private Sub trayIcon_MouseMove(sender As Object, e As MouseEventArgs) Handles trayIcon.MouseMove
        If My.Settings.TrayBalloon Then
            ' Shows the balloon for 2500 ms. The flag makes repeated mouse moves over the icon do
            ' nothing while a balloon is already up.
            If TrayPopupVisible = False Then trayIcon.ShowBalloonTip(2500)
        End If
    End Sub

    Private Sub trayIcon_BalloonTipShown(sender As Object, e As EventArgs) Handles trayIcon.BalloonTipShown
        ' Set by the balloon events instead of in the mouse-move handler, so the flag follows what
        ' is actually on screen.
        TrayPopupVisible = True
    End Sub
    Private Sub trayIcon_BalloonTipClosed(sender As Object, e As EventArgs) Handles trayIcon.BalloonTipClosed
        TrayPopupVisible = False
    End Sub

    Private Sub cbarStartServer_Click(sender As Object, e As EventArgs) Handles cbarStartServer.Click
        ' The manual-stop flag is cleared and the RESTARTSERVER timer is disabled before starting,
        ' so a pending auto restart does not also fire.
        Server.ServerManuallyStopped = False

        ' Stop the auto restart timer if it was running
        timers.RATInternalTimers("RESTARTSERVER").Enabled = False
        ' The value returned by StartServer is passed straight to the status display.
        UpdateServerStatusDisplay(Server.StartServer)
    End Sub

    Private Sub cbarDiscordConnection_Click(sender As Object, e As EventArgs) Handles cbarDiscordConnection.Click
        ' Does nothing when Discord is disabled in the server config, whatever the connection
        ' state.
        If Not Server.Config.Discord.Enabled Then Exit Sub

        DiscordToggleConnection()
    End Sub

    Private Sub cbarGrabBags_Click(sender As Object, e As EventArgs) Handles cbarGrabBags.Click
        FrmGrabBags.ShowDialog()
    End Sub

    Private Sub menuMainThemeRat4Light_Click(sender As Object, e As EventArgs) Handles menuMainThemeRat4Light.Click
        ' The strings are passed as they are to SetTheme and differ in case, for example
        ' rat4_light against RAT4_dark.
        SetTheme("rat4_light")
    End Sub

    Private Sub menuMainThemeRat4Dark_Click(sender As Object, e As EventArgs) Handles menuMainThemeRat4Dark.Click
        SetTheme("RAT4_dark")
    End Sub


    Private Sub cbarServerVoting_Click(sender As Object, e As EventArgs) Handles cbarServerVoting.Click
        FrmServerVoting.Show()
    End Sub

    Private Sub menuMainThemeRat4Dark2_Click(sender As Object, e As EventArgs) Handles menuMainThemeRat4Dark2.Click
        SetTheme("VisualStudio2022Dark")
    End Sub

    Private Sub menuMainThemeRatClassic_Click(sender As Object, e As EventArgs) Handles menuMainThemeRatClassic.Click
        SetTheme("RATClassic")
    End Sub

    Private Sub btnConsoleClear_Click(sender As Object, e As EventArgs) Handles btnConsoleClear.Click
        ' Only the text shown in the box is cleared, so later output is appended to an empty box.
        txtRawTelnet.Text = ""
    End Sub

    Private Sub btnRatlogClear_Click(sender As Object, e As EventArgs) Handles btnRatlogClear.Click
        txtRATLog.Text = ""
    End Sub

    Private Sub btnGameChatClear_Click(sender As Object, e As EventArgs) Handles btnGameChatClear.Click
        txtGameChat.Text = ""
    End Sub

    Private Sub tbShowEventVars_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles tbShowEventVars.ToggleStateChanged
        ' The parser flag follows the toggle button each time its state changes.
        GS_Parser.ShowEventVarsInConsole = tbShowEventVars.IsChecked
    End Sub

    Private Sub mnuToolsResetPlayerFlags_Click(sender As Object, e As EventArgs) Handles mnuToolsResetPlayerFlags.Click
        ' Deletes every row of the countries table with no confirmation step.
        Dim res As Integer = ratDB.SqlCommand("DELETE FROM countries", Nothing)
        RadMessageBox.Show(Me, "Player country flags reset, flags will be recreated as the player list updates and players join the server.", "Player Flags Reset", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
    End Sub

    Private Sub mnuMainDonate_Click(sender As Object, e As EventArgs) Handles mnuMainDonate.Click
        Process.Start("https://donate.example")
    End Sub

    Private Sub lblSBWebAPI_Click(sender As Object, e As EventArgs) Handles lblSBWebAPI.Click
        ' The confirmation comes before the connection check, so answering No exits without
        ' checking telnet.
        If RadMessageBox.Show(Me, "Would you like to reset the Web API token?", "Reset WebAPI Token", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Info) <> DialogResult.Yes Then Exit Sub

        If Not telCon.IsConnected Then
            RadMessageBox.Show(Me, "You must be connected to the server via telnet to reset the webtoken, please connect and try again.", "Reset WebAPI Token", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Exit Sub
        End If
        WD.CreateToken()
    End Sub


    Friend Sub SetStatusBarImage(statusLabel As Telerik.WinControls.UI.RadLabelElement, Status As Boolean)
        ' A null label is ignored. Otherwise the image is looked up by key in ilStatusBar, green
        ' for True and red for False.
        If statusLabel Is Nothing Then Exit Sub

        If Status Then
            statusLabel.Image = ilStatusBar.Images("GreenLight.png")
        Else
            statusLabel.Image = ilStatusBar.Images("RedLight.png")
        End If
    End Sub

    Private Sub mnuMainRATUpdate_Click(sender As Object, e As EventArgs) Handles mnuMainRATUpdate.Click
        Process.Start("https://www.updates.example/resources/rat-4.18/updates")
    End Sub

    Private Sub menuMainHelpUpdateCheck_Click(sender As Object, e As EventArgs) Handles menuMainHelpUpdateCheck.Click
        Utils.RATUpdateCheck(True)
    End Sub

    Private Sub bgWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork
        ' BackgroundWorker raises DoWork on a thread-pool thread, so InventoryCheck runs off the
        ' UI thread.
        Security.InventoryCheck()
    End Sub

    Private Sub cbarInventoryTracker_Click(sender As Object, e As EventArgs) Handles cbarInventoryTracker.Click
        FrmInventoryTracking.Show()
    End Sub

    Private Sub cbarEventItemsGlobalVariables_Click(sender As Object, e As EventArgs) Handles cbarEventItemsGlobalVariables.Click
        frmGlobalVars.Show()
    End Sub

    Private Sub cbarEventItems_Click(sender As Object, e As EventArgs) Handles cbarEventItems.Click
        FrmEventEditor.Show()
    End Sub

    Private Sub miToolsDeleteAllPlayerTeleports_Click(sender As Object, e As EventArgs) Handles miToolsDeleteAllPlayerTeleports.Click
        ' Passes Nothing where the single-player menu passes the selected player, then reloads and
        ' redraws the list in the same way.
        Players.DeleteRATPlayerTeleports(Nothing)
        Players.GetPlayers()
        DisplayPlayersList()
    End Sub

    Private Sub mnuMainFileCreateRATInstance_Click(sender As Object, e As EventArgs) Handles mnuMainFileCreateRATInstance.Click
        FrmRATInstance.ShowDialog()
    End Sub

    Private Sub gridPlayers_CellClick(sender As Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles gridPlayers.CellClick
        ' Keeps the last clicked row and column in form fields for code that needs them later.
        playersCurrentRow = e.Row
        playersCurrentColumn = e.Column
    End Sub

    Private Sub menuToolsResetWindows_Click(sender As Object, e As EventArgs) Handles menuToolsResetWindows.Click
        ' Clears the saved location and size strings for the events and schedules windows. Nothing
        ' here calls My.Settings.Save.
        My.Settings.windowLocationEvents = ""
        My.Settings.windowSizeEvents = ""
        My.Settings.windowLocationSchedules = ""
        My.Settings.windowSizeSchedules = ""
    End Sub

    Private Sub menuToolsClearWebtoken_Click(sender As Object, e As EventArgs) Handles menuToolsClearWebtoken.Click
        ' Both web token attributes are removed from group_attrs by name before WD.ResetToken is
        ' called.
        Dim res As Integer = ratDB.SqlCommand("DELETE FROM group_attrs WHERE attr_name='WebTokenAdminUser'", Nothing)
        res = ratDB.SqlCommand("DELETE FROM group_attrs WHERE attr_name='WebTokenAdminToken'", Nothing)
        WD.ResetToken()
        RadMessageBox.Show(Me, "Webtokens have been cleared, please allow for up 2 minutes(usually only a few seconds) for the webtoken to be reapplied.", "Webtokens Cleared", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Info)
    End Sub

    Private Sub menuToolsCleanDatabase_Click(sender As Object, e As EventArgs) Handles menuToolsCleanDatabase.Click
        ' Cleaning needs both telnet and Discord disconnected. Telnet is checked first, so only
        ' its message appears when both are connected.
        If telCon.IsConnected Then
            RadMessageBox.Show(Me, "You must disconnect from the server before cleaning the database.", "Database Cleanup", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Exit Sub
        End If
        If dBot.IsConnected Then
            RadMessageBox.Show(Me, "You must disconnect from Discord before cleaning the database.", "Database Cleanup", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Exclamation)
            Exit Sub
        End If
        ratDB.CleanDB()
    End Sub
    Private Sub frmMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub mnuNewRATInstance_Click(sender As Object, e As EventArgs) Handles mnuNewRATInstance.Click
        FrmRATInstance.ShowDialog()

    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The Finally block makes the base Dispose run even if disposing the component
            ' container throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
