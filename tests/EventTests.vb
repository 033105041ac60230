Imports System.Collections.Concurrent
Imports System.Net
Imports System.Net.Sockets

''' <summary>The event engine: log lines and the program raise event types, and the events of a type run.</summary>
Public Class EventTests
	Implements IDisposable

	Public Sub Dispose() Implements IDisposable.Dispose
		SetEvents()
	End Sub

	<Fact>
	Public Sub ChatLineRunsItsEventsWithThePlayerAndTheNumberedArguments()
		AddPlayer("Bob")
		SetEvents({"Player Public Chat", "STARTSWITH:/where", ".SVAR:got:{player_name} {0} {1} {2}"},
				  {"Player Party Chat", "", ".SVAR:party:ran"})
		cev.RemoveEventVar("party")
		Chat("Bob", "/where is home")
		Assert.Equal("Bob /where is home", cev.GetEventVar("got"))
		Assert.Null(cev.GetEventVar("party"))
	End Sub

	<Fact>
	Public Sub ProcessEventRunsTheEnabledEventsOfTheTypeInOrder()
		StartProgram()
		SetEvents({"RAT Connected", "", ".SVAR:trail:{trail}2", "2"}, {"RAT Connected", "", ".SVAR:trail:{trail}1", "1"},
				  {"RAT Connected", "", ".SVAR:trail:{trail}X", "0", "0"}, {"Server Up", "", ".SVAR:trail:{trail}U"})
		cev.SetEventVar("trail", "")
		Done(cev.ProcessEvent("rat connected"))
		Assert.Equal("12", cev.GetEventVar("trail"))
	End Sub

	<Theory>
	<InlineData("INF Player connected, entityid=171, name=Bob, steamid=Steam_1, ip=1.2.3.4", "Player Connected")>
	<InlineData("INF RequestToEnterGame: EOS_1/Bob", "Player Connecting")>
	<InlineData("INF Server: Player Bob joined the game", "Player New Connected")>
	<InlineData("GMSG: Player 'Bob' died", "Player Died")>
	<InlineData("GMSG: Player 'Bob' killed by 'Al'", "Player Killed Player")>
	<InlineData("INF Spawned supply crate at (1, 2, 3)", "Airdrop Spawned")>
	<InlineData("INF (RATB)Party:Player:Bob: hi", "Player Party Chat,Player Any Chat")>
	<InlineData("INF Player disconnected: EntityID=171, PltfmId='Steam_1', CrossId='EOS_1', OwnerID='Steam_1', PlayerName='Bob'", "Player Disconnected")>
	<InlineData("INF PlayerSpawnedInWorld (reason: JoinMultiplayer, position: 1, 2, 3): EntityID=171, PltfmId='Steam_1', CrossId='EOS_1', OwnerID='Steam_1', PlayerName='Bob'", "Player Spawn Join")>
	<InlineData("INF PlayerSpawnedInWorld (reason: Died, position: 1, 2, 3): EntityID=171", "Player Spawn Died")>
	<InlineData("INF PlayerSpawnedInWorld (reason: Teleport, position: 1, 2, 3): EntityID=171", "Player Spawn Teleport")>
	<InlineData("INF GMSG: Player 'EOS_1' banned by 'SERVER' for 1 days, reason: ""x"" from client '-1'", "Player Banned")>
	<InlineData("INF Player 'EOS_1' unbanned by 'SERVER' from client '-1'", "Player Unbanned")>
	<InlineData("INF [Admin] Player kicked: EOS_1 ('Bob') kicked by 'SERVER', reason: ""x"" from client '-1'", "Player Kicked")>
	<InlineData("INF GMSG: Player 'Bob' denied command 'x' from client 'EOS_1'", "Player Denied Command")>
	<InlineData("INF [CPM] playerLeveled: Bob (EOS_1) made level 5 (was 4)", "Player Leveled")>
	<InlineData("INF [CPM] entityKilled: Bob (EOS_1) killed zombie zombieBoe with meleeToolStoneAxe", "Player Killed Zombie")>
	<InlineData("INF [CPM] entityKilled: Bob (EOS_1) killed animal animalStag with meleeToolStoneAxe", "Player Killed Animal")>
	<InlineData("INF Chat (from 'EOS_1', entity id '171', to 'Global'): 'Bob': hi", "")>
	Public Sub ParserMapsLogLinesToEventTypes(line As String, types As String)
		StartProgram()
		Dim found = Done(GS_Parser.ParseMessage(line)).Result
		Assert.Equal(types, String.Join(",", CType(found("TYPES"), List(Of String))))
	End Sub

	<Fact>
	Public Sub EventsRaisedByTheProgramReachTheirEvents()
		StartProgram()
		SetEvents({"Timer Tick", "TIMER:GENERIC1MINTIMER", ".SVAR:tick:{RAT_MESSAGE}"},
				  {"Player Failed Ping Check", "", ".SVAR:pingfail:{player_name}"})
		Dim tick As Timer = timers.RATInternalTimers("GENERIC1MINTIMER")
		GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tick, {EventArgs.Empty})
		Assert.Equal("GENERIC1MINTIMER", cev.GetEventVar("tick"))
		Dim p = AddPlayer("Laggy")
		Done(cev.ProcessEvent("PLAYER FAILED PING CHECK", "", p))
		Assert.Equal("Laggy", cev.GetEventVar("pingfail"))
	End Sub

	<Fact>
	Public Sub EditorSavesAndDeletesEventsAndGlobalVarsWindowListsThem()
		StartProgram()
		Using f As New FrmEventEditor
			f.Show()
			f.btnNew.PerformClick()
			f.txtName.Text = "Bank" : f.cmbType.Text = "Player Public Chat"
			f.txtConditionals.Text = "STARTSWITH:/bank" & vbLf & "COOLDOWN:1M" : f.txtScript.Text = ".BANKBALANCE:{player_name}"
			f.btnSave.PerformClick()
			Dim saved = cev.EventList.Values.Single(Function(e) e.Name = "Bank")
			Assert.Equal(".BANKBALANCE:{player_name}", saved.Script)
			Assert.Equal("STARTSWITH:/bank" & vbCrLf & "COOLDOWN:1M", saved.Parameters)
			Assert.True(saved.Enabled)
			Answering(DialogResult.Yes, AddressOf f.btnDelete.PerformClick)
			Assert.DoesNotContain(cev.EventList.Values, Function(e) e.Name = "Bank")
		End Using
		gVars.SetCGlobalVar("shown_cvar", "42")
		Using g As New frmGlobalVars
			g.Show()
			Assert.Contains(g.gridVars.Rows.Cast(Of Telerik.WinControls.UI.GridViewRowInfo), Function(r) r.Cells("name").Value = "shown_cvar" AndAlso r.Cells("value").Value = "42")
		End Using
	End Sub

	<Fact>
	Public Sub ExportedEventsImportWithSkipPrefixAndOverwrite()
		StartProgram()
		SetEvents({"Server Up", "", "say up"}, {"Server Down", "", "say down"})
		Dim file As String = IO.Path.GetTempFileName()
		Using f As New frmEventImportExport
			f.Show()
			For Each r In f.gridExportEvents.Rows.Cast(Of DataGridViewRow).Where(Function(x) CStr(x.Cells(1).Value).StartsWith("T "))
				r.Selected = True
			Next
			f.txtExportFilename.Text = file
			Answering(DialogResult.OK, AddressOf f.btnExportEvents.PerformClick)
			f.pvImportExport.SelectedPage = f.pvImport
			f.txtImportFilename.Text = file
			f.GetType.GetMethod("txtImportFilename_LostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
			For Each mode In {f.rdoDuplicateSkip, f.rdoDuplicatePrefix, f.rdoDuplicateOverwrite}
				mode.IsChecked = True
				For Each r As DataGridViewRow In f.gridImportEvents.Rows : r.Selected = True : Next
				Answering(DialogResult.OK, AddressOf f.btnImportSelectedEvents.PerformClick)
				cev.GetEvents()
			Next
		End Using
		' Skip adds nothing, prefix adds "(IMPORT) T Server Up", overwrite replaces the originals.
		Dim names = cev.EventList.Values.Where(Function(e) e.Source = "Test").Select(Function(e) e.Name).OrderBy(Function(n) n).ToList
		Assert.Equal({"(IMPORT) T Server Down", "(IMPORT) T Server Up", "T Server Down", "T Server Up"}, names)
	End Sub

End Class

''' <summary>Players, test events, chat lines and the commands the program sends, for the event, script and condition tests.</summary>
Friend Module EventTestHelpers
	Private listener As TcpListener
	Private ReadOnly received As New ConcurrentQueue(Of String)

	''' <summary>Replaces the test events with these: type, conditionals, script, [order], [enabled].</summary>
	Friend Sub SetEvents(ParamArray events As String()())
		frmMain.ratDB.SqlCommand("DELETE FROM events WHERE source = 'Test'", New Dictionary(Of String, Object))
		For Each e In events
			Dim p As New Dictionary(Of String, Object) From {{"enabled", If(e.Length > 4, e(4), "1")}, {"name", "T " & e(0)}, {"type", e(0)},
				{"parameters", e(1)}, {"script", e(2)}, {"source", "Test"}, {"event_order", If(e.Length > 3, e(3), "0")}}
			frmMain.ratDB.SqlCommand(frmMain.ratDB.SqlCommandTextBuilder("INSERT", "events", p, ""), p)
		Next
		cev.GetEvents()
	End Sub

	''' <summary>The player says the text in global chat, as the game's log line reaches the parser.</summary>
	Friend Sub Chat(name As String, text As String)
		Done(GS_Parser.ParseMessage($"2026-12-15T12:00:00 100.000 INF (RATB)Global:Player:{name}: {text}"))
	End Sub

	''' <summary>Connects the program's telnet to a local listener that accepts the login and keeps each line sent.</summary>
	Friend Sub ConnectTelnet()
		StartProgram()
		If listener Is Nothing Then
			listener = New TcpListener(IPAddress.Loopback, 0)
			listener.Start()
			Task.Run(Sub()
						 While True
							 Using c = listener.AcceptTcpClient(), s = c.GetStream(), r As New IO.StreamReader(s), w As New IO.StreamWriter(s) With {.AutoFlush = True}
								 w.Write("Please enter password:" & vbCrLf) : r.ReadLine() : w.Write("Logon successful." & vbCrLf)
								 Dim line = r.ReadLine()
								 While line IsNot Nothing : received.Enqueue(line) : line = r.ReadLine() : End While
							 End Using
						 End While
					 End Sub)
		End If
		Dim main = StartProgram()
		Dim port = CStr(CType(listener.LocalEndpoint, IPEndPoint).Port)
		If main.telCon.IsConnected AndAlso main.telCon.Port = port Then Exit Sub
		main.telCon.disconnect()
		main.telCon.Host = "127.0.0.1"
		main.telCon.Port = port
		Assert.True(Done(main.telCon.connect()).Result)
		Sent()
	End Sub

	Friend Sub DisconnectTelnet()
		If listener IsNot Nothing AndAlso StartProgram().telCon.Port = CStr(CType(listener.LocalEndpoint, IPEndPoint).Port) Then StartProgram().telCon.disconnect()
	End Sub

	''' <summary>The lines the program sent since the last call.</summary>
	Friend Function Sent() As List(Of String)
		Dim until = Now.AddMilliseconds(300)
		While Now < until : Application.DoEvents() : Threading.Thread.Sleep(20) : End While
		Dim lines As New List(Of String), line As String = Nothing
		While received.TryDequeue(line) : lines.Add(line) : End While
		Return lines
	End Function
End Module
