Imports System.IO
Imports System.Text.RegularExpressions

Imports Telerik.WinControls
Imports Telerik.WinControls.UI


Namespace RAT4
	Partial Public Class frmMain
		Inherits Telerik.WinControls.UI.RadForm

#Region "DB and config variables"
		Friend Shared ratDB As New DBSQLite._dbSQLite

#End Region

#Region "Public Variables"



#End Region

#Region "Forms and Telnet vars"
		Friend WithEvents SEvents As New RadScheduler
		Friend WithEvents SReminders As New RadSchedulerReminder

		Dim defaultCBarStripPositions As New Dictionary(Of String, Object)

#End Region

		''' <summary>
		''' The startup and close flags are set before InitializeComponent, so they already hold
		''' their values when any designer-wired handler runs.
		''' </summary>
		Public Sub New()
			IsRATStartup = True
			TrayPopupVisible = False
			IsCloseApp = False
			InitializeComponent()
		End Sub

#Region "Theming"

		''' <summary>
		''' Unknown theme names fall back to rat4_light. RATClassic uses the light package file but
		''' keeps its own theme name.
		''' </summary>
		Friend Sub SetTheme(Optional themeName As String = "rat4_light")
			Dim themeFilename As String = "\themes\rat4_light.tssp"

			Select Case themeName
				Case "RAT4_dark"
					themeFilename = "\themes\RAT4Dark.tssp"
				Case "VisualStudio2022Dark"
					themeFilename = "\themes\RAT4Dark2.tssp"
				Case "RATClassic"
					themeFilename = "\themes\rat4_light.tssp"
				Case Else
					themeName = "rat4_light"
			End Select

			Try
				ThemeResolutionService.LoadPackageFile(Application.StartupPath & themeFilename)
				ThemeResolutionService.ApplicationThemeName = themeName

			Catch ex As Exception
				' This fallback load is not guarded, so a failure here propagates to the caller.
				ThemeResolutionService.LoadPackageFile(Application.StartupPath & "\themes\rat4_light.tssp")
				ThemeResolutionService.ApplicationThemeName = "rat4_light"
			End Try

			My.Settings.DefaultTheme = themeName
			My.Settings.Save()
		End Sub
#End Region

