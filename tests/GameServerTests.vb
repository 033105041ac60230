Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The program against the game server stand-in, which the tests start on free ports: connect,
''' console, chat, players, player actions, game time, web token, imports, and the error paths.
''' </summary>
Public Class GameServerTests
	Implements IDisposable, IClassFixture(Of StandInStop)
	Friend Shared ReadOnly GS As New StandIn

	Private Shared Function Row(main As frmMain, name As String) As Telerik.WinControls.UI.GridViewRowInfo
		Return main.gridPlayers.Rows.Cast(Of Telerik.WinControls.UI.GridViewRowInfo).FirstOrDefault(Function(r) CStr(r.Cells("playerName").Value) = name)
	End Function

	''' <summary>A player joins in the stand-in, and the program's grid shows and selects them.</summary>
	Private Shared Function Join(main As frmMain, name As String) As Telerik.WinControls.UI.GridViewRowInfo
		GS.Type("join " & name)
		WaitFor(Function() Row(main, name) IsNot Nothing, 15)
		main.gridPlayers.CurrentRow = Row(main, name)
		Return main.gridPlayers.CurrentRow
	End Function

	''' <summary>Selects the tabs that hold the control, as a user does before clicking it.</summary>
	Private Shared Sub ShowTabOf(c As Control)
		While c.Parent IsNot Nothing
			If TypeOf c.Parent Is TabControl Then CType(c.Parent, TabControl).SelectedTab = CType(c, TabPage)
			c = c.Parent
		End While
	End Sub

	''' <summary>Each test leaves the program disconnected, so that no link is open when the run ends.</summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Dim main = My.MyProject.Forms.frmMain
		If main.telCon.IsConnected Then main.cbServerConnection.PerformClick()
		WaitFor(Function() Not main.telCon.IsConnected, 10)
	End Sub

	<Fact>
	Public Sub ToolbarConnectsFillsTheConsoleAndDisconnects()
		Dim main = GS.Connect()
		GS.Type("join Ann")
		WaitFor(Function() main.txtRawTelnet.Text.Contains("Player Ann joined the game"), 10)
		' The command chosen in the list goes before the typed text.
		main.cmbConsoleCommands.Text = "getgamepref"
		main.txtConsoleCommand.Text = "ServerMaxPlayerCount"
		main.btnConsoleCommandSend.PerformClick()
		WaitFor(Function() main.txtRawTelnet.Text.Contains("GamePref.ServerMaxPlayerCount = 8"), 10)
		ShowTabOf(main.btnConsoleClear)
		main.btnConsoleClear.PerformClick()
		Assert.Equal("", main.txtRawTelnet.Text)

		' Lines holding an entry of the ignore list (read at the start) are not shown, and scroll
		' lock holds the caret where it was.
		File.WriteAllText(GetRATDataFolder() & "\logIgnoreList.txt", "noisy line")
		ConsoleIgnoreList = ReadConsoleIgnoreList()
		main.tbConsoleScrollLock.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
		GS.Type("raw 2026-12-15T12:00:00 1.000 INF a noisy line")
		GS.Type("raw 2026-12-15T12:00:00 1.000 INF a quiet line")
		WaitFor(Function() main.txtRawTelnet.Text.Contains("INF a quiet line"), 10)
		Assert.DoesNotContain("noisy", main.txtRawTelnet.Text)
		Assert.Equal(0, main.txtRawTelnet.SelectionStart)
		main.tbConsoleScrollLock.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off

		main.cbServerConnection.PerformClick()
		WaitFor(Function() Not main.telCon.IsConnected, 10)
		Assert.True(Server.ManualDisconnect)
	End Sub

	<Fact>
	Public Sub WrongPasswordFailsAndALostLinkIsRestoredByTheStatusCheck()
		Dim main = GS.Connect()
		main.cbServerConnection.PerformClick()
		Server.Config.RemotePassword = "wrong"
		Dim user As New Timer With {.Interval = 200, .Enabled = True}
		AddHandler user.Tick, Sub()
								  For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Assembly IsNot GetType(frmMain).Assembly).ToList
									  box.Close()
								  Next
							  End Sub
		Dim login = Server.Connect(main.telCon)
		Done(login)
		user.Stop()
		Assert.False(login.Result)
		Assert.Contains("Telnet login to 127.0.0.1:" & GS.TelnetPort & " failed: Password incorrect", main.txtRATLog.Text)
		Assert.False(main.telCon.IsConnected)

		main = GS.Connect()
		GS.Stop()
		WaitFor(Function() Not main.telCon.IsConnected, 10)
		GS.Start()
		Server.ManualDisconnect = False
		Server.Config.RemoteAutoConnect = True
		Done(StatusChecks.TelnetConnection(main.telCon))
		Assert.True(main.telCon.IsConnected)
	End Sub

	<Fact>
	Public Sub ChatGoesBothWays()
		Dim main = GS.Connect()
		Join(main, "Cid")
		ShowTabOf(main.btnGameChatSend)
		main.txtGameChatInput.Text = "hello players"
		main.btnGameChatSend.PerformClick()
		WaitFor(Function() GS.Said("'Server': hello players"), 10)
		GS.Type("chat Cid hi there")
		WaitFor(Function() main.txtGameChat.Text.Contains("Cid: hi there"), 10)
	End Sub

	<Fact>
	Public Sub PlayersGridIsFilledFromTheWebApiAndKeptInTheDB()
		Dim main = GS.Connect()
		Join(main, "Dee")
		Assert.Equal("Online", Scalar("SELECT status FROM players WHERE player_name='Dee'"))

		' The player-list timer, made quicker, follows Dee's level and leaving.
		Dim listTimer = timers.RATInternalTimers("RATPLAYERLIST")
		listTimer.Interval = 500
		GS.Type("level Dee 7")
		WaitFor(Function() CStr(Row(main, "Dee").Cells("level").Value) = "7", 15)
		GS.Type("leave Dee")
		WaitFor(Function() Scalar("SELECT status FROM players WHERE player_name='Dee'") = "Offline", 15)
		listTimer.Interval = 30000
		' The web API still lists Dee, offline; the online players asked for leave Dee out.
		Assert.DoesNotContain("Dee", Done(WD.GetPlayers()).Result.Select(Function(p) p.name))
	End Sub

	<Fact>
	Public Sub APlayerRowWithoutPingOrLastSeenIsLoadedWithTheOthers()
		StartProgram()
		frmMain.ratDB.SqlCommand("INSERT INTO players (player_name, cross_id, status) VALUES ('Nil', 'EOS_Nil', 'Offline')", Nothing)
		Try
			AddPlayer("Noa")
			Assert.Equal("Nil", Players.GetPlayer("EOS_Nil").Info.Name)
			Assert.Equal("Noa", Players.GetPlayer("EOS_Noa").Info.Name)
		Finally
			frmMain.ratDB.SqlCommand("DELETE FROM players WHERE cross_id IN ('EOS_Nil', 'EOS_Noa'); DELETE FROM players_rat WHERE cross_id = 'EOS_Noa'", Nothing)
			Players.GetPlayers()
		End Try
	End Sub

	<Fact>
	Public Sub PlayerListShowsOnlineOfflineOrAllPagesAndKeepsItsLayout()
		Dim main = GS.Connect()
		Dim listTimer = timers.RATInternalTimers("RATPLAYERLIST")
		listTimer.Interval = 500
		Join(main, "Fay")
		Join(main, "Gus")
		GS.Type("leave Gus")
		WaitFor(Function() Scalar("SELECT status FROM players WHERE player_name='Gus'") = "Offline", 15)
		listTimer.Interval = 30000
		Dim shown = Function() String.Join(",", main.gridPlayers.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("status").Value)).Distinct.OrderBy(Function(x) x))
		main.cbDropDownPlayerFilter.SelectedIndex = 1
		Assert.Equal("Offline", shown())
		main.cbDropDownPlayerFilter.SelectedIndex = 2
		Assert.Equal("Offline,Online", shown())
		main.cbDropDownPlayerFilter.SelectedIndex = 0
		Assert.Equal("Online", shown())

		main.cbPlayerListPagingEnabled.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
		Assert.True(main.gridPlayers.EnablePaging AndAlso My.Settings.PlayerListPagingEnabled)
		main.cbPlayerListPagingEnabled.ToggleState = Telerik.WinControls.Enumerations.ToggleState.Off
		Dim layout = GetRATDataFolder() & "\players_layout.xml"
		Answering(DialogResult.OK, AddressOf main.cbarPlayerListLayoutSave.PerformClick)
		Assert.True(File.Exists(layout))
		Answering(DialogResult.OK, AddressOf main.cbPlayerListResetLayout.PerformClick)
		Assert.False(File.Exists(layout))
	End Sub

	<Fact>
	Public Sub KickFromThePlayerMenuAsksTheReasonAndTheStandInRemovesThePlayer()
		Dim main = GS.Connect()
		Join(main, "Ike")
		Dim user As New Timer With {.Interval = 100, .Enabled = True}
		AddHandler user.Tick, Sub()
								  For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Kick Player").ToList
									  box.Controls.OfType(Of TextBox).First.Text = "afk"
									  box.AcceptButton.PerformClick()
								  Next
							  End Sub
		main.ctxPlayerListKickPlayer.PerformClick()
		user.Stop()
		WaitFor(Function() GS.Said("('Ike') kicked by 'SERVER', reason: ""afk"""), 10)
	End Sub

	<Fact>
	Public Sub PingCheckStatsAndPositionLogsFollowThePlayerList()
		Dim main = GS.Connect()
		Dim attrs = {"ping_enabled", "ping_max_value", "ping_max_failures", "rat_player_positions_csv_enabled"}
		Dim before = attrs.Select(Function(a) modGroups.GetGroupAttr("DEFAULT", a)).ToList
		For i = 0 To 3
			modGroups.UpdateAttr("DEFAULT", attrs(i), {"true", "100", "0", "true"}(i))
		Next
		SetEvents({"Player Failed Ping Check", "", "say slow {player_name}"})
		Try
			GS.Type("join Hal 400")
			WaitFor(Function() GS.Said("slow Hal"), 15)
			WaitFor(Function() Directory.GetFiles(GetRATDataFolder() & "\logs", "*_playerpositions_*.csv").Any(Function(f) File.ReadAllText(f).Contains(",Hal,")), 10)

			GS.Type("level Hal 30")
			WaitFor(Function() GS.Said("made level 30"), 10)
			Done(Players.GetWDPlayers())
			Dim statsTimer = timers.RATInternalTimers("RATPLAYERSTATS")
			statsTimer.Interval = 500
			WaitFor(Function() gVars.GetGlobalVar("top_level_1_name") = "Hal", 15)
			statsTimer.Interval = 60000
		Finally
			SetEvents()
			For i = 0 To 3
				modGroups.UpdateAttr("DEFAULT", attrs(i), before(i))
			Next
		End Try
	End Sub

	<Fact>
	Public Sub ImportItemsReadsTheGamesItems()
		Dim main = StartProgram()
		Server.Config.ServerPath = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/GameServer/install"))
		Assert.Contains("Import Items", Answering(DialogResult.OK, Sub() main.miToolsImportItems.PerformClick()))
		Assert.Equal("1", Scalar("SELECT COUNT(*) FROM items WHERE item_name='gunHandgunT1Pistol'"))
	End Sub

	<Fact>
	Public Sub PlayerActionsAndTheBanDialogAreCarriedOutByTheStandIn()
		Dim main = GS.Connect()
		' The Tools menu's imports fill the toolbar's lists, from empty tables.
		frmMain.ratDB.SqlCommand("DELETE FROM buffs; DELETE FROM entities", Nothing)
		Assert.Equal({"Import Buffs", "Import Entities"}, Answering(DialogResult.OK, Sub()
																						 main.miToolsImportBuffs.PerformClick()
																						 WaitFor(Function() main.cbPlayersBuffList.Items.Count > 0, 20)
																						 main.miToolsImportEntities.PerformClick()
																						 WaitFor(Function() main.cbPlayersEntityList.Items.Count > 0, 20)
																					 End Sub))
		Join(main, "Eve")

		main.ctxPlayerListKillPlayer.PerformClick()
		WaitFor(Function() GS.Said("Player 'Eve' died"), 10)
		main.cbPlayersBuffList.SelectedIndex = 0
		main.cbPlayersMenuBuffAdd.PerformClick()
		WaitFor(Function() GS.Said("given to player Eve"), 10)
		main.cbPlayersMenuBuffRemove.PerformClick()
		WaitFor(Function() GS.Said("removed from player Eve"), 10)
		main.cbPlayersEntityList.SelectedIndex = 0
		main.cbPlayersMenuSpawnEntity.PerformClick()
		main.cbPlayersMenuSpawnScouts.PerformClick()
		WaitFor(Function() GS.Said("Spawned zombieScreamer near Eve"), 10)
		main.cbPlayerKillAllZombies.PerformClick()
		WaitFor(Function() GS.Said("Killed 2 entities."), 10)

		Dim ban = My.MyProject.Forms.FrmAddBan
		ban.Show()
		ban.txtReason.Text = "griefing"
		ban.btnBan.PerformClick()
		WaitFor(Function() GS.Said("banned by 'SERVER' for 1 days, reason: ""griefing""") AndAlso GS.Said("Player kicked: " & main.GetSelectedPlayer.Info.CrossID), 10)
		ban.Close()
	End Sub

	<Fact>
	Public Sub PlayerMenuTeleportsUnbansSetsTheAdminLevelCopiesACellAndDeletesRatData()
		Dim main = GS.Connect()
		Join(main, "Jan")
		Join(main, "Kim")
		' A right-click on a player opens the menu on them: its teleport list offers the others.
		Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
		Dim rightClick = Function(name As String)
							 Dim button As New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0)
							 GetType(DataGridView).GetMethod("OnCellMouseDown", flags).Invoke(main.gridPlayers, {New DataGridViewCellMouseEventArgs(0, Row(main, name).Index, 1, 1, button)})
							 GetType(Control).GetMethod("OnMouseUp", flags).Invoke(main.gridPlayers, {button})
							 main.cntxMenuPlayerList.DropDown.Close()
							 Return main.ctxPlayerListTeleportToPlayer.Items.Cast(Of Telerik.WinControls.UI.RadMenuItem).Where(Function(i) i.Text = "Jan" OrElse i.Text = "Kim").ToList
						 End Function
		Assert.Equal({"Jan"}, rightClick("Kim").Select(Function(i) i.Text))
		rightClick("Jan").Single(Function(i) i.Text = "Kim").PerformClick()
		WaitFor(Function() GS.Said("Teleported Jan to"), 10)

		Dim jan = Players.GetPlayer("Jan")
		EditCell(main.gridPlayers, Row(main, "Jan"), "adminLevel", "100")
		WaitFor(Function() GS.Said($"{jan.Info.CrossID} added to the admin list with permission level 100"), 10)
		Assert.Equal("100", Scalar("SELECT admin_level FROM players WHERE player_name = 'Jan'"))

		Server.Send($"ban add {jan.Info.CrossID} 1 day test")
		main.gridPlayers.CurrentRow = Row(main, "Jan")
		Answering(DialogResult.Yes, AddressOf main.ctxPlayerListUnBan.PerformClick)
		WaitFor(Function() GS.Said($"Player '{jan.Info.CrossID}' unbanned by 'SERVER'"), 10)

		' Copy takes the cell the user last clicked.
		Dim cell As New DataGridViewCellEventArgs(main.gridPlayers.Columns("ip").Index, Row(main, "Jan").Index)
		GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.gridPlayers, {cell})
		main.ctxPlayerListCopyText.PerformClick()
		Assert.Equal(jan.Info.IP, Clipboard.GetText())

		main.gridPlayers.CurrentRow = Row(main, "Kim")
		Answering(DialogResult.Yes, AddressOf main.ctxPlayerListDeletePlayerData.PerformClick)
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM players WHERE player_name = 'Kim'"))
	End Sub

	<Fact>
	Public Sub WebTokenIsMadeAgainFromTheStatusBarAndClearedFromTheToolsMenu()
		Dim main = GS.Connect()
		' The timers that ask the web API wait meanwhile: a request between the old token's removal
		' and the new one's arrival is refused, and a refusal pauses the web API for a minute.
		Dim asking = {"RATGAMETIME", "RATPLAYERLIST"}.Select(Function(t) timers.RATInternalTimers(t)).Where(Function(t) t.Enabled).ToList
		asking.ForEach(Sub(t) t.Stop())
		Try
			Dim token = Function() GetGroupAttr("DEFAULT", "WebTokenAdminToken")
			Dim first = token()
			Assert.Equal({"Reset WebAPI Token"}, Answering(DialogResult.Yes, AddressOf main.lblSBWebAPI.PerformClick))
			Assert.NotEqual(first, token())
			WaitFor(Function() GS.Said("webtokens add RAT_WEBAPI_USER_7D2DRAT " & token()), 10)

			Dim second = token()
			Answering(DialogResult.OK, AddressOf main.menuToolsClearWebtoken.PerformClick)
			Assert.NotEqual(second, token())
			WaitFor(Function() GS.Said("webtokens add RAT_WEBAPI_USER_7D2DRAT " & token()), 10)
			Dim time = WD.GetTimeAndBloodmoon()
			Done(time)
			Assert.Contains("gameTime", time.Result)
		Finally
			asking.ForEach(Sub(t) t.Start())
		End Try
	End Sub

	<Fact>
	Public Sub GameTimeIsShownAndSetWithTheGameTimeDialog()
		Dim main = GS.Connect()
		Dim readTime = Sub()
						   Dim t = WD.GetTimeAndBloodmoon()
						   Done(t)
						   timers.SetGameTime(t.Result)
					   End Sub
		readTime()
		Dim dialog = My.MyProject.Forms.FrmGameTime
		dialog.Show()
		dialog.nudDay.Value = 3
		dialog.nudHour.Value = 2
		dialog.rdoPM.IsChecked = True
		dialog.nudMinute.Value = 30
		dialog.btnSetTime.PerformClick()
		WaitFor(Function() GS.Said("Set time to Day 3, 14:30"), 10)
		readTime()
		Assert.Contains("Day 3, 14:3", main.lblGameTime.Text)
	End Sub

	<Fact>
	Public Sub AfterThePlayerListRefreshTheMenuActsOnTheHighlightedPlayer()
		Dim main = GS.Connect()
		Join(main, "Lou")
		Dim shown = Join(main, "Mia")
		' All players are listed, so that the row the redraw leaves current is shown, whoever it is.
		main.cbDropDownPlayerFilter.SelectedIndex = 2
		' The player-list timer, made quicker, redraws the rows.
		Dim listTimer = timers.RATInternalTimers("RATPLAYERLIST")
		listTimer.Interval = 500
		WaitFor(Function() shown.DataGridView Is Nothing, 15)
		listTimer.Interval = 30000
		Dim highlighted = main.gridPlayers.SelectedRows.Single
		main.ctxPlayerListKillPlayer.PerformClick()
		WaitFor(Function() GS.Said($"Executing command 'kill EOS_{highlighted.Cells("crossId").Tag}'"), 10)
		main.cbDropDownPlayerFilter.SelectedIndex = 0
	End Sub

	<Fact>
	Public Sub ImportConsoleCommandsFromTheToolsMenuReadsTheShippedFileCopiedToTheDataFolder()
		Dim main = StartProgram()
		File.Copy(Path.Combine(Application.StartupPath, "support_files", "console_commands.json"), GetRATDataFolder() & "\console_commands.json", True)
		Assert.Contains("Import Console Commands", Answering(DialogResult.OK, Sub() main.miToolsImportConsoleCommands.PerformClick()))
		Assert.Equal("Shuts the server down", main.cmbConsoleCommands.Items.First(Function(i) i.Text = "shutdown").Tag)
	End Sub

End Class

''' <summary>Stops the stand-in when the tests of GameServerTests are done.</summary>
Public Class StandInStop
	Implements IDisposable
	Public Sub Dispose() Implements IDisposable.Dispose
		GameServerTests.GS.Stop()
		' The lines the program read last are shown before the UI loop stops: the telnet reader
		' hands each one to the window's thread and waits for it.
		Dim until = Now.AddSeconds(1)
		While Now < until
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		End While
	End Sub
End Class
