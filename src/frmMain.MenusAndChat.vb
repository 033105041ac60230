Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Deployment.Internal
Imports System.Diagnostics.Eventing.Reader
Imports System.Drawing.Design
Imports System.Threading
Imports System.Windows.Forms.ListView
Imports Discord
Imports Discord.Rest
Imports Discord.WebSocket
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Namespace RAT4
Partial Public Class frmMain
    Inherits RadForm


    Private Sub cmbConsoleCommands_VisualListItemFormatting(sender As Object, args As VisualItemFormattingEventArgs) Handles cmbConsoleCommands.VisualListItemFormatting

    End Sub

#Region "DISCORD"

    Friend Sub NewBot()
        Try
            If Not IsNothing(dBot) Then
                ' Disconnected is the zero value of Discord's ConnectionState, so the old client
                ' is stopped in every other state, including while connecting.
                If dBot.Client.ConnectionState <> ConnectionState.Disconnected Then
                    dBot.Client.StopAsync()
                End If
            End If
        Catch ex As Exception
            RATLog("Error removing old Discord Bot instance.", False, Nothing, False)
            LogException(ex)
        End Try

        ' Each call builds a fresh bot and attaches the handlers to its client. The previous
        ' instance keeps whatever handlers were attached to it.
        dBot = New _discord3
        AddHandler dBot.Client.MessageReceived, AddressOf iDiscordMessage
        AddHandler dBot.Client.GuildAvailable, AddressOf iDiscordGuildAvailable
        AddHandler dBot.Client.GuildUnavailable, AddressOf iDiscordGuildUnavailable
        AddHandler dBot.Client.Connected, AddressOf iDiscordConnected
        AddHandler dBot.Client.Disconnected, AddressOf iDiscordDisconnected
        AddHandler dBot.Client.Ready, AddressOf iDiscordReady

    End Sub

    Friend Sub DiscordToggleConnection()

        ' Without both a bot name and a token there is nothing to connect with, so the toggle does
        ' nothing.
        If Server.Config.Discord.BotName = "" OrElse Server.Config.Discord.BotToken = "" Then
            Exit Sub
        End If
        ' Any state other than Connected, including Connecting, is torn down before a new connect,
        ' so only one connect attempt is in progress.
        If dBot.Client.ConnectionState <> ConnectionState.Connected Then
            DiscordDisconnect()
            DiscordConnect()
        Else
            DiscordDisconnect()
        End If
    End Sub

    Friend Sub DiscordConnect()

        tokenSource = New CancellationTokenSource()
        token = tokenSource.Token
        ' Connect runs on a pool thread so the caller is not held for the whole handshake. The
        ' token only keeps the task from starting if it is cancelled before it is scheduled.
        botTask = Task.Factory.StartNew(Function()
                                            Return dBot.Connect()
                                        End Function, token)

        ' This blocks the calling thread for one second. The connection is not guaranteed to be up
        ' when this method returns.
        Thread.Sleep(1000)

        Dim sCount As Integer = 1

    End Sub

    Private Sub btnDiscordChatSend_Click(sender As Object, e As EventArgs) Handles btnDiscordChatSend.Click
        If dBot.IsConnected = False Then
            Exit Sub
        End If
        SendLocalChatToDiscord()
    End Sub

    Private Sub txtDiscordChatInput_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDiscordChatInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendLocalChatToDiscord()
        End If
    End Sub

    Private Sub SendLocalChatToDiscord()

        If txtDiscordChatInput.Text <> "" Then
            dBot.SendMessage(txtDiscordChatInput.Text, lstDiscordChannels.SelectedItem.Value)
        End If
        ' The input box is cleared whether or not anything was sent.
        txtDiscordChatInput.Text = ""
    End Sub

    Private Sub lstDiscordChannels_SelectedIndexChanged(sender As Object, e As PositionChangedEventArgs) Handles lstDiscordChannels.SelectedIndexChanged
        If IsNothing(lstDiscordChannels.SelectedItem) Then
            Exit Sub
        End If

        ' BeginEdit/EndEdit batch the filter and column changes so the grid refreshes once.
        gridDiscordChat.BeginEdit()
        ' Only one channel filter is active at a time: the previous channel's filter is removed
        ' before the new one is added.
        gridDiscordChat.FilterDescriptors.Clear()
        Dim channelFilter As New FilterDescriptor()
        channelFilter.IsFilterEditor = True
        channelFilter.PropertyName = "Channel ID"
        channelFilter.Operator = FilterOperator.IsEqualTo
        channelFilter.Value = lstDiscordChannels.SelectedItem.Value

        gridDiscordChat.FilterDescriptors.Add(channelFilter)
        gridDiscordChat.Columns("channel_id").FilterDescriptor = channelFilter
        gridDiscordChat.EnableFiltering = True
        gridDiscordChat.EnableCustomFiltering = False

        gridDiscordChat.ShowFilteringRow = False
        For Each Column As GridViewDataColumn In gridDiscordChat.Columns
            Column.BestFit()
        Next
        gridDiscordChat.EndEdit()
    End Sub

    Friend Sub AddToDiscordWindow(Content As String)

        Dim cTimeStamp = Now().ToString(My.Settings.DateTimeFormat)
        gridDiscordChat.Rows.Add(cTimeStamp, Server.Config.Discord.BotName, Content)
        ' One row is removed per added row, so the grid stays capped at 1000. The 1001st row
        ' pushes out the oldest one.
        If gridDiscordChat.Rows.Count > 1000 Then
            gridDiscordChat.Rows.RemoveAt(0)
        End If

    End Sub