#Region "Form Resize and Closing"

		Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			RATLog("************************** RAT Startup **************************", False, Nothing, False)

			SetTheme(My.Settings.DefaultTheme)
			' Debug mode is reset and saved on every start, so at the check below only the DEFAULT
			' group's rat_debug attribute can show the debug strip.
			My.Settings.isDebugMode = False
			My.Settings.Save()

			If Not My.Settings.AgreedEULA Then
				FrmEULA.ShowDialog()
			End If

			If My.Settings.isDebugMode Or GetGroupAttr("DEFAULT", "rat_debug") = "true" Then
				cbarStripDebug.Visibility = ElementVisibility.Visible
			End If

			' The DB upgrade runs before any of the data loads below.
			If CheckForUpgrade() Then
				If Not PerformUpgrade() Then
					RadMessageBox.Show(Me, "Error performing RAT DB upgrade, this is probably not a serious issue." & vbCrLf & "Please check the RAT Log tab for more information. If you have concerns, please try again or ask for help on our Discord channel, also include the error from the RATLog tab." & vbCrLf & "You can find our Discord by clicking Help -> Join the RAT Discord server, or on our website at www.beldelio.example", "RAT DB Upgrade", MessageBoxButtons.OK, RadMessageIcon.Error)
				Else
					RadMessageBox.Show(Me, "RAT DB upgrade was successful.", "RAT DB Upgrade", MessageBoxButtons.OK, RadMessageIcon.Info)
				End If
			End If

			' telCon must exist before any console input, because ProcessConsoleCommand reads
			' telCon.IsConnected without a null check.
			telCon = New telnet
			RATLog("Created telnet object", False, Nothing, False)
			GetServerInfo()
			RATLog("Loaded server config", False, Nothing, False)
			' PlayerGroups must be filled before SetPlayerGroups builds the menu and before
			' DisplayPlayersList resolves group names.
			PlayerGroups = GetGroups()
			GetDebugMode()

			cooldown.Import()
			' LoadToken makes the web token when there is none, so a first start is told first.
			Dim firstServer As Boolean = GetGroupAttr("DEFAULT", "WebTokenAdminUser") = "" Or GetGroupAttr("DEFAULT", "WebTokenAdminToken") = ""
			WD.LoadToken()
			allocs.LoadToken()

			Me.Text = "7D2D RAT, version " & ProductVersion & " - " & Config.DisplayName

			SetAllPlayersToOffline()

			RATLog("Set display defaults", False, Nothing, False)

			gridPlayers.EnablePaging = My.Settings.PlayerListPagingEnabled

			DoRATUpdateCheck()
			SetToolBarItemStatus()

			ReadGlobalVarsFromFile()

			'Set the player group list to the default
			SetPlayerGroups()


			'Attempt to load grid layouts
			If File.Exists(GetRATDataFolder() & "\players_layout.xml") Then
				' A saved grid layout is applied only if the file exists.
				gridPlayers.LoadLayout(GetRATDataFolder() & "\players_layout.xml")
			End If


			'Load scheduled events
			SEvents = scheduled_events.Import(SEvents, "")

			ConsoleIgnoreList = ReadConsoleIgnoreList()

			'Set language
			SetCurrentLanguage(My.Settings.Language)


			'Lets setup some timers

			CreateRATTimers()

			RATLog("Creating timers", False, Nothing, False)

			GetEvents()

			RATLog("Loaded events", False, Nothing, False)


			Players.GetPlayers()

			RATLog("Loaded player list", False, Nothing, False)

			DisplayConsoleCommands(Me)

			RATLog("Updated console commands", False, Nothing, False)

			cmbConsoleCommands.ShowItemToolTips = True

			cmbConsoleCommands.DropDownListElement.AutoCompleteSuggest.SuggestMode = SuggestMode.Contains
			' Setting the index runs cbDropDownPlayerFilter_SelectedIndexChanged, so the grid
			' opens filtered to Online players.
			cbDropDownPlayerFilter.SelectedIndex = 0

			' Refresh the toolbar so the new command group tip will load.
			cbarMain.Update()

			DisplayBuffs(Me)
			cbPlayersBuffList.ListElement.SortStyle = Enumerations.SortStyle.None

			RATLog("Loaded Buffs", False, Nothing, False)

			cbPlayersEntityList.ListElement.SortStyle = Enumerations.SortStyle.None
			RATLog("Loaded Entities", False, Nothing, False)

			UpdateServerStatusDisplay(IsRunning(Nothing))


			' ##### Setup the Player Info Grid #####
			gridPlayers.Columns("playerId").Tag = "Player Id"
			DisplayPlayersList()
			RATLog("Display player list", False, Nothing, False)

			'Create the discord bot object
			NewBot()
			RATLog("Created Discord bot object", False, Nothing, False)

			' The bot object is always created, but it only connects when Discord is both enabled
			' and set to auto-connect.
			If Config.Discord.Enabled And Config.Discord.AutoConnect Then
				DiscordToggleConnection()
			End If

			UpdateStats()

			Dim webTokenAdminUser As String = GetGroupAttr("DEFAULT", "WebTokenAdminUser")
			Dim webTokenAdminToken As String = GetGroupAttr("DEFAULT", "WebTokenAdminToken")
			' A missing web token user or token is treated as a first-time setup.
			If firstServer Or (webTokenAdminUser = "" Or webTokenAdminToken = "") Then
				If RadMessageBox.Show(Me, "It appears this might be the first time you've setup a server, would you like to create a new server now?", "Create Server", MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then
					Dim _SettingsForm As New frmSettings
					_SettingsForm.pvSettingsTopNav.SelectedPage = _SettingsForm.settingsLocalServerTab
					_SettingsForm.pvSettingsLeftNav.SelectedPage = _SettingsForm.pvCreateServer
					_SettingsForm.ShowDialog()
					' A form shown with ShowDialog is not disposed when it closes, so it is
					' disposed here explicitly.
					_SettingsForm.Close()
					_SettingsForm.Dispose()
				End If
			End If

			RATLog("************************** RAT Startup, Completed **************************", False, Nothing, False)

			If (My.Settings.isDebugMode) Then
				RadButton1.Visible = True
			End If


			' Cleared only after every startup step above has run.
			IsRATStartup = False

		End Sub

		Private Sub DoRATUpdateCheck()
			'Simple update check button for Main Menu
			If RATUpdateCheck(False) Then
				mnuMainRATUpdate.Visibility = ElementVisibility.Visible
			Else
				mnuMainRATUpdate.Visibility = ElementVisibility.Collapsed
			End If
		End Sub

		''' <summary>
		''' Rebuilds the set-group context menu from PlayerGroups. Text and Name hold GName, and Tag
		''' holds GTag.
		''' </summary>
		Friend Sub SetPlayerGroups()

			'Remove any existing player groups
			For Each groupItem As RadMenuItem In ctxPlayerListSetGroup.Items
				' Handlers are detached before the items are cleared, so the discarded items keep
				' no reference to this form.
				RemoveHandler groupItem.Click, AddressOf menuSetPlayerGroup_Click
			Next

			ctxPlayerListSetGroup.Items.Clear()


			For Each group In PlayerGroups
				Dim groupItem As New RadMenuItem
				groupItem.Text = group.Value.GName
				groupItem.Tag = group.Value.GTag
				groupItem.Name = group.Value.GName
				AddHandler groupItem.Click, AddressOf menuSetPlayerGroup_Click


				ctxPlayerListSetGroup.Items.Add(groupItem)
			Next


		End Sub

		''' <summary>
		''' The stored group is the menu item's Tag, the group's GTag, and DisplayPlayersList looks
		''' that value up as a PlayerGroups key, so the two must match.
		''' </summary>
		Private Sub menuSetPlayerGroup_Click(sender As Object, e As EventArgs)
			Dim thisplayer As Players._player = GetSelectedPlayer()
			thisplayer.Info.GroupName = sender.tag
			WritePlayerToDB(thisplayer)
			DisplayPlayersList()
		End Sub

		''' <summary>
		''' Rebuilds every grid row from PlayerList.Values. Any exception is logged and swallowed.
		''' </summary>
		Friend Sub DisplayPlayersList()

			Dim thisPlayer As Players._player
			Dim countryFlag As Image
			Dim steamOnline, crossOnline, xblOnline, entityOnline, discordOnline As Image
			Dim groupName As String


			Try
				gridPlayers.Rows.Clear()
				gridPlayers.GridViewElement.PagingPanelElement.ShowFastBackButton = False
				gridPlayers.GridViewElement.PagingPanelElement.ShowFastForwardButton = False
				gridPlayers.GridViewElement.PagingPanelElement.NumericButtonsCount = 3
				gridPlayers.BeginUpdate()

				For Each thisPlayer In PlayerList.Values

					If thisPlayer.Info.Country <> "" Then
						countryFlag = GetImageFromCountryCode(thisPlayer.Info.Country)
						If IsNothing(countryFlag) Then
							countryFlag = ilMain2.Images("ClearPixel")
						End If
					Else
						countryFlag = ilMain2.Images("ClearPixel")
					End If

					If thisPlayer.Info.EntityID <> "" Then
						entityOnline = ilStatusBar.Images("GreenLight.png")
						entityOnline.Tag = thisPlayer.Info.EntityID
					Else
						entityOnline = ilStatusBar.Images("GrayLight.png")
					End If

					If thisPlayer.Info.SteamID <> "" Then
						steamOnline = ilStatusBar.Images("GreenLight.png")
						steamOnline.Tag = thisPlayer.Info.SteamID
					Else
						steamOnline = ilStatusBar.Images("GrayLight.png")
					End If

					' An Xbox Live ID of "0" counts as absent, the same as an empty one.
					If thisPlayer.Info.XBLId <> "" And thisPlayer.Info.XBLId <> "0" Then
						xblOnline = ilStatusBar.Images("GreenLight.png")
						xblOnline.Tag = thisPlayer.Info.XBLId
					Else
						xblOnline = ilStatusBar.Images("GrayLight.png")
					End If

					If thisPlayer.Info.CrossID <> "" Then
						crossOnline = ilStatusBar.Images("GreenLight.png")
						crossOnline.Tag = thisPlayer.Info.CrossID
					Else
						crossOnline = ilStatusBar.Images("GrayLight.png")
					End If

					If thisPlayer.Info.DiscordLinkAccount <> "" Then
						discordOnline = ilStatusBar.Images("GreenLight.png")
						discordOnline.Tag = thisPlayer.Info.DiscordLinkAccount
					Else
						discordOnline = ilStatusBar.Images("GrayLight.png")
					End If

					' An empty admin level or "10000" is shown as 1000; any other value is kept.
					' For example, "10000" becomes 1000 and "0" stays "0". This also changes the
					' player object in PlayerList, not just the grid.
					thisPlayer.Stats.AdminLevel = If(thisPlayer.Stats.AdminLevel <> "10000" AndAlso thisPlayer.Stats.AdminLevel <> "", thisPlayer.Stats.AdminLevel, 1000)

					'Check if the group the player is in is still active
					If PlayerGroups.ContainsKey(thisPlayer.Info.GroupName) Then
						If PlayerGroups(thisPlayer.Info.GroupName).GName = "" Then
							groupName = "DEFAULT"
						Else
							groupName = PlayerGroups(thisPlayer.Info.GroupName).GName
						End If
					Else
						groupName = "DEFAULT"
					End If


					Dim row As New GridViewDataRowInfo(gridPlayers.MasterView)

					row.Cells("playerName").Value = If(thisPlayer.Info.Name IsNot Nothing, thisPlayer.Info.Name, "")
					row.Cells("status").Value = If(thisPlayer.Info.Status IsNot Nothing, thisPlayer.Info.Status, "")

					row.Cells("countryFlag").Value = If(countryFlag IsNot Nothing, countryFlag, Nothing)
					row.Cells("countryFlag").Tag = thisPlayer.Info.Country

					row.Cells("ip").Value = thisPlayer.Info.IP
					row.Cells("ping").Value = thisPlayer.Info.Ping

					row.Cells("playerId").Value = If(entityOnline IsNot Nothing, entityOnline, Nothing)
					row.Cells("playerId").Tag = thisPlayer.Info.EntityID

					row.Cells("steamId").Value = If(steamOnline IsNot Nothing, steamOnline, Nothing)
					' The ID cell tags hold the CleanID form of each ID, while the image shows
					' only whether the ID is present.
					row.Cells("steamId").Tag = Players.CleanID(thisPlayer.Info.SteamID)

					row.Cells("crossId").Value = If(crossOnline IsNot Nothing, crossOnline, Nothing)
					row.Cells("crossId").Tag = Players.CleanID(thisPlayer.Info.CrossID)

					row.Cells("xblId").Value = If(xblOnline IsNot Nothing, xblOnline, Nothing)
					row.Cells("xblId").Tag = Players.CleanID(thisPlayer.Info.XBLId)


					row.Cells("discordID").Value = If(discordOnline IsNot Nothing, discordOnline, Nothing)
					row.Cells("discordID").Tag = thisPlayer.Info.DiscordLinkAccount

					row.Cells("groupName").Value = groupName

					row.Cells("adminLevel").Value = thisPlayer.Stats.AdminLevel
					row.Cells("level").Value = thisPlayer.Stats.Level
					row.Cells("health").Value = thisPlayer.Stats.Health
					row.Cells("deaths").Value = thisPlayer.Stats.Deaths
					row.Cells("zKills").Value = thisPlayer.Stats.KilledZombies
					row.Cells("pks").Value = thisPlayer.Stats.KilledPlayers
					row.Cells("score").Value = thisPlayer.Stats.Score

					row.Cells("currency").Value = thisPlayer.Info.Currency
					row.Cells("pos").Value = thisPlayer.Info.Position
					row.Cells("lastSeen").Value = thisPlayer.Info.LastSeen


					gridPlayers.Rows.Add(row)

				Next

				For Each col As GridViewDataColumn In gridPlayers.Columns
					col.BestFit()
				Next

				BuildTeleportToPlayerList()
				' EndUpdate comes after the column fitting and the teleport list rebuild, so the
				' grid repaints once.
				gridPlayers.EndUpdate()
				UpdatePlayerCountDisplay()

			Catch ex As Exception
				RATLog($"Error displaying player list: {ex.Message}", False, Nothing, False)
			End Try

		End Sub

		Private Sub gridPlayers_ToolTipTextNeeded(sender As Object, e As ToolTipTextNeededEventArgs) Handles gridPlayers.ToolTipTextNeeded

			If TypeOf (sender) Is GridHeaderCellElement Then
				Dim thecell As GridHeaderCellElement = TryCast(sender, GridHeaderCellElement)

				Debug.WriteLine("Name: " & sender.columninfo.name.ToString.ToLower)
				Dim cName As String = sender.columninfo.name.ToString.ToLower

				Select Case cName
					Case "playerid"
						e.ToolTipText = "Player Id"
					Case "steamid"
						e.ToolTipText = "Steam Id"
					Case "crossid"
						e.ToolTipText = "Cross Id"
					Case "xblid"
						e.ToolTipText = "XBL Id"
					Case "discordid"
						e.ToolTipText = "Discord Id"
				End Select

			Else
				Try
					Dim dce As GridDataCellElement = TryCast(sender, GridDataCellElement)

					If TypeOf (dce) Is GridDataCellElement Then
						' Rows without a crossId tag get no data-cell tooltip.
						If IsNothing(dce.RowInfo.Cells("crossId").Tag) Then
							Exit Sub
						End If

						' The crossId cell tag is prefixed with EOS_ to look the player up again,
						' so the tag must hold the ID in the form that lookup expects.
						Dim _player As Players._player = GetPlayer($"EOS_{dce.RowInfo.Cells("crossId").Tag.ToString}")


						Select Case dce.ColumnInfo.Name
							Case "countryFlag"
								e.ToolTipText = _player.Info.Country
							Case "playerId"
								e.ToolTipText = _player.Info.EntityID
							Case "steamId"
								e.ToolTipText = _player.Info.SteamID
							Case "crossId"
								e.ToolTipText = _player.Info.CrossID
							Case "xblId"
								e.ToolTipText = _player.Info.XBLId
							Case "discordID"
								e.ToolTipText = _player.Info.DiscordLinkAccount
						End Select
					End If
				Catch ex As Exception
					RATLog($"Error displaying playergrid tooltips: {ex.Message}", False, Nothing, False)
				End Try
			End If
		End Sub

		Friend Sub UpdatePlayerCountDisplay()
			' Displays, for example, "Current Players" followed by "3 / 8" on the next line.
			lblCurrentPlayers.Text = "Current Players" & vbCrLf & CStr(Players.PlayerGlobals.OnlinePlayers) & " / " & Config.MaxPlayers
		End Sub

		Private Sub cmdBarMainSettings_Click(sender As Object, e As EventArgs) Handles cmdBarMainSettings.Click
			frmSettings.ShowDialog()
			SetToolBarItemStatus()
		End Sub

		Friend Sub SetToolBarItemStatus()
			'Set toolbar item visibility depending on which servers are enabled
			If Config.EnableLocalServer Then
				cbarStartServer.Enabled = True
				cbarShutdownWindow.Enabled = True
			Else
				cbarStartServer.Enabled = False
				cbarShutdownWindow.Enabled = False
			End If

			If Config.Discord.Enabled Then
				cbarDiscordConnection.Enabled = True
			Else
				cbarDiscordConnection.Enabled = False
			End If
		End Sub

		Private Sub cbDropDownPlayerFilter_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cbDropDownPlayerFilter.SelectedIndexChanged

			gridPlayers.BeginEdit()

			' Clearing first leaves the status filter below as the only active filter.
			gridPlayers.FilterDescriptors.Clear()

			Dim filter As New Telerik.WinControls.Data.FilterDescriptor With {
				.IsFilterEditor = True,
				.PropertyName = "status"
			}

			' 0 shows Online players, 1 shows Offline players, and 2 shows any row whose status is
			' not empty.
			Select Case cbDropDownPlayerFilter.SelectedIndex
				Case 0
					filter.Operator = Telerik.WinControls.Data.FilterOperator.IsEqualTo
					filter.Value = "Online"
				Case 1
					filter.Operator = Telerik.WinControls.Data.FilterOperator.IsEqualTo
					filter.Value = "Offline"
				Case 2
					filter.Operator = Telerik.WinControls.Data.FilterOperator.IsNotEqualTo
					filter.Value = ""
			End Select

			gridPlayers.Columns("status").FilterDescriptor = filter

			gridPlayers.EnableCustomFiltering = False

			For Each col As GridViewDataColumn In gridPlayers.Columns
				col.BestFit()
			Next
			gridPlayers.EndEdit()

		End Sub

		Friend Sub UpdateServerStatusDisplay(ByVal isRunning As Boolean)
			'Set local bat server icon
			If Not Config.EnableLocalServer Then
				lblSBLocalServer.Image = ilStatusBar.Images("GrayLight.png")
			Else
				If Not isRunning Then
					SetStatusBarImage(lblSBLocalServer, False)
				Else
					SetStatusBarImage(lblSBLocalServer, True)
				End If
			End If
		End Sub

		Private Sub btnConsoleCommandSend_Click(sender As Object, e As EventArgs) Handles btnConsoleCommandSend.Click
			ProcessConsoleCommand()
		End Sub

		Private Sub ProcessConsoleCommand()
			' Input starting with "-" is handled locally and never sent to the server. The match
			' ignores case but is otherwise exact, so "-debug on " with a trailing space is not
			' recognised. Unknown "-" commands are discarded when the box is cleared.
			If txtConsoleCommand.Text.StartsWith("-") = True Then
				Select Case txtConsoleCommand.Text.ToLower
					Case "-debug on"
						SetDebugMode(True)
						ConsoleLog("RAT Debug Mode Enabled")
						RATLog("RAT Debug Mode Enabled", False, Nothing, False)
					Case "-debug off"
						SetDebugMode(False)
						ConsoleLog("RAT Debug Mode Disabled")
						RATLog("RAT Debug Mode Disabled", False, Nothing, False)
				End Select
				txtConsoleCommand.Text = ""
			Else
				' When not connected, nothing is sent and the typed text stays in the box.
				If telCon.IsConnected Then SendConsoleCommand()
			End If
		End Sub

		Private Sub txtConsoleCommand_KeyDown(sender As Object, e As KeyEventArgs) Handles txtConsoleCommand.KeyDown
			If e.KeyCode = Keys.Enter Then
				ProcessConsoleCommand()
			End If
		End Sub

		Friend Sub SendConsoleCommand()
			' The selected command and the typed text are joined by a space, then trimmed. For
			' example, "say" with "hello" sends "say hello", and an empty command with "hello"
			' sends "hello".
			Send((cmbConsoleCommands.Text & " " & txtConsoleCommand.Text).Trim(), False, Nothing)
			txtConsoleCommand.Text = ""
			' Resets the command picker after every send, so the next command starts from the
			' first entry.
			cmbConsoleCommands.SelectedIndex = 0
		End Sub

		Private Sub cmbConsoleCommands_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cmbConsoleCommands.SelectedIndexChanged
		End Sub

#End Region
	End Class
End Namespace
