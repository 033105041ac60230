Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Telerik.WinControls.UI

''' <summary>The editor windows opened from the main window, and the rules they rest on.</summary>
Public Class WindowsTests

	Private Shared ReadOnly GS As New StandIn(withAllocs:=True)

	''' <summary>
	''' The program connected to this class's game-server stand-in (run with the Allocs mod, which
	''' serves inventories) with Bob online and selected in the players grid.
	''' </summary>
	Private Shared Function Connected() As frmMain
		If GS.Start() Then GS.Type("join Bob")
		Dim main = GS.Connect()
		' allocs read the host and port once, at the program's start (as after a restart).
		For Each setting In {("Host", "127.0.0.1"), ("Port", GS.WebPort.ToString)}
			GetType(Server).Assembly.GetType("RAT4.allocs").GetProperty(setting.Item1, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, setting.Item2)
		Next
		Dim list = Players.GetWDPlayers()
		WaitFor(Function() list.IsCompleted AndAlso main.gridPlayers.Rows.Count > 0, 20)
		main.gridPlayers.CurrentRow = main.gridPlayers.Rows.Cast(Of GridViewRowInfo).First(Function(r) CStr(r.Cells("playerName").Value) = "Bob")
		Return main
	End Function

	<Fact>
	Public Sub GroupEditorOpensAndEditsGroupsAttributesAndTheSetGroupMenu()
		Dim main = StartProgram()
		Dim f = Opened(New FrmGroupEditor)
		Assert.Equal("DEFAULT", f.txtGroupTag.Text)

		f.btnGroupNew.PerformClick()
		f.txtGroupName.Text = "VIP" : f.txtGroupTag.Text = "VIP"
		Assert.Contains("Save Player Group", Answering(DialogResult.OK, Sub() f.btnGroupSave.PerformClick()))
		f.lstGroups.SelectedItem = f.lstGroups.Items.Cast(Of ListViewDataItem).First(Function(i) i.Text = "VIP")
		Assert.Equal("VIP", f.txtGroupTag.Text)

		' A known attribute is saved when its field is left.
		f.pvAttribs.SelectedPage = f.pvTeleports
		f.spnTeleMaxDestinations.Focus()
		f.spnTeleMaxDestinations.Value = 5
		f.txtGroupDesc.Focus()
		WaitFor(Function() GetGroupAttr("VIP", "tele_max_destinations") = "5", 5)
		' A text the group does not hold itself, cleared: there is nothing of the group's to delete.
		f.txtTeleSaved.Focus()
		f.txtTeleSaved.Text = ""
		f.txtGroupDesc.Focus()
		Assert.Equal(GetGroupAttr("DEFAULT", "tele_saved_txt"), GetGroupAttr("VIP", "tele_saved_txt"))

		' A custom attribute is added, saved again with a new value, then deleted.
		f.pvAttribs.SelectedPage = f.pvCustom
		f.btnAttrNew.PerformClick()
		f.txtAttrName.Text = "Greeting" : f.txtAttrKey.Text = "greeting" : f.txtAttrValue.Text = "hi"
		Answering(DialogResult.OK, Sub() f.btnSaveCustomAttr.PerformClick())
		Assert.Equal("Greeting", f.lstAttrs.SelectedItem.Text)
		f.txtAttrValue.Text = "hello"
		Answering(DialogResult.OK, Sub() f.btnSaveCustomAttr.PerformClick())
		Assert.Equal("hello", GetGroupAttr("VIP", "greeting"))
		Assert.Equal("1", Scalar("SELECT COUNT(*) FROM group_attrs a JOIN groups g ON g.group_id = a.group_id WHERE g.group_tag = 'VIP' AND attr_key = 'greeting'"))
		Answering(DialogResult.Yes, Sub() f.btnAttrDelete.PerformClick())
		Assert.Equal(0, f.lstAttrs.Items.Count)

		main.ctxPlayerListSetGroup.PerformClick()
		Assert.Contains("VIP", main.ctxPlayerListSetGroup.Items.Select(Function(i) i.Text))
		f.Close()

		' Deleted: the group and its attributes go, and the menu no longer offers it.
		f = Opened(New FrmGroupEditor)
		f.lstGroups.SelectedItem = f.lstGroups.Items.Cast(Of ListViewDataItem).First(Function(i) i.Text = "VIP")
		Answering(DialogResult.Yes, Sub() f.btnGroupDelete.PerformClick())
		f.Close()
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM groups WHERE group_tag = 'VIP'"))
		' The submenu, opened by pointing at it, is not rebuilt.
		Assert.DoesNotContain("VIP", main.ctxPlayerListSetGroup.Items.Select(Function(i) i.Text))
	End Sub

	<Fact>
	Public Sub GroupAttributesFallBackToTheDefaultGroup()
		StartProgram()
		Dim g = SaveGroup(New _Groups With {.GName = "Fallback", .GTag = "FALLBACK"}, True)
		SaveAttr(New _GroupAttrs With {.AKey = "tele_wait_time", .AValue = "99"}, True, CInt(g.GId))
		Assert.Equal("99", GetGroupAttr("FALLBACK", "tele_wait_time"))
		Assert.Equal(GetGroupAttr("DEFAULT", "tele_max_destinations"), GetGroupAttr("fallback", "tele_max_destinations"))
		Assert.Equal("", GetGroupAttr("FALLBACK", "no_such_key"))
		DeleteGroup(g)
		' A player's group that is not (or no longer) in the DB reads the DEFAULT group's value.
		Assert.Equal(GetGroupAttr("DEFAULT", "tele_max_destinations"), GetGroupAttr("GONE", "tele_max_destinations"))
	End Sub

	<Fact>
	Public Sub AboutShowsTheVersionAndNetworkInfoTheLocalIP()
		StartProgram()
		Dim about = Opened(New FrmAbout)
		Assert.Contains(Application.ProductVersion, about.lblVersion.Text)
		' Under the runner, About reads the runner's assembly; run, it reads the program's, which is
		' named as the main window's title names it, with a version that fits the label.
		Dim info = Function(t As Type) GetType(FrmAbout).Assembly.GetCustomAttributes(t, False).Single
		Assert.Equal({"7D2D RAT", "7D2D RAT"}, {info(GetType(Reflection.AssemblyProductAttribute)).Product, info(GetType(Reflection.AssemblyTitleAttribute)).Title})
		Dim version = info(GetType(Reflection.AssemblyInformationalVersionAttribute)).InformationalVersion
		Assert.True(TextRenderer.MeasureText("Version " & version, about.lblVersion.Font).Width <= about.lblVersion.Width, version)
		about.Close()
		Dim net = Opened(New FrmNetworkInfo)
		WaitFor(Function() net.txtInfo.Text.Contains("Local IP: " & Utils.GetMyLocalIP()) AndAlso Not net.txtInfo.Text.Contains("Looking up"), 20)
		net.Close()
	End Sub

	<Fact>
	Public Sub GrabBagsAddEditAndDeleteBagsAndTheirItems()
		StartProgram()
		frmMain.ratDB.SqlCommand("INSERT INTO items (item_name, item_category, item_description, item_custom_icon) VALUES ('drinkJarBoiledWater', 'Food', '', ''), ('gunPistol', 'Weapon', '', '')", Nothing)
		Dim f = Opened(New FrmGrabBags)
		Dim before = f.gridBags.Rows.Count
		f.btnBagNew.PerformClick()
		Dim bag = f.gridBags.Rows.Cast(Of DataGridViewRow).Last(Function(r) r.Cells(f.gridBags.Columns("bagName").Index).Value = "New Bag")
		f.gridBags.CurrentRow = bag
		' Enabled first: a lone disabled bag is refused.
		EditCell(f.gridBags, bag, "bagEnabled", True)
		EditCell(f.gridBags, bag, "bagName", "Starter")
		Dim id = Scalar("SELECT id FROM gb_bags WHERE bag_name = 'Starter' AND enabled = 1")

		UserDoes(f.gridBags, "OnClick")
		For Each item In f.gridItems.Rows.Cast(Of DataGridViewRow).Where(Function(r) {"drinkJarBoiledWater", "gunPistol"}.Contains(CStr(r.Cells(0).Value)))
			f.gridItems.CurrentRow = item
			UserDoes(f.gridItems, "OnDoubleClick")
		Next
		Assert.Equal("2", Scalar($"SELECT COUNT(*) FROM gb_bag_items WHERE bag_id = {id} AND enabled = 1"))
		Dim water = f.gridBagContents.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(f.gridBagContents.Columns("itemCode").Index).Value = "drinkJarBoiledWater")
		f.gridBagContents.CurrentRow = water
		EditCell(f.gridBagContents, water, "itemQuantityMax", 3)
		Assert.Equal("3", Scalar($"SELECT quantity_max FROM gb_bag_items WHERE bag_id = {id} AND item_code = 'drinkJarBoiledWater'"))

		Answering(DialogResult.OK, Sub() f.btnItemDelete.PerformClick())
		Assert.Equal("1", Scalar($"SELECT COUNT(*) FROM gb_bag_items WHERE bag_id = {id}"))
		f.gridBags.CurrentRow = f.gridBags.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(f.gridBags.Columns("bagId").Index).Value.ToString = id)
		Answering(DialogResult.Yes, Sub() f.btnBagDelete.PerformClick())
		Assert.Equal(before, f.gridBags.Rows.Count)
		Assert.Equal("0", Scalar($"SELECT COUNT(*) FROM gb_bag_items WHERE bag_id = {id}"))
		f.Close()
	End Sub

	<Fact>
	Public Sub GrabBagItemsFollowTheirChanceAndTheDuplicateRule()
		StartProgram()
		Dim id = frmMain.ratDB.SqlCommand("INSERT INTO gb_bags (bag_name, bag_chance, enabled, is_excluded, group_name) VALUES ('Rules', 100, 1, 0, '')", Nothing)
		frmMain.ratDB.SqlCommand($"INSERT INTO gb_bag_items (bag_id, item_code, item_name, quality_min, quality_max, quantity_min, quantity_max, per_chance, enabled) VALUES ({id}, 'a', 'A', 1, 1, 2, 2, 100, 1), ({id}, 'b', 'B', 1, 1, 1, 1, 100, 1), ({id}, 'never', 'N', 1, 1, 1, 1, 0, 1), ({id}, 'off', 'O', 1, 1, 1, 1, 100, 0)", Nothing)
		Dim picks = modGrabBags.GetBagItems(id, 2, False)
		Assert.Equal({"a", "b"}, picks.Select(Function(i) i.ItemCode).OrderBy(Function(c) c).ToArray)
		Dim many = modGrabBags.GetBagItems(id, 30, True)
		Assert.Equal(30, many.Count)
		Assert.True(many.All(Function(i) i.ItemCode = "a" OrElse i.ItemCode = "b"))
		Assert.Equal("2", many.First(Function(i) i.ItemCode = "a").Quantity)
		' Once a and b are taken, only the chance-0 and the disabled item are left: the picks stop there.
		Dim rest = Task.Run(Function() modGrabBags.GetBagItems(id, 3, False))
		WaitFor(Function() rest.IsCompleted, 10)
		Assert.Equal(2, rest.Result.Count)
		frmMain.ratDB.SqlCommand($"DELETE FROM gb_bags WHERE id = {id}; DELETE FROM gb_bag_items WHERE bag_id = {id}", Nothing)
	End Sub

	<Fact>
	Public Sub InventoryTrackingSearchesByRadiusCleansTheViewAndExportsCsv()
		StartProgram()
		frmMain.ratDB.SqlCommand("INSERT INTO players (player_name, cross_id) VALUES ('Near', 'EOS_near'), ('Far', 'EOS_far')", Nothing)
		Dim ts = Utils.TimeToUnix(Now.AddMinutes(-5))
		For Each p In {("EOS_near", "100 64 200"), ("EOS_far", "1000 64 1000")}
			Dim pl As New Players._player
			pl.Info.CrossID = p.Item1 : pl.Info.Position = p.Item2
			For Each item In {"gunPistol", "drinkJarBoiledWater"}
				WritePlayerInventoryItem(pl, New Players._invItem With {.Name = item, .Count = 1, .Location = "bag"}, ts)
			Next
		Next

		Dim f = Opened(New FrmInventoryTracking)
		f.txtPosition.Text = "90 60 205"
		f.spnBlockRadius.Value = 50
		f.chkDisplayCleanView.Checked = True
		f.btnStartSearch.PerformClick()
		Dim names = f.gridInvItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(f.gridInvItems.Columns("player_name").Index).Value.ToString).ToList
		Assert.Equal({"Near", ""}, names)
		' 10 away along X, 5 along Z: the smaller is shown.
		Assert.Equal("5", f.gridInvItems.Rows(0).Cells(f.gridInvItems.Columns("distance").Index).Value.ToString)
		Assert.Equal({"Near"}, f.lstNearbyPlayers.Items.Select(Function(i) i.Text))

		Answering(DialogResult.No, Sub() f.btnExportToCSV.PerformClick())
		Dim csv = File.ReadAllLines(GetRATDataFolder() & "\player_inventory_history.csv")
		Assert.Equal(3, csv.Length)
		Assert.Contains("EOS_near", csv(1))
		f.Close()
	End Sub

	<Fact>
	Public Sub InventoryOfAPlayerWithNoPositionYetIsRecordedAtZero()
		StartProgram()
		frmMain.ratDB.SqlCommand("INSERT INTO players (player_name, cross_id) VALUES ('Fresh', 'EOS_fresh')", Nothing)
		Dim pl As New Players._player
		pl.Info.CrossID = "EOS_fresh" : pl.Info.Position = ""
		Assert.True(WritePlayerInventoryItem(pl, New Players._invItem With {.Name = "gunPistol", .Count = 1, .Location = "bag"}, Utils.TimeToUnix(Now.AddMinutes(-5))))
		Assert.Equal("0 0 0", Scalar("SELECT player_pos_x || ' ' || player_pos_y || ' ' || player_pos_z FROM inv_history WHERE cross_id = 'EOS_fresh'"))
	End Sub

	<Fact>
	Public Sub InventoryTrackingWithAnIncompletePositionSearchesOnTimeAlone()
		StartProgram()
		frmMain.ratDB.SqlCommand("INSERT INTO players (player_name, cross_id) VALUES ('Partial', 'EOS_partial')", Nothing)
		Dim pl As New Players._player
		pl.Info.CrossID = "EOS_partial" : pl.Info.Position = "-3000 64 -3000"
		WritePlayerInventoryItem(pl, New Players._invItem With {.Name = "gunPistol", .Count = 1, .Location = "bag"}, Utils.TimeToUnix(Now.AddMinutes(-5)))

		Dim f = Opened(New FrmInventoryTracking)
		f.txtPosition.Text = "100 64"
		f.chkDisplayCleanView.Checked = False
		f.btnStartSearch.PerformClick()
		Dim names = f.gridInvItems.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(f.gridInvItems.Columns("player_name").Index).Value))
		Assert.Contains("Partial", names)
		f.Close()
	End Sub

	<Fact>
	Public Sub ServerVotingSavesTheKey()
		StartProgram()
		Dim f = Opened(New FrmServerVoting)
		f.txtServerVoteAPIKey.Focus()
		f.txtServerVoteAPIKey.Text = "my-key"
		f.btnRefreshVotes.Focus()
		f.Close()
		Assert.Equal("my-key", Scalar("SELECT api_key FROM server_voting"))
	End Sub

	<Fact>
	Public Sub ServerVotingTellsTheErrorStatusOfTheSite()
		StartProgram()
		' The site refuses the key on every request.
		Dim site As New TcpListener(IPAddress.Loopback, 0)
		site.Start()
		ScriptTests.VotingSite.Port = CType(site.LocalEndpoint, IPEndPoint).Port
		WebRequest.RegisterPrefix("https://7daystodie-servers.com/", New ScriptTests.VotingSite)
		Task.Run(Sub()
					 While True
						 Using c = site.AcceptTcpClient(), r As New StreamReader(c.GetStream()), w As New StreamWriter(c.GetStream())
							 While r.ReadLine() <> "" : End While
							 w.Write("HTTP/1.1 403 Forbidden" & vbCrLf & "Content-Length: 11" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "invalid key")
						 End Using
					 End While
				 End Sub)
		Dim key = Server.Config.ServerVoting.APIKey
		Server.Config.ServerVoting.APIKey = "bad-key"
		Dim f As FrmServerVoting = Nothing
		Try
			' The voters are asked for when the period is first chosen and again with the votes.
			Assert.Equal(Enumerable.Repeat("7daystodie-servers.com Error", 3), Answering(DialogResult.OK, Sub() f = Opened(New FrmServerVoting)))
		Finally
			Server.Config.ServerVoting.APIKey = key
			If f IsNot Nothing Then f.txtServerVoteAPIKey.Text = key : f.Close()
			site.Stop()
		End Try
	End Sub

	<Fact>
	Public Sub MainWindowTrayThemesCloseAndNotify()
		Dim main = StartProgram()
		main.menuMainThemeRat4Dark.PerformClick()
		Assert.Equal("RAT4_dark", My.Settings.DefaultTheme)
		main.menuMainThemeRat4Light.PerformClick()
		Assert.Equal("rat4_light", Telerik.WinControls.ThemeResolutionService.ApplicationThemeName)

		' The close from the tray menu or File, Exit asks first; answered No, the program goes on
		' with its tray icon, and closing the window again only minimises.
		My.Settings.PromptOnRatClose = True
		Assert.Equal({"Shutdown RAT?"}, Answering(DialogResult.No, Sub() main.mnuNiCloseRAT.PerformClick()))
		Assert.Equal({"Shutdown RAT?"}, Answering(DialogResult.No, Sub() main.menuMainExit.PerformClick()))
		Assert.True(main.Visible AndAlso main.niMain.ShowTrayIcon)
		My.Settings.MinimizeOnClose = True
		My.Settings.PromptOnRatClose = False
		main.Close()
		WaitFor(Function() main.WindowState = FormWindowState.Minimized, 5)
		My.Settings.MinimizeOnClose = False
		My.Settings.PromptOnRatClose = True

		' The tray menu shows the window again; minimised with MinimizeToTray on, it goes to the
		' tray, stays the open main form that commands are sent through, and one click of the
		' tray menu brings it back.
		main.mnuNiShowRAT.PerformClick()
		WaitFor(Function() main.WindowState = FormWindowState.Normal, 5)
		My.Settings.MinimizeToTray = True
		main.WindowState = FormWindowState.Minimized
		WaitFor(Function() Not main.Visible AndAlso main.trayIcon.Visible, 5)
		Assert.Contains(main, Application.OpenForms.OfType(Of frmMain))
		main.mnuNiShowRAT.PerformClick()
		WaitFor(Function() main.Visible AndAlso main.WindowState = FormWindowState.Normal, 5)
		Dim settled = Now.AddSeconds(1)
		WaitFor(Function() Now > settled, 5)
		Assert.True(main.Visible AndAlso main.WindowState = FormWindowState.Normal)
		main.TopMost = False
		My.Settings.MinimizeToTray = False

		script.ProcessEventScript(New cev._event With {.Name = "notify", .Script = ".NOTIFY:RAT Says:Hello there"})
		WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(t) t.Text = "RAT Says"), 5)
	End Sub

	<Fact>
	Public Sub ToolsMenuResetsFlagsAndWindowsAndCleansTheDBOnlyWhenDisconnected()
		Dim main = Connected()
		frmMain.ratDB.SqlCommand("INSERT INTO countries (code) VALUES ('NZ')", Nothing)
		Answering(DialogResult.OK, AddressOf main.mnuToolsResetPlayerFlags.PerformClick)
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM countries"))
		My.Settings.windowLocationEvents = "10, 10"
		main.menuToolsResetWindows.PerformClick()
		Assert.Equal("", My.Settings.windowLocationEvents)

		Assert.Equal({"Database Cleanup"}, Answering(DialogResult.OK, AddressOf main.menuToolsCleanDatabase.PerformClick))
		main.cbServerConnection.PerformClick()
		WaitFor(Function() Not main.telCon.IsConnected, 10)
		main.menuToolsCleanDatabase.PerformClick()
		Assert.EndsWith("Database cleaned" & vbNewLine, main.txtRATLog.Text)
	End Sub

	<Fact>
	Public Sub DebugModeIsToggledFromTheHelpMenu()
		Dim main = StartProgram()
		main.mnuiMainHelpToggleDebugMode.PerformClick()
		Assert.Equal("true", GetGroupAttr("DEFAULT", "rat_debug"))
		Assert.Equal(Telerik.WinControls.ElementVisibility.Visible, main.cbarStripDebug.Visibility)
		main.mnuiMainHelpToggleDebugMode.PerformClick()
		Assert.False(Utils.isDebugMode)
	End Sub

	<Fact>
	Public Sub ScheduledEventsAreMadeInTheEditDialogAndKeptInTheScheduleFile()
		StartProgram()
		Dim f = Opened(New FrmScheduledEvents)
		Assert.Equal({"Local Server Restart", "Remote Server Restart", "Perform Commands"}, f.calScheduledEvents.Resources.Select(Function(r) r.Name))
		Dim user As New Timer With {.Interval = 100}
		AddHandler user.Tick, Sub()
								  For Each d In Application.OpenForms.OfType(Of Telerik.WinControls.UI.Scheduler.Dialogs.EditAppointmentDialog).ToList
									  user.Stop()
									  d.Controls("checkedCmbResource").Text = "Perform Commands"
									  d.Controls("textBoxDescription").Text = "say hello"
									  DirectCast(d.Controls("btnOK"), Button).PerformClick()
								  Next
							  End Sub
		user.Start()
		f.calScheduledEvents.Controls.OfType(Of ToolStrip).Single.Items(0).PerformClick()
		f.Close()
		Assert.True(File.Exists($"{GetRATDataFolder()}\{Server.Config.DisplayName}_schedule.dat"))

		f = Opened(New FrmScheduledEvents)
		Dim apt = f.calScheduledEvents.Appointments.Single
		Assert.Equal("New RAT Scheduled Event", apt.Summary)
		Assert.Equal("say hello", apt.Description)
		Assert.Equal("Perform Commands", f.calScheduledEvents.Resources.GetById(apt.ResourceId).Name)
		apt.ResourceId = Nothing
		f.Close()
	End Sub

	<Fact>
	Public Sub TheScheduleRoundTripsThroughTheICalendarFile()
		StartProgram()
		Dim saved As New RadScheduler
		saved.Resources.Add(New Resource("Local Server Restart", "Local Server Restart"))
		Dim apt As New Appointment(New DateTime(2030, 1, 2, 3, 4, 0), TimeSpan.FromMinutes(5), "Nightly; restart, 1", "RESTART=TRUE" & vbCrLf & "MINUTES=5") With {
			.StatusId = 3, .BackgroundId = 112, .RecurrenceRule = "FREQ=DAILY;INTERVAL=1", .ResourceId = New EventId("Local Server Restart")}
		saved.Appointments.Add(apt)
		scheduled_events.Export(saved, "roundtrip_schedule.dat")
		Dim loaded = scheduled_events.Import(New RadScheduler, "roundtrip_schedule.dat")
		Dim back = loaded.Appointments.Single
		Assert.Equal({apt.StartDateTime, apt.EndDateTime}, {back.StartDateTime, back.EndDateTime})
		Assert.Equal({apt.Summary, apt.Description, apt.RecurrenceRule}, {back.Summary, back.Description, back.RecurrenceRule})
		Assert.Equal({3, 112}, {back.StatusId, back.BackgroundId})
		Assert.Equal("Local Server Restart", loaded.Resources.GetById(back.ResourceId).Name)
	End Sub

	<Fact>
	Public Sub AScheduleWithoutTheStatusAndBackgroundPropertiesImports()
		StartProgram()
		File.WriteAllText(GetRATDataFolder() & "\other_schedule.dat", "BEGIN:VCALENDAR" & vbCrLf & "VERSION:2.0" & vbCrLf & "BEGIN:VEVENT" & vbCrLf & "UID:other-1" & vbCrLf &
			"DTSTART:20300102T030400" & vbCrLf & "DTEND:20300102T030900" & vbCrLf & "SUMMARY:From elsewhere" & vbCrLf & "END:VEVENT" & vbCrLf & "END:VCALENDAR" & vbCrLf)
		Dim loaded = scheduled_events.Import(New RadScheduler, "other_schedule.dat")
		Assert.Equal("From elsewhere", loaded.Appointments.Single.Summary)
	End Sub

	<Fact>
	Public Sub AScheduleFileThatFailsToImportKeepsTheEventsHeld()
		StartProgram()
		Dim held As New RadScheduler
		held.Appointments.Add(New Appointment(New DateTime(2030, 1, 2, 3, 4, 0), TimeSpan.FromMinutes(5), "Nightly", ""))
		File.WriteAllText(GetRATDataFolder() & "\corrupt_schedule.dat", "BEGIN:VCALENDAR" & vbCrLf & "BEGIN:VEVENT" & vbCrLf & "DTSTART:2030-01-02" & vbCrLf & "END:VEVENT" & vbCrLf & "END:VCALENDAR" & vbCrLf)
		Dim loaded = scheduled_events.Import(held, "corrupt_schedule.dat")
		Assert.Equal("Nightly", loaded.Appointments.Single.Summary)
	End Sub

	<Fact>
	Public Sub TheScheduleRunnerSendsTheCommandsOfAnEventDueNow()
		Dim main = Connected()
		Dim due As New Appointment(Now, TimeSpan.FromMinutes(1), "Hello", "say hello from the schedule") With {.ResourceId = New EventId("Perform Commands")}
		main.SEvents.Appointments.Add(due)
		Try
			scheduled_events.CheckForEvent()
			WaitFor(Function() GS.Said("'Server': hello from the schedule"), 10)
		Finally
			main.SEvents.Appointments.Remove(due)
		End Try
	End Sub

	<Fact>
	Public Sub PlayerInventoryShowsBagBeltAndEquipmentFromTheServer()
		Connected()
		Dim f = Opened(New FrmPlayerInventory)
		f.ddlPlayerName.SelectedIndex = f.ddlPlayerName.FindStringExact("Bob")
		WaitFor(Function() f.gridInventory2.Rows.Count > 0 AndAlso f.gridInventory.Rows.Count = 4, 10)
		Assert.Equal("12", f.gridInventory2.Rows(0).Cells(3).Value.ToString)
		Assert.Contains("shirt", f.gridInventory.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(4).Value)))
		f.Close()
	End Sub

	<Fact>
	Public Sub ItemSpawnerSendsTheChosenItemsThroughTheSpawnTemplates()
		Connected()
		frmMain.ratDB.SqlCommand("INSERT INTO items (item_name, item_category, item_description, item_custom_icon) VALUES ('gunRifle', 'Weapon', '', '')", Nothing)
		Dim f = Opened(New FrmItemSpawner)
		f.ddlPlayerName.SelectedIndex = f.ddlPlayerName.FindStringExact("Bob")
		Dim rifle = f.gridItems.Rows.Cast(Of GridViewRowInfo).First(Function(r) CStr(r.Cells("ItemKey").Value) = "gunRifle")
		rifle.Cells("count").Value = 2 : rifle.Cells("quality").Value = 4
		f.btnSpawnItems.PerformClick()
		Assert.Equal(1, f.gridItems.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible))
		f.btnSpawnItems.PerformClick()
		Dim bob = Players.GetPlayer("Bob")
		WaitFor(Function() GS.Said($"give {bob.Info.CrossID} gunRifle 2 4") AndAlso GS.Said("Items delivered to Bob."), 10)
		f.Close()
	End Sub

	<Fact>
	Public Sub InventoryCheckRecordsInventoriesAndRaisesBannedItemFound()
		Dim main = Connected()
		UpdateAttr("DEFAULT", "inventory_tracker_enabled", "true")
		UpdateAttr("DEFAULT", "banned_items_enabled", "true")
		UpdateAttr("DEFAULT", "banned_items_list", "foodCanChili")
		SetEvents({"Banned Item Found", "", "say banned {banned_item_name} {player_name}"})
		Try
			timers.RATInternalTimers("INVENTORYCHECK").Interval = 100
			timers.RATInternalTimers("INVENTORYCHECK").Enabled = True
			WaitFor(Function() Scalar("SELECT COUNT(*) FROM inv_history WHERE item_name = 'armorClothJacket' AND item_location = 'equipment'") <> "0", 10)
			WaitFor(Function() GS.Said("banned foodCanChili Bob"), 10)
		Finally
			SetEvents()
			timers.RATInternalTimers("INVENTORYCHECK").Enabled = False
			UpdateAttr("DEFAULT", "banned_items_enabled", "false")
		End Try

		' Nia, online here but unknown to the server, has no inventory there; Bob after her is still checked.
		AddPlayer("Nia", online:=True)
		Dim listed = Players.PlayerList.OrderBy(Function(kv) kv.Value.Info.Name <> "Nia").ToList
		Players.PlayerList.Clear()
		For Each kv In listed : Players.PlayerList.Add(kv.Key, kv.Value) : Next
		frmMain.ratDB.SqlCommand("DELETE FROM inv_history", Nothing)
		Done(RAT4.Security.InventoryCheck())
		Assert.NotEqual("0", Scalar("SELECT COUNT(*) FROM inv_history"))
	End Sub

	<Fact>
	Public Sub TheShutdownWindowGivesTheMainWindowBackWhenItCloses()
		Dim main = StartProgram()
		Dim user As New Timer With {.Interval = 100}
		AddHandler user.Tick, Sub()
								  For Each f In Application.OpenForms.OfType(Of FrmServerShutdownRestart).ToList
									  f.btnCancel.PerformClick()
								  Next
							  End Sub
		user.Start()
		main.cbarShutdownWindow.PerformClick()
		user.Stop()
		' Under Mono a modal window disables its owner's native window while it is shown.
		Dim xplat = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
		Assert.True(CBool(xplat.GetMethod("IsEnabled", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {main.Handle})))
	End Sub

	<Fact>
	Public Sub GrabBagsFirstEditOfANewBagUpdatesIt()
		StartProgram()
		frmMain.ratDB.SqlCommand("DELETE FROM gb_bags", Nothing)
		Dim f = Opened(New FrmGrabBags)
		f.btnBagNew.PerformClick()
		' The user ticks the new bag's Enabled box, the current cell.
		EditCell(f.gridBags, f.gridBags.Rows(0), "bagEnabled", True)
		f.Close()
		Assert.Equal("1 1", Scalar("SELECT COUNT(*) || ' ' || MAX(enabled) FROM gb_bags"))
	End Sub

	<Fact>
	Public Sub ItemsSpawnedFromThePlayerMenuShowWithTheirIconsInThePlayersInventory()
		Dim main = Connected()
		Dim serverPath = Server.Config.ServerPath
		Server.Config.ServerPath = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/GameServer/install"))
		frmMain.ratDB.SqlCommand("INSERT INTO items (item_name, item_category, item_description, item_custom_icon) VALUES ('gunHandgunT1Pistol', 'Weapon', '', '')", Nothing)
		Try
			main.ctxPlayerListSpawnItems.PerformClick()
			Dim spawner = My.MyProject.Forms.FrmItemSpawner
			Assert.Equal("Bob", spawner.ddlPlayerName.Text)
			Dim pistol = spawner.gridItems.Rows.Cast(Of GridViewRowInfo).First(Function(r) CStr(r.Cells("ItemKey").Value) = "gunHandgunT1Pistol")
			Assert.NotNull(pistol.Cells("itemImage").Value)
			pistol.Cells("count").Value = 1
			spawner.btnSpawnItems.PerformClick()
			spawner.btnSpawnItems.PerformClick()
			spawner.Close()
			WaitFor(Function() GS.Said("Gave 1 gunHandgunT1Pistol to Bob"), 10)

			main.ctxPlayerListVIewInventory.PerformClick()
			Dim inventory = My.MyProject.Forms.FrmPlayerInventory
			Assert.Equal("Bob", inventory.ddlPlayerName.Text)
			Dim bag = Function() inventory.gridInventory2.Rows.Cast(Of DataGridViewRow)
			WaitFor(Function() bag().Any(Function(r) CStr(r.Cells(2).Value) = GetLocalString("gunHandgunT1Pistol")), 10)
			Assert.All(bag(), Sub(r) Assert.NotNull(r.Cells(0).Value))
			inventory.Close()
		Finally
			Server.Config.ServerPath = serverPath
		End Try
	End Sub

End Class
