''' <summary>The dot-commands of event scripts, and the console commands they send to the game server.</summary>
Public Class ScriptTests
	Implements IDisposable

	''' <summary>The program's telnet and events are left as the other tests expect them.</summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		SetEvents()
		DisconnectTelnet()
	End Sub

	''' <summary>Runs the script as an event of the player, with the given chat words as arguments 1, 2…; returns what was sent.</summary>
	Private Function Run(text As String, p As Players._player, ParamArray args As String()) As List(Of String)
		ConnectTelnet()
		cev.RemoveEventVar("chat_content")
		For i = 0 To args.Length - 1 : cev.SetEventVar(CStr(i + 1), args(i)) : Next
		script.ProcessEventScript(New cev._event With {.Name = "T script", .Script = text, .PlayerInfo = p})
		Return Sent().Select(Function(l) l.Trim).ToList
	End Function

	<Fact>
	Public Sub PlayerAsksTheBankForTheBalanceInChat()
		SetEvents({"Player Public Chat", "STARTSWITH:/bank", ".BANKBALANCE:{player_name}"})
		AddPlayer("Bob", 120)
		ConnectTelnet()
		Chat("Bob", "/bank")
		Assert.Contains("say ""Bob, your bank balance is 120.""", Sent())
	End Sub

	<Fact>
	Public Sub BankModifyTransferAndWithdrawKeepTheBalances()
		Dim ann = AddPlayer("Ann", 100), cy = AddPlayer("Cy", 10)
		Assert.Contains("say ""Ann, your bank balance is now 150.""", Run(".BANKMODIFY:Ann:50:true", ann))
		Run(".BANKMODIFY:Ann:2@15", ann)                       ' a purchase of 2 at 15
		Run(".BANKTRANSFER:Ann:20:false:Cy", ann)
		Assert.Contains("say ""Ann, you do not have enough funds. Balance: 100.""", Run(".BANKWITHDRAW:Ann:500", ann))
		Assert.Contains("give EOS_Ann casinoCoin 40", Run(".BANKWITHDRAW:Ann:40", ann))
		Assert.Equal("60", Scalar("SELECT bank_balance FROM players_rat WHERE cross_id = 'EOS_Ann'"))
		Assert.Equal("30", Scalar("SELECT bank_balance FROM players_rat WHERE cross_id = 'EOS_Cy'"))
		' A count@cost price before the message flag, and before a payee.
		Run(".BANKMODIFY:Ann:2@5:false", ann)
		Run(".BANKTRANSFER:Ann:1@20:false:Cy", ann)
		Assert.Equal("30", Scalar("SELECT bank_balance FROM players_rat WHERE cross_id = 'EOS_Ann'"))
		Assert.Equal("50", Scalar("SELECT bank_balance FROM players_rat WHERE cross_id = 'EOS_Cy'"))
	End Sub

	<Fact>
	Public Sub PlayerSavesATeleportAndIsMovedBackToIt()
		SetEvents({"Player Public Chat", "ISVAR:{0}:=:/settele", ".ADDTELEPORT:"}, {"Player Public Chat", "ISVAR:{0}:=:/tele", ".TELEPORT:"},
				  {"Player Public Chat", "ISVAR:{0}:=:/teles", ".LISTTELEPORTS:"}, {"Player Public Chat", "ISVAR:{0}:=:/unsettele", ".REMOVETELEPORT:"})
		AddPlayer("Dana")
		ConnectTelnet()
		Chat("Dana", "/settele home")
		Assert.Contains("say ""Teleport home saved at 10 20 30.""", Sent())
		Chat("Dana", "/tele home")
		Assert.Contains("teleportplayer EOS_Dana 10 20 30", Sent())
		Chat("Dana", "/teles")
		Assert.Contains("say ""home: 10 20 30""", Sent())
		Chat("Dana", "/unsettele home")
		Assert.Contains("say ""Teleport home deleted.""", Sent())
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM teleport_dests WHERE cross_id = 'EOS_Dana'"))
	End Sub

	<Fact>
	Public Sub TeleportsKeepTheLimitAndTheWaitAndAdminsSeeAndRemoveThem()
		Dim eve = AddPlayer("Eve")
		For Each name In {"a", "b", "c"} : Run(".ADDTELEPORT:", eve, name) : Next
		Assert.Contains("say ""Eve, you already have 3 teleports.""", Run(".ADDTELEPORT:", eve, "d"))
		Assert.Contains("say ""Teleport A saved at 10 20 30.""", Run(".ADDTELEPORT:", eve, "A"))
		Assert.Contains("teleportplayer EOS_Eve 10 20 30", Run(".TELEPORT:", eve, "a"))
		Assert.Contains("say ""Eve, wait 5 more minutes to teleport.""", Run(".TELEPORT:", eve, "b"))
		Run(".RESETLASTTELEPORT:", eve)
		Assert.Contains("teleportplayer EOS_Eve 10 20 30", Run(".TELEPORT:", eve, "b"))
		Dim admin = AddPlayer("Ada")
		Assert.Contains("say ""c: 10 20 30""", Run(".ADMINLISTTELEPORTS:", admin, "Eve"))
		Assert.Contains("say ""Teleport c deleted.""", Run(".ADMINREMOVETELEPORT:", admin, "Eve", "c"))
		Assert.Equal("2", Scalar("SELECT COUNT(*) FROM teleport_dests WHERE cross_id = 'EOS_Eve'"))
	End Sub

	<Fact>
	Public Sub ATeleportSavedAgainInOtherLetterCaseKeepsTheNewPosition()
		Dim kit = AddPlayer("Kit")
		Run(".ADDTELEPORT:", kit, "home")
		kit.Info.Position = "40 50 60"
		Run(".ADDTELEPORT:", kit, "HOME")
		Assert.Contains("teleportplayer EOS_Kit 40 50 60", Run(".TELEPORT:", kit, "home"))
	End Sub

	<Fact>
	Public Sub VariablesGlobalVariablesAndConsoleLines()
		Dim fay = AddPlayer("Fay")
		Dim lines = Run(".SVAR:greet:hi {player_name}" & vbCrLf & ".GSVAR:motd:welcome {greet}" & vbCrLf & ".LISTVARS" & vbCrLf &
						".CVAR:greet" & vbCrLf & "# not sent" & vbCrLf & "say ""{motd}""", fay)
		Assert.Equal({"say ""welcome hi Fay"""}, lines)
		Assert.Null(cev.GetEventVar("greet"))
		Assert.Contains("greet", CStr(cev.GetEventVar("vars")).Split(","c))
		Run(".GCVAR:motd", fay)
		Assert.False(gVars.globalCVars.ContainsKey("motd"))
	End Sub

	<Fact>
	Public Sub SeenPlayerAnswersWithTheLastVisitOrNever()
		SetEvents({"Player Public Chat", "ISVAR:{0}:=:/seen", ".SEENPLAYER:SAY:||{seen_name} was seen {seen_time}||{seen_name} was never seen"})
		AddPlayer("Gus")
		ConnectTelnet()
		Chat("Gus", "/seen Gus")
		Assert.Contains(Sent(), Function(l) l.StartsWith("say ""Gus was seen "))
		Chat("Gus", "/seen Nobody")
		Assert.Contains("say ""Nobody was never seen""", Sent())
	End Sub

	<Fact>
	Public Sub UtilityCommandsSetTheirVariables()
		Run(".RANDOMARRAY:pick:x,y" & vbCrLf & ".RANDOMNUMBER:5,5:n" & vbCrLf & ".CALC:sum:2*{n}+1" & vbCrLf & ".MATCH:m:\d+||abc123" & vbCrLf &
			".SHELL:echo hi {player_name}", AddPlayer("Hal"))
		Assert.Contains(CStr(cev.GetEventVar("pick")), {"x", "y"})
		Assert.Equal("11", CStr(cev.GetEventVar("sum")))
		Assert.Equal("123", cev.GetEventVar("m"))
		WaitFor(Function() CStr(cev.GetEventVar("shell_response")) = "hi Hal", 10)
		' A token's text stays one argument, spaces and all.
		Run(".SHELL:printf [%s] {player_name}", AddPlayer("Al Bo"))
		WaitFor(Function() CStr(cev.GetEventVar("shell_response")) = "[Al Bo]", 10)
	End Sub

	<Fact>
	Public Sub IsInAreaSendsItsMessageToThePlayer()
		Dim jo = AddPlayer("Jo")
		cev.SetEventVar("player_steamid", jo.Info.SteamID)
		Assert.Contains("pm ""Jo"" ""Welcome to the arena""", Run(".ISINAREA:PM:Welcome to the arena", jo))
	End Sub

	<Fact>
	Public Sub SetGroupChatWindowAndGrabBags()
		Dim ivy = AddPlayer("Ivy")
		Dim p As New Dictionary(Of String, Object) From {{"bag_name", "Starter"}, {"bag_chance", 100}, {"enabled", 1}, {"is_excluded", 0}, {"group_name", ""}}
		frmMain.ratDB.SqlCommand("DELETE FROM gb_bags; DELETE FROM gb_bag_items", New Dictionary(Of String, Object))
		Dim bag = frmMain.ratDB.SqlCommand(frmMain.ratDB.SqlCommandTextBuilder("INSERT", "gb_bags", p, ""), p)
		p = New Dictionary(Of String, Object) From {{"bag_id", bag}, {"item_code", "apple"}, {"item_name", "Apple"}, {"quality_min", 1}, {"quality_max", 1},
			{"quantity_min", 2}, {"quantity_max", 2}, {"per_chance", 100}, {"enabled", 1}}
		frmMain.ratDB.SqlCommand(frmMain.ratDB.SqlCommandTextBuilder("INSERT", "gb_bag_items", p, ""), p)
		For Each line In {".GETGRABBAG:{player_name}:starter:1", ".GETRANDOMGRABBAG:{player_name}:1"}
			Assert.Equal({"say ""Ivy, here is your grab bag:""", "say ""Apple x2""", "give EOS_Ivy apple 2", "say ""Enjoy, Ivy!"""}, Run(line, ivy))
		Next
		Run(".SETGROUP:{player_name}:VIP" & vbCrLf & ".CHATW:{player_name} got a bag", ivy)
		Assert.Equal("VIP", Scalar("SELECT group_name FROM players WHERE cross_id = 'EOS_Ivy'"))
		Assert.Contains("Ivy got a bag", StartProgram().txtGameChat.Text)
	End Sub

	''' <summary>The voting site's requests go to a local listener on this port.</summary>
	Friend Class VotingSite
		Implements Net.IWebRequestCreate
		Friend Shared Port As Integer
		Public Function Create(uri As Uri) As Net.WebRequest Implements Net.IWebRequestCreate.Create
			Return Net.WebRequest.CreateDefault(New Uri($"http://127.0.0.1:{Port}/"))
		End Function
	End Class

	<Fact>
	Public Sub ServerVoteClaimTrueKeepsTheClaimSingle()
		Dim joy = AddPlayer("Joy")
		Dim p As New Dictionary(Of String, Object) From {{"bag_name", "Vote"}, {"bag_chance", 100}, {"enabled", 1}, {"is_excluded", 0}, {"group_name", ""}}
		Dim bag = frmMain.ratDB.SqlCommand(frmMain.ratDB.SqlCommandTextBuilder("INSERT", "gb_bags", p, ""), p)
		p = New Dictionary(Of String, Object) From {{"bag_id", bag}, {"item_code", "plum"}, {"item_name", "Plum"}, {"quality_min", 1}, {"quality_max", 1},
			{"quantity_min", 1}, {"quantity_max", 1}, {"per_chance", 100}, {"enabled", 1}}
		frmMain.ratDB.SqlCommand(frmMain.ratDB.SqlCommandTextBuilder("INSERT", "gb_bag_items", p, ""), p)
		' The site says the vote is cast, then that it is claimed.
		Dim site As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
		site.Start()
		VotingSite.Port = CType(site.LocalEndpoint, Net.IPEndPoint).Port
		Net.WebRequest.RegisterPrefix("https://7daystodie-servers.com/", New VotingSite)
		Task.Run(Sub()
					 For i = 1 To 2
						 Using c = site.AcceptTcpClient(), r As New IO.StreamReader(c.GetStream()), w As New IO.StreamWriter(c.GetStream())
							 While r.ReadLine() <> "" : End While
							 w.Write("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 1" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & "1")
						 End Using
					 Next
				 End Sub)
		Dim attrs = {"server_voting_enabled", "server_voting_bag_id"}
		Dim before = attrs.Select(Function(a) GetGroupAttr("DEFAULT", a)).ToList
		UpdateAttr("DEFAULT", attrs(0), "true")
		UpdateAttr("DEFAULT", attrs(1), CStr(bag))
		Try
			' Single, as with no parameter: the bag's one item may be given twice.
			Assert.Equal(2, Run(".SERVERVOTECLAIM:true", joy).Where(Function(l) l = "give EOS_Joy plum 1").Count)
		Finally
			site.Stop()
			UpdateAttr("DEFAULT", attrs(0), before(0))
			UpdateAttr("DEFAULT", attrs(1), before(1))
		End Try
	End Sub

End Class
