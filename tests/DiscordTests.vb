Imports System.IO

''' <summary>The Discord bot, from the program's start, on the stand-in guild in a temp folder.</summary>
Public Class DiscordTests
	Implements IDisposable

	Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "rat_discord_" & Guid.NewGuid().ToString("N"))
	Private ReadOnly added As New List(Of String)

	''' <summary>The program with the bot enabled on the stand-in guild, as set in the settings.</summary>
	Private Shared Function Program() As frmMain
		Dim main = StartProgram()
		If Environment.GetEnvironmentVariable("RAT_DISCORD_STANDIN") <> Folder Then
			Directory.CreateDirectory(Folder)
			File.WriteAllLines(Path.Combine(Folder, "guild.txt"), {"channel|general|501", "channel|admin|502", "role|Admin|5", "role|Member|1",
				"user|Alice|Member|1001", "user|Boss|Admin,Member|1002"})
			Environment.SetEnvironmentVariable("RAT_DISCORD_STANDIN", Folder)
			main.NewBot()
		End If
		With Server.Config.Discord : .Enabled = True : .BotName = "RATBot" : .BotToken = "secret" : End With
		main.SetToolBarItemStatus()
		Return main
	End Function

	''' <summary>Connected from the toolbar, with the channel list filled.</summary>
	Private Shared Function Connected() As frmMain
		Dim main = Program()
		If Not main.dBot.IsConnected Then main.cbarDiscordConnection.PerformClick()
		WaitFor(Function() main.dBot.IsConnected AndAlso Channels(main).Count = 2, 10)
		Return main
	End Function

	''' <summary>The channel names the list shows (its bound rows, which the stand-in's RadListControl.Items leaves out).</summary>
	Private Shared Function Channels(main As frmMain) As List(Of String)
		Dim list As ListBox = main.lstDiscordChannels
		Return list.Items.Cast(Of Object).Select(Function(i) list.GetItemText(i)).ToList()
	End Function

	Private Sub AddEvent(type As String, script As String, Optional conditions As String = "")
		Dim id = Guid.NewGuid().ToString()
		cev.EventList(id) = New cev._event With {.ID = id, .Name = "test " & type, .Type = type, .Enabled = True, .Script = script, .Parameters = conditions}
		added.Add(id)
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		For Each id In added
			cev.EventList.Remove(id)
		Next
	End Sub

	''' <summary>A message typed in the stand-in guild: "channel|user|text".</summary>
	Private Shared Sub Say(line As String)
		File.AppendAllText(Path.Combine(Folder, "inbox.txt"), line & vbLf)
	End Sub

	Private Shared Sub WaitOutbox(text As String)
		Dim outbox = Path.Combine(Folder, "outbox.txt")
		WaitFor(Function() File.Exists(outbox) AndAlso File.ReadAllText(outbox).Replace(vbCrLf, vbLf).Contains(text), 10)
	End Sub

	<Fact>
	Public Sub ToolbarConnectsAndDisconnectsWithChannelsAndGuildEvents()
		Dim main = Program()
		AddEvent("DISCORD CONNECTED", ".SVAR:guild:up")
		AddEvent("DISCORD DISCONNECTED", ".SVAR:guild:down")
		If main.dBot.IsConnected Then main.cbarDiscordConnection.PerformClick()
		WaitFor(Function() Not main.dBot.IsConnected, 10)

		main.cbarDiscordConnection.PerformClick()
		WaitFor(Function() CStr(cev.GetEventVar("guild")) = "up" AndAlso Channels(main).Count = 2, 10)
		Assert.Equal({"general", "admin"}, Channels(main))

		main.cbarDiscordConnection.PerformClick()
		WaitFor(Function() CStr(cev.GetEventVar("guild")) = "down", 10)
		Assert.False(main.dBot.IsConnected)
	End Sub

	''' <summary>Settings, Discord page, "Test Connection": its own bot comes up on the guild (the lights' images are blank placeholders, so the form's flag is read).</summary>
	<Fact>
	Public Sub SettingsTestConnectionConnectsWithTheToken()
		Dim main = Program()
		Dim clicked, success As Boolean, ticks As Integer
		Dim user As New Timer With {.Interval = 200}
		AddHandler user.Tick, Sub()
								  Dim settings = Application.OpenForms.OfType(Of frmSettings).FirstOrDefault()
								  If settings Is Nothing OrElse Not settings.Visible Then Return
								  ticks += 1 : If ticks > 150 Then settings.Close() ' no answer in 30 s
								  If Not clicked Then clicked = True : settings.btnDiscordTestConnection.PerformClick() : Return
								  Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Discord Test Connection")
								  If box Is Nothing Then Return
								  success = GetType(frmSettings).GetField("DiscordTestSuccess", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(settings)
								  box.Close() : settings.Close()
							  End Sub
		user.Start()
		main.RadMenuItemSettingsDiscord.PerformClick()
		user.Stop()
		Assert.True(success)
	End Sub

	<Fact>
	Public Sub ReconnectTimerConnectsAgainWhenAutoConnectIsOn()
		Dim main = Connected()
		Dim timer = RATInternalTimers("RATDISCORDRECONNECT")
		Done(main.DiscordDisconnect())
		WaitFor(Function() Not main.dBot.IsConnected, 10)
		Server.Config.Discord.AutoConnect = True
		timer.Interval = 100 : timer.Enabled = True
		Try
			WaitFor(Function() main.dBot.IsConnected, 10)
		Finally
			timer.Enabled = False : timer.Interval = 10000 : Server.Config.Discord.AutoConnect = False
		End Try
	End Sub

	<Fact>
	Public Sub ChatWindowSendsToTheSelectedChannelAndShowsOnlyItsMessages()
		Dim main = Connected()
		Say("general|Alice|hello from general")
		Say("admin|Boss|hello from admin")
		WaitFor(Function() main.gridDiscordChat.Rows.Count >= 2 AndAlso
			main.gridDiscordChat.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("chat_text").Value) = "hello from admin"), 10)

		main.mainTabs.SelectedPage = main.pvDiscordChat
		main.lstDiscordChannels.SelectedIndex = 1
		main.txtDiscordChatInput.Text = "hi admins"
		main.btnDiscordChatSend.PerformClick()
		WaitOutbox("#admin <RATBot> hi admins")
		Assert.Equal("", main.txtDiscordChatInput.Text)

		Say("admin|Boss|later in admin")
		Say("general|Alice|later in general")
		WaitFor(Function() main.gridDiscordChat.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("chat_text").Value) = "later in general") AndAlso Shown(main).Contains("later in admin"), 10)
		Assert.Contains("hello from admin", Shown(main))
		Assert.DoesNotContain("hello from general", Shown(main))
		Assert.DoesNotContain("later in general", Shown(main))
	End Sub

	Private Shared Function Shown(main As frmMain) As List(Of String)
		Application.DoEvents()
		Return main.gridDiscordChat.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("chat_text").Value)).ToList()
	End Function

	<Fact>
	Public Sub IncomingMessageRaisesDiscordPublicChatAndShowsInTheWindow()
		Dim main = Connected()
		AddEvent("Discord Public Chat", ".SVAR:heard:{discord_author} in {discord_channel} said {discord_content}")
		Say("general|Alice|anyone on?")
		WaitFor(Function() CStr(cev.GetEventVar("heard")) = "Alice in general said anyone on?", 10)
		Assert.Contains(main.gridDiscordChat.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("chat_name").Value) = "Alice" AndAlso CStr(r.Cells("chat_text").Value) = "anyone on?")
	End Sub

	''' <summary>A script line run by an event that a message from Alice raised, and what it sends.</summary>
	<Theory>
	<InlineData(".DSAY:general:hi {discord_author}", "#general <RATBot> hi Alice")>
	<InlineData(".DSAY:#admin:one|two", "#admin <RATBot> one" & vbLf & "    two")>
	<InlineData(".DEMBED:CHANNEL=admin|TITLE=News|FIELDS=a,b|VALUES=1,{discord_author}", "Title: News" & vbLf & "    a: 1" & vbLf & "    b: Alice")>
	<InlineData(".DSETSTATUS:the horde:WATCHING", "STATUS Watching: the horde")>
	<InlineData(".DPM:x:psst {discord_author}", "DM @Alice <RATBot> psst Alice")>
	Public Sub ScriptCommandSendsToDiscord(line As String, sent As String)
		Connected()
		AddEvent("Discord Public Chat", line, "STARTSWITH:!go")
		Say("general|Alice|!go")
		WaitOutbox(sent)
	End Sub

	<Fact>
	Public Sub DiscordWShowsTheLineInTheDiscordWindow()
		Dim main = Connected()
		AddEvent("DISCORDW TEST", ".DISCORDW:note for {player_name}")
		cev.ProcessEvent("DISCORDW TEST", "", AddPlayer("Wendy", online:=True))
		Assert.Contains(main.gridDiscordChat.Rows.Cast(Of DataGridViewRow), Function(r) CStr(r.Cells("chat_text").Value) = "note for Wendy" AndAlso CStr(r.Cells("chat_name").Value) = "RATBot")
	End Sub

	<Fact>
	Public Sub PlayersEmbedAndRawListTheOnlinePlayers()
		Connected()
		AddPlayer("Bob", 120, online:=True)
		AddEvent("Discord Public Chat", ".DPLAYERSEMBED:general:NAME,LEVEL,BALANCE:Red" & vbCrLf & ".DPLAYERSRAW:admin:{player_name} level {player_level} has {player_currency}", "STARTSWITH:!players")
		Say("general|Alice|!players")
		WaitOutbox("Name: Bob" & vbLf & "    Level: 7" & vbLf & "    Balance: 120")
		WaitOutbox("Bob level 7 has 120")
	End Sub

	<Fact>
	Public Sub PlayersRawListsAPlayerWithoutABankRow()
		Connected()
		AddPlayer("Cid", online:=True)
		frmMain.ratDB.SqlCommand("DELETE FROM players_rat WHERE cross_id = 'EOS_Cid'", Nothing)
		AddEvent("Discord Public Chat", ".DPLAYERSRAW:admin:{player_name} has {player_currency}.", "STARTSWITH:!bank")
		Say("general|Alice|!bank")
		WaitOutbox("Cid has .")
	End Sub

	''' <summary>CHECKDISCORDROLE for a player linked to Alice (Member, position 1) or Boss (Admin 5 and Member).</summary>
	<Theory>
	<InlineData("1001", ">=:Member", True)>
	<InlineData("1001", ">:Member", False)>
	<InlineData("1001", "<:Admin", True)>
	<InlineData("1001", "=:Admin", False)>
	<InlineData("1002", "=:Member", True)>
	<InlineData("1002", ">:Member", True)>
	Public Sub CheckDiscordRoleComparesTheLinkedUsersHighestRole(discordId As String, test As String, passes As Boolean)
		Connected()
		Dim p = AddPlayer("Rolf", online:=True)
		p.Info.DiscordLinkAccount = discordId
		Assert.Equal(passes, ConditionTests.Passes("CHECKDISCORDROLE:" & test, p:=p))
	End Sub

	<Fact>
	Public Sub DChannelLetsOnlyMessagesOfItsChannelThrough()
		Dim main = Connected()
		AddEvent("Discord Public Chat", ".SVAR:dch:{discord_channel}", "DCHANNEL:admin")
		cev.RemoveEventVar("dch")
		Say("general|Alice|where")
		WaitFor(Function() main.gridDiscordChat.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells("chat_text").Value) = "where"), 10)
		Assert.Null(cev.GetEventVar("dch"))
		Say("502|Boss|here")
		WaitFor(Function() CStr(cev.GetEventVar("dch")) = "admin", 10)
	End Sub

	''' <summary>
	''' "!link Lee" in Discord sends a code in game (DLINKREQUEST2GAME); the code, entered by Lee
	''' (DLINK), links Alice to Lee; another player cannot use it.
	''' </summary>
	<Fact>
	Public Sub LinkCodeLinksTheDiscordUserToTheRequestedPlayerOnly()
		Connected()
		Dim lee = AddPlayer("Lee", online:=True), other = AddPlayer("Olga", online:=True)
		AddEvent("Discord Public Chat", ".DLINKREQUEST2GAME:", "STARTSWITH:!link")
		AddEvent("DLINK TEST", ".DLINK:{code}")
		Say("general|Alice|!link Lee")
		WaitFor(Function() Scalar("SELECT COUNT(*) FROM discord_auth_requests WHERE requester_name = 'Alice' AND request_status = 'Pending'") = "1", 10)
		Dim code = Scalar("SELECT auth_code FROM discord_auth_requests WHERE player_cross_id = 'EOS_Lee'")
		Assert.Equal(code, cev.GetEventVar("discord_auth_code"))

		cev.SetEventVar("code", code)
		cev.ProcessEvent("DLINK TEST", "Olga", other)
		Assert.Equal("", Scalar("SELECT discord_linked_account FROM players WHERE player_name = 'Olga'"))
		cev.ProcessEvent("DLINK TEST", "Lee", lee)
		Assert.Equal("1001", Scalar("SELECT discord_linked_account FROM players WHERE player_name = 'Lee'"))
		Assert.Equal("Approved", Scalar("SELECT request_status FROM discord_auth_requests WHERE auth_code = '" & code & "'"))
	End Sub

	<Fact>
	Public Sub LinkRequestFromDiscordForAnAbsentPlayerAnswersByDirectMessage()
		Connected()
		AddEvent("Discord Public Chat", ".DLINKREQUEST2DISCORD:" & vbCrLf & ".SVAR:asker:{discord_author_id}" & vbCrLf & ".DLINKREQUEST2GAME:", "STARTSWITH:!link")
		Say("general|Alice|!link Nobody")
		WaitOutbox("DM @Alice <RATBot> That player is not in game.")
		Assert.Equal("Alice#0000", cev.GetEventVar("asker"))
	End Sub

End Class