#End Region

#Region "CHAT"

    Friend Sub AddToChatWindow(ChatName As String, Content As String, Optional ContentType As String = "CHAT", Optional TimeStamp As String = Nothing)

        Dim cDateTime As Date
        If IsNothing(TimeStamp) Then
            cDateTime = Now()
        Else
            ' CDate parses with the current culture, so the TimeStamp text must match the
            ' machine's date format.
            cDateTime = CDate(TimeStamp)

        End If

        ' Now() is Local, so ToLocalTime leaves it as it is. A date parsed by CDate has
        ' Unspecified kind, which ToLocalTime treats as UTC, so a passed-in TimeStamp is shifted
        ' by the local UTC offset.
        Dim cTimeStamp = cDateTime.ToLocalTime.ToString(My.Settings.DateTimeFormat)
        ' Once the box holds more than 2000 lines, the oldest 200 are dropped in one step. For
        ' example, 2001 lines become 1801 before the new line is appended.
        If txtGameChat.Lines.Count > 2000 Then
            txtGameChat.Text = Join(txtGameChat.Lines.Skip(200).ToArray, vbCrLf)
        End If

        ' Moving the caret to the end and assigning SelectedText appends the line without
        ' reassigning the whole Text.
        txtGameChat.SelectionStart = txtGameChat.Text.Length
        txtGameChat.SelectedText = cTimeStamp & ": " & Content & vbCrLf

        ' With scroll lock on, the caret returns to the offset captured when the lock was switched
        ' on, so the view stays put.
        If tbGameChatScrollLock.ToggleState = ToggleState.On Then
            txtGameChat.SelectionStart = ChatScrollState
        Else
            txtGameChat.SelectionStart = txtGameChat.Text.Length
        End If

        txtGameChat.SelectionLength = 1
        txtGameChat.ScrollToCaret()
    End Sub

#End Region

    'SCHEDULED EVENTS

    Private Sub cbarScheduledEvents_Click(sender As Object, e As EventArgs) Handles cbarScheduledEvents.Click
        FrmScheduledEvents.ShowDialog()
        ' Scheduled events are re-imported after the dialog closes so that edits made in it take
        ' effect.
        SEvents = scheduled_events.Import(SEvents, "")

    End Sub

    'PLAYERS LIST

    Private Sub KickSelectedPlayer()

        Dim p As _player = GetSelectedPlayer()

        Dim txt As String = InputBox("Kicking player " & p.Info.Name & ", reason: ", "Kick Player")
        If txt Is String.Empty Then
            Return
        End If

        ' The reason is wrapped in double quotes so that a reason with spaces reaches the server
        ' as one argument.
        Server.Send("kick " & p.Info.CrossID & " """ & txt & """", False, Nothing)

    End Sub

    Friend Function GetSelectedPlayer() As _player
        If IsNothing(gridPlayers.CurrentRow) Then
            ' With no current row, a new, unpopulated _player is returned instead of Nothing.
            Return New _player
        End If
        ' The crossId cell's Tag holds the id without the "EOS_" prefix, which is added here to
        ' form the lookup key.
        Return GetPlayer("EOS_" & gridPlayers.CurrentRow.Cells("crossId").Tag)
    End Function

    Private Sub KillSelectedPlayer()

        Dim p As _player = GetSelectedPlayer()

        Server.Send("kill " & p.Info.CrossID, False, Nothing)

    End Sub

    Private Sub cbPlayerKillAllZombies_Click(sender As Object, e As EventArgs) Handles cbPlayerKillAllZombies.Click
        Server.Send("killall", False, Nothing)
    End Sub

    Private Sub cbPlayersMenuBuffAdd_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuBuffAdd.Click
        Dim p = GetSelectedPlayer()
        Server.Send("buffplayer " & p.Info.CrossID & " " & cbPlayersBuffList.SelectedItem.Tag, False, Nothing)
    End Sub

    Private Sub cbPlayersMenuBuffRemove_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuBuffRemove.Click
        Dim p = GetSelectedPlayer()
        Server.Send("debuffplayer " & p.Info.CrossID & " " & cbPlayersBuffList.SelectedItem.Tag, False, Nothing)
    End Sub

    Private Sub cbPlayersMenuSpawnEntity_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuSpawnEntity.Click
        Dim p = GetSelectedPlayer()
        ' This command addresses the player by quoted name rather than by CrossID.
        Server.Send("se """ & p.Info.Name & """ " & cbPlayersEntityList.SelectedItem.Tag, False, Nothing)
    End Sub

    Private Sub cbPlayersMenuSpawnScouts_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuSpawnScouts.Click
        Dim p As _player = GetSelectedPlayer()
        Server.Send("spawnscouts " & p.Info.CrossID, False, Nothing)
    End Sub

    Private Sub cbPlayersMenuSpawnHorde_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuSpawnHorde.Click

        Dim p As _player = GetSelectedPlayer()

        Dim txt As String = InputBox("How many zombies? (1-500)", "Spawn Zombie Horde", 10)

        ' Non-numeric input, including an empty Cancel result, sends nothing and shows no message.
        If IsNumeric(txt) Then
            ' The string is converted to a number for comparison. 1 and 500 are both accepted, and
            ' a decimal such as 2.5 passes both checks and is sent as typed.
            If txt < 1 Or txt > 500 Then
                MsgBox("Valid values are 1-500", vbExclamation + vbOKOnly, "Invalid Horde Count")
                Exit Sub
            End If
            Server.Send("rat-spawn horde /player=" & p.Info.CrossID & " /count=" & txt, False, Nothing)

        End If

    End Sub

    Private Sub ViewSteamProfile()

        Dim p As _player = GetSelectedPlayer()

        System.Diagnostics.Process.Start("https://steamcommunity.com/profiles/" & CleanID(p.Info.SteamID))
    End Sub

    Private Sub gridPlayers_CellEndEdit(sender As Object, e As GridViewCellEventArgs) Handles gridPlayers.CellEndEdit

        Dim p As _player = GetSelectedPlayer()
        ' Select Case False runs the first Case whose expression is False. Any column other than
        ' ADMINLEVEL matches the empty first Case and does nothing, so the Case Else below runs
        ' only for the ADMINLEVEL column.
        Select Case False
            Case e.Column.Name.ToUpper = "ADMINLEVEL"

            Case Else

                If Not telCon.IsConnected Then
                    RadMessageBox.Show(Me, "You must have a valid telnet connection to the game server in order to change a player's Admin Level.", "Edit Admin Level", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                    Exit Sub
                End If

                ' An emptied cell removes the player's admin entry on the server and clears the
                ' stored level.
                If e.Value.ToString = "" Then
                    Server.Send("admin remove " & p.Info.CrossID, False, Nothing)
                    p.Stats.AdminLevel = ""
                Else
                    ' Values outside 0–2000 exit here, so neither the server nor the database is
                    ' changed. Both limits are inclusive: 0 and 2000 are sent.
                    If (e.Value < 0) Or e.Value > 2000 Then

                        Exit Sub
                    End If
                    Server.Send("admin add " & p.Info.CrossID & " " & e.Value, False, Nothing)
                    p.Stats.AdminLevel = e.Value
                End If
                ' Persist first, then reload, so the grid shows what was written to the database.
                WritePlayerToDB(p)
                Players.GetPlayers()

        End Select
    End Sub

#Region "RAT Footer"
    Private Sub lblRATLink_Click(sender As Object, e As EventArgs) Handles lblRATLink.Click
        System.Diagnostics.Process.Start("https://www.tooldev.example/resources/rat-4.18/")
    End Sub

#End Region

#Region "Menus"

    'MAIN MENU STRIP

    Private Sub menuMainExit_Click(sender As Object, e As EventArgs) Handles menuMainExit.Click
        ' This must be set before Close so that FormClosing does not cancel the close and minimize
        ' instead.
        IsCloseApp = True

        Me.Close()

    End Sub


    'FORM MENUS
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing the window only minimizes it when MinimizeOnClose is set. Only the Exit menu,
        ' which sets IsCloseApp, bypasses this.
        If My.Settings.MinimizeOnClose And IsCloseApp = False Then
            e.Cancel = True
            Me.WindowState = FormWindowState.Minimized
        Else
            If My.Settings.PromptOnRatClose Then
                If Not RadMessageBox.Show(Me, "Are you sure?", "Shutdown RAT?", MessageBoxButtons.YesNo, RadMessageIcon.Exclamation) = DialogResult.Yes Then
                    e.Cancel = True
                    IsCloseApp = False
                End If
            End If

            ' Saving and disconnecting happen only when the close was not cancelled at the prompt.
            If Not e.Cancel Then
                Try
                    WriteGlobalVarsToFile()
                    cooldown.Export()
                    If Not IsNothing(telCon) Then
                        If telCon.IsConnected Then
                            telCon.disconnect()

                        End If
                    End If
                Catch ex As Exception
                    ' Failures while saving or disconnecting are logged and do not stop the
                    ' database from being closed below.
                    LogException(ex)
                End Try

                ' clean up ratDB connection
                ratDB.CloseConnection()
                ' The tray icon is disposed so it does not stay in the notification area after exit.
                niMain.Dispose()

                RATLog("************************** RAT Shutdown **************************", False, Nothing, False)
            End If

        End If


    End Sub

    Private Sub lblGameTime_Click(sender As Object, e As EventArgs) Handles lblGameTime.Click
        ' show game time settings
        FrmGameTime.ShowDialog()
    End Sub

    Private Sub cbarReprocessTelnetData_Click(sender As Object, e As EventArgs) Handles cbarReprocessTelnetData.Click
        Dim telnetRow = InputBox("Enter telnet row to reprocess: ", "Reprocess Telnet Data")
        If telnetRow <> "" Then
            AppendTelnetOutput(telnetRow)
        End If

    End Sub

    Friend Sub UpdateGameTime()
        lblGameTime.Text = "Game Time" & vbCrLf & cev.CurrentGameTime.Item("FULL")
    End Sub

    Private Sub menuMainHelpDiscord_Click(sender As Object, e As EventArgs) Handles menuMainHelpDiscord.Click
        System.Diagnostics.Process.Start("https://discord.gg/example")

    End Sub

    Private Sub mnuiMainHelpToggleDebugMode_Click(sender As Object, e As EventArgs) Handles mnuiMainHelpToggleDebugMode.Click
        SetDebugMode(Not isDebugMode)
        cbarStripDebug.Visibility = If(isDebugMode, ElementVisibility.Visible, ElementVisibility.Collapsed)
    End Sub

    Private Sub menuMainHelpAbout_Click(sender As Object, e As EventArgs) Handles menuMainHelpAbout.Click
        FrmAbout.ShowDialog()
    End Sub

    'SETTINGS
    Private Sub SettingsLocalServer_Click(sender As Object, e As EventArgs) Handles RadMenuItemSettingsLocalServer.Click
        frmSettings.ShowSettingsPage = "LOCALSERVER"
        frmSettings.ShowDialog()
    End Sub

    Private Sub RadMenuItemSettingsDiscord_Click(sender As Object, e As EventArgs) Handles RadMenuItemSettingsDiscord.Click
        frmSettings.ShowSettingsPage = "DISCORD"
        frmSettings.ShowDialog()
    End Sub

    Private Sub radMenuItemSettingsServerConnection_Click(sender As Object, e As EventArgs) Handles radMenuItemSettingsServerConnection.Click
        frmSettings.ShowSettingsPage = "SERVERCONNECTION"
        frmSettings.ShowDialog()
    End Sub

    Private Sub RadMenuItemSettingsRAT_Click(sender As Object, e As EventArgs) Handles RadMenuItemSettingsRAT.Click
        frmSettings.ShowSettingsPage = "RAT"
        frmSettings.ShowDialog()
    End Sub

    Private Async Sub miToolsImportBuffs_Click(sender As Object, e As EventArgs) Handles miToolsImportBuffs.Click
        Await Buffs.importBuffs()
        DisplayBuffs(Me)
        RadMessageBox.Show(Me, "Buff import completed.", "Import Buffs", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

    Private Sub miToolsImportConsoleCommands_Click(sender As Object, e As EventArgs) Handles miToolsImportConsoleCommands.Click
        importConsoleCommands()
        DisplayConsoleCommands(Me)
        RadMessageBox.Show(Me, "Console command import completed.", "Import Console Commands", MessageBoxButtons.OK, RadMessageIcon.Info)
    End Sub

    Private Async Sub miToolsImportEntities_Click(sender As Object, e As EventArgs) Handles miToolsImportEntities.Click
        Await importEntities()
        DisplayEntities(Me)
        RadMessageBox.Show(Me, "Entity import completed.", "Import Entities", MessageBoxButtons.OK, RadMessageIcon.Info)

    End Sub

    Private Sub miToolsImportItems_Click(sender As Object, e As EventArgs) Handles miToolsImportItems.Click
        modItems.importItems()
        RadMessageBox.Show(Me, "Item import completed.", "Import Items", MessageBoxButtons.OK, RadMessageIcon.Info)

    End Sub

#End Region

    Private Sub cbPlayerListPagingEnabled_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles cbPlayerListPagingEnabled.ToggleStateChanged

        ' The paging choice is saved immediately so it carries over to the next start.
        gridPlayers.EnablePaging = args.ToggleState <> ToggleState.Off
        My.Settings.PlayerListPagingEnabled = args.ToggleState <> ToggleState.Off
        My.Settings.Save()

    End Sub

    Private Sub cbPlayerListResetLayout_Click(sender As Object, e As EventArgs) Handles cbPlayerListResetLayout.Click
        Try
            If IO.File.Exists(GetRATDataFolder() & "\players_layout.xml") Then
                IO.File.Delete(GetRATDataFolder() & "\players_layout.xml")
                ' The grid is unbound here, but the default layout only returns after a restart,
                ' as the message says.
                gridPlayers.DataSource = Nothing
            End If
            RadMessageBox.Show(Me, "Playerlist layout has been reset, you must restart RAT for the changes to be applied.", "Layout Reset", MessageBoxButtons.OK, RadMessageIcon.Info)

        Catch ex As Exception
            RATLog("Error removing players_layout.xml file.", False, Nothing, False)
            LogException(ex)
        End Try

    End Sub

    Private Sub cbarPlayerListLayoutSave_Click(sender As Object, e As EventArgs) Handles cbarPlayerListLayoutSave.Click
        gridPlayers.SaveLayout(GetRATDataFolder() & "\players_layout.xml")
        RadMessageBox.Show(Me, "Playerlist layout has been saved.", "Layout Saved", MessageBoxButtons.OK, RadMessageIcon.Info)

    End Sub

    Private Sub cbarGroups_Click(sender As Object, e As EventArgs) Handles cbarGroups.Click
        FrmGroupEditor.ShowDialog()
        GetDebugMode()
    End Sub

#Region "RAT"

    Private Sub tbConsoleScrollLock_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles tbConsoleScrollLock.ToggleStateChanged
        If tbConsoleScrollLock.ToggleState = ToggleState.On Then
            ' Store the current text length as the held caret position for the console box.
            Utils.ConsoleScrollState = txtRawTelnet.Text.Length
        End If
    End Sub

    Private Sub tbGameChatScrollLock_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles tbGameChatScrollLock.ToggleStateChanged
        If tbGameChatScrollLock.ToggleState = ToggleState.On Then
            ' Store the current text length as the position that AddToChatWindow holds the caret
            ' at while locked.
            Utils.ChatScrollState = txtGameChat.Text.Length
        End If
    End Sub

    Private Sub tbRatlogScrollLock_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles tbRatlogScrollLock.ToggleStateChanged
        If tbRatlogScrollLock.ToggleState = ToggleState.On Then
            Utils.RatlogScrollState = txtRATLog.Text.Length
        End If
    End Sub

#End Region

#Region "Game Chat"

    Private Sub btnGameChatSend_Click(sender As Object, e As EventArgs) Handles btnGameChatSend.Click
        If txtGameChatInput.Text = "" Then
            Exit Sub
        End If

        Server.Send("say """ & txtGameChatInput.Text & """", True, Nothing)
        AddToChatWindow("Server", txtGameChatInput.Text)
        txtGameChatInput.Text = ""

    End Sub

    Private Sub txtGameChatInput_KeyDown(sender As Object, e As KeyEventArgs) Handles txtGameChatInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtGameChatInput.Text = "" Then
                Exit Sub
            End If

            Server.Send("say """ & txtGameChatInput.Text & """", True, Nothing)
            AddToChatWindow("Server", txtGameChatInput.Text)
            txtGameChatInput.Text = ""

        End If
    End Sub

#End Region

    Private Sub menuMainHelpDocs_Click(sender As Object, e As EventArgs) Handles menuMainHelpDocs.Click
        System.Diagnostics.Process.Start("https://www.tooldev.example/forums/rat-documentation.307/")
    End Sub

#Region "PlayerList"

#End Region

#Region "Player Menu"

    Private Sub cbPlayerSetGroup_Click(sender As Object, e As EventArgs) Handles cbPlayerSetGroup.Click
        Dim i = 1
    End Sub
#End Region

    Private Sub menuMainFolderGameData_Click(sender As Object, e As EventArgs) Handles menuMainFoldersGameData.Click

        Dim uFolder As String

        If Server.Config.UserDataFolder = "" Then
            ' With no configured folder, the default is the 7DaysToDie folder under the user's
            ' roaming AppData.
            uFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie"
        Else
            uFolder = Server.Config.UserDataFolder
        End If
        If IO.Directory.Exists(uFolder) Then
            System.Diagnostics.Process.Start(uFolder)
        Else
            RadMessageBox.Show("Unable to locate Game Data folder: " & uFolder, "Folder Not Found", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If

    End Sub

    Private Sub menuMainFolderGameServerLogs_Click(sender As Object, e As EventArgs) Handles menuMainFolderGameServerLogs.Click
        Dim uFolder = Server.Config.ServerPath & "\logs"

        If IO.Directory.Exists(uFolder) Then
            System.Diagnostics.Process.Start(uFolder)
        Else
            RadMessageBox.Show("Unable to locate Game Server Logs folder: " & uFolder, "Folder Not Found", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If

    End Sub

    Private Sub menuMainFolderRATLogs_Click(sender As Object, e As EventArgs) Handles menuMainFolderRATLogs.Click
        Dim uFolder As String = GetRATDataFolder() & "\logs"

        If IO.Directory.Exists(uFolder) Then
            System.Diagnostics.Process.Start(uFolder)
        Else
            RadMessageBox.Show("Unable to locate RAT Logs folder: " & uFolder, "Folder Not Found", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If

    End Sub

    Private Sub menuMainFolderRATInstall_Click(sender As Object, e As EventArgs) Handles menuMainFolderRATInstall.Click
        Dim uFolder As String = Application.StartupPath

        If IO.Directory.Exists(uFolder) Then
            System.Diagnostics.Process.Start(uFolder)
        Else
            RadMessageBox.Show("Unable to locate RAT Installation folder: " & uFolder, "Folder Not Found", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If
    End Sub

    Private Sub menuMainFoldersRATDB_Click(sender As Object, e As EventArgs) Handles menuMainFoldersRATDB.Click
        Dim uFolder As String = GetRATDataFolder()

        If IO.Directory.Exists(uFolder) Then
            System.Diagnostics.Process.Start(uFolder)
        Else
            RadMessageBox.Show("Unable to locate RAT DB folder: " & uFolder, "Folder Not Found", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If

    End Sub

    Private Sub menuMainHelpDonate_Click(sender As Object, e As EventArgs) Handles menuMainHelpDonate.Click

        System.Diagnostics.Process.Start("https://donate.example")
    End Sub

    Private Sub menuMainToolsExternalP_Click(sender As Object, e As EventArgs) Handles menuMainToolsExternalP.Click

        FrmNetworkInfo.ShowDialog()
    End Sub

    Private Sub miToolsDeleteAllPlayerData_Click(sender As Object, e As EventArgs) Handles miToolsDeleteAllPlayerData.Click

        Players.DeleteRATPlayerData(Nothing)
        ' Players are reloaded before the grid rows are cleared.
        Players.GetPlayers()
        gridPlayers.Rows.Clear()

    End Sub

    Private Sub myToolsDeleteAllInGamePlayerData_Click(sender As Object, e As EventArgs) Handles myToolsDeleteAllInGamePlayerData.Click
        Players.DeleteGamePlayerData(Nothing)
    End Sub

    Private Sub ctxPlayerListCopyText_Click(sender As Object, e As EventArgs) Handles ctxPlayerListCopyText.Click

        ' The row and column stored in playersCurrentRow and playersCurrentColumn are used here,
        ' not the grid's live selection. Both must be set.
        If gridPlayers.SelectedRows.Count <= 0 OrElse IsNothing(playersCurrentRow) Then
            Exit Sub
        End If

        If IsNothing(playersCurrentColumn) Then
            Exit Sub
        End If

        Try
            ' The stored row and column are made current again before their cell is read.
            gridPlayers.CurrentRow = playersCurrentRow
            gridPlayers.CurrentColumn = playersCurrentColumn

            If Not IsNothing(gridPlayers.SelectedRows(0).Cells(playersCurrentColumn.Name)) Then
                ' A cell with no Value throws here, and the Catch below logs it.
                If gridPlayers.SelectedRows(0).Cells(playersCurrentColumn.Name).Value.ToString <> "" Then
                    ' A cell's Tag is copied in preference to its displayed Value, so the
                    ' underlying value is copied rather than the formatted text.
                    If Not IsNothing(gridPlayers.SelectedRows(0).Cells(playersCurrentColumn.Name).Tag) Then
                        Clipboard.SetText(gridPlayers.SelectedRows(0).Cells(playersCurrentColumn.Name).Tag.ToString)
                    Else
                        Clipboard.SetText(gridPlayers.SelectedRows(0).Cells(playersCurrentColumn.Name).Value.ToString)
                    End If

                End If
            End If


        Catch ex As Exception
            RATLog("Error copying to clipboard: " & ex.Message, False, Nothing, False)


        End Try
    End Sub

    Private Sub ctxPlayerListDeleteRatData_Click(sender As Object, e As EventArgs) Handles ctxPlayerListDeleteRatData.Click
        If IsNothing(gridPlayers.CurrentRow) Then
            Exit Sub
        End If

        Dim p As _player = GetSelectedPlayer()

        DeleteRATPlayerData(p)
        ' Players are reloaded before the list is redrawn, so the deleted player no longer
        ' appears.
        Players.GetPlayers()
        DisplayPlayersList()


    End Sub

    Private Sub ctxPlayerListDeleteGameData_Click(sender As Object, e As EventArgs) Handles ctxPlayerListDeleteGameData.Click
        If IsNothing(gridPlayers.CurrentRow) Then
            Exit Sub
        End If

        Dim p As _player = GetSelectedPlayer()

        DeleteGamePlayerData(p)

    End Sub

    Private Sub ctxPlayerListTeleportToPlayer_Clicked(sender As Object, e As EventArgs) Handles ctxPlayerListTeleportToPlayer.Click
        Dim pId As String = gridPlayers.CurrentRow.Cells("crossId").Tag

        Dim targetItem As RadMenuItem = TryCast(sender, RadMenuItem)
        ' Same prefixing as in GetSelectedPlayer. The clicked menu item's Tag supplies the
        ' teleport target.
        Server.Send("teleportplayer " & "EOS_" & pId & " " & targetItem.Tag, False, Nothing)

    End Sub
End Class
End Namespace
