' Stand-in for the game's dedicated server: a plain console program, not the game. It keeps a small
' world (players and their bags, game time, blood moon, admins, bans, buffs, entities, web tokens) and
' offers it on 127.0.0.1 only: the telnet console (password prompt, log lines, commands) and the
' web API, answered only to a token added over telnet. World input is typed on standard input, or
' sent by any telnet client as "standin <verb> ...": join, leave, chat, die, kill, level, raw.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Xml
Imports Newtonsoft.Json.Linq

Module GameServer
	Class Player
		Public EntityId As Integer, Name, SteamId, CrossId, Ip As String
		Public Ping As Integer = 30, Level As Integer = 1, Health As Integer = 100, Score, Deaths, ZombieKills, PlayerKills As Integer
		Public X, Y, Z, PlayTime As Double
		Public Online As Boolean, LastOnline, JoinedAt As Date
		Public Buffs As New List(Of String)
		Public Bag As New List(Of JObject) From {Item("resourceWood", 12)}
		Function Ids() As String()
			Return {CStr(EntityId), SteamId, CrossId, SteamId.Substring(6), CrossId.Substring(4), Name}
		End Function
	End Class

	Class Entity
		Public Id As Integer, Name As String, X, Y, Z As Double
	End Class

	' Game data the console commands list and use; items match the install's items.xml.
	ReadOnly BuffNames As String() = {"buffDrunk", "buffHealHealth", "buffInjuryBleeding", "buffIllFoodPoisoning", "buffNearDeathTrauma"}
	ReadOnly EntityClasses As String() = {"zombieArlene", "zombieBoe", "zombieScreamer", "zombieDog", "animalBear", "animalWolf", "animalChicken", "animalStag"}
	ReadOnly StartBelt As String() = {"meleeToolStoneAxe", "drinkJarBoiledWater", "foodCanChili"}

	ReadOnly Gate As New Object
	ReadOnly Players As New List(Of Player)
	ReadOnly Entities As New List(Of Entity)
	ReadOnly Admins As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
	ReadOnly Bans As New Dictionary(Of String, Tuple(Of Date, String))(StringComparer.OrdinalIgnoreCase)
	ReadOnly Tokens As New Dictionary(Of String, String)
	ReadOnly Prefs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
	ReadOnly Clients As New List(Of StreamWriter)
	ReadOnly Started As Date = Now
	Dim NextEntityId As Integer = 171
	Dim TimeBase As Double = 8 * 60 ' game minutes since day 1, 00:00, at TimeSetAt
	Dim TimeSetAt As Date = Now
	Dim LogFile As StreamWriter
	Dim SaveFolder As String ' with -configfile: the world's save folder, which holds the players' files

	Sub Main(args As String())
		Dim telnetPort As String = Nothing, webPort As String = Nothing, password As String = Nothing
		For i = 0 To args.Length - 1
			Dim a = args(i), v = a.Substring(a.IndexOf("="c) + 1)
			If a.StartsWith("-configfile=") Then
				Dim doc As New XmlDocument
				doc.Load(v)
				For Each n As XmlElement In doc.SelectNodes("/ServerSettings/property")
					Prefs(n.GetAttribute("name")) = n.GetAttribute("value")
				Next
				' The save folder, as the game makes it on start; an RWG world is named after its seed.
				Dim world = Pref("GameWorld", "Navezgane"), userData = Pref("UserDataFolder", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "7DaysToDie"))
				SaveFolder = Path.Combine(userData, "Saves", If(world = "RWG", Pref("WorldGenSeed", world), world), Pref("GameName", "MyGame"))
				Directory.CreateDirectory(SaveFolder)
			ElseIf a.StartsWith("-telnetport=") Then : telnetPort = v
			ElseIf a.StartsWith("-webport=") Then : webPort = v
			ElseIf a.StartsWith("-password=") Then : password = v
			ElseIf a = "-logfile" AndAlso i + 1 < args.Length Then
				Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(args(i + 1))))
				LogFile = New StreamWriter(args(i + 1), True) With {.AutoFlush = True}
			End If
		Next
		telnetPort = If(telnetPort, Pref("TelnetPort", "8081"))
		webPort = If(webPort, Pref("WebDashboardPort", "8080"))
		password = If(password, Pref("TelnetPassword", "CHANGEME!"))

		Dim tcp As New TcpListener(IPAddress.Loopback, CInt(telnetPort))
		tcp.Start()
		Dim web As New HttpListener
		web.Prefixes.Add($"http://127.0.0.1:{webPort}/")
		web.Start()
		Run(Sub()
				Do
					Dim c = tcp.AcceptTcpClient()
					Run(Sub() Session(c, password))
				Loop
			End Sub)
		Run(Sub()
				Do
					Dim c = web.GetContext()
					Run(Sub() Answer(c))
				Loop
			End Sub)
		Log($"Game server stand-in started: telnet on 127.0.0.1:{telnetPort}, web API on 127.0.0.1:{webPort}")

		' World input on standard input: the verbs of "standin", with or without that word.
		Dim line = Console.ReadLine()
		While line IsNot Nothing
			Dim out As New List(Of String)
			Dim words = Parse(line)
			If words.Count > 0 AndAlso words(0).ToLower = "standin" Then words.RemoveAt(0)
			SyncLock Gate
				World(words, out)
			End SyncLock
			out.ForEach(AddressOf Console.WriteLine)
			line = Console.ReadLine()
		End While
		Thread.Sleep(Timeout.Infinite)
	End Sub

	Sub Run(work As ThreadStart)
		Dim t As New Thread(work) With {.IsBackground = True}
		t.Start()
	End Sub

	Function Pref(name As String, fallback As String) As String
		Return If(Prefs.ContainsKey(name) AndAlso Prefs(name) <> "", Prefs(name), fallback)
	End Function

	''' <summary>A log line in the game's form, sent to every logged-in telnet client.</summary>
	Sub Log(text As String)
		Broadcast($"{Now:yyyy-MM-ddTHH:mm:ss} {(Now - Started).TotalSeconds:0.000} INF {text}")
	End Sub

	Sub Broadcast(line As String)
		SyncLock Gate
			Console.WriteLine(line)
			If LogFile IsNot Nothing Then LogFile.WriteLine(line)
			For Each w In Clients.ToList
				Try
					w.WriteLine(line)
				Catch ex As Exception
					Clients.Remove(w)
				End Try
			Next
		End SyncLock
	End Sub

	Sub Session(c As TcpClient, password As String)
		c.SendTimeout = 3000
		Dim w As New StreamWriter(c.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
		Dim r As New StreamReader(c.GetStream())
		Dim source = "Telnet from " & c.Client.RemoteEndPoint.ToString
		Try
			w.WriteLine("*** Connected to the game server stand-in.")
			w.Write("Please enter password:")
			For tries = 1 To 4
				Dim given = r.ReadLine()
				If given Is Nothing Then Return
				If given = password Then Exit For
				If tries = 3 Then
					w.WriteLine(vbCrLf & "Password incorrect, too many failed login attempts.")
					Return
				End If
				w.Write(vbCrLf & "Password incorrect, please enter password:")
			Next
			w.WriteLine(vbCrLf & "Logon successful.")
			SyncLock Gate
				w.WriteLine($"{GameTimeText()}, {Players.Where(Function(p) p.Online).Count} players online. Type 'help' for the commands, 'exit' to end the session.")
				Clients.Add(w)
			End SyncLock
			Dim line = r.ReadLine()
			While line IsNot Nothing AndAlso line.Trim.ToLower <> "exit"
				Dim out As New List(Of String)
				SyncLock Gate
					Exec(line.Trim, source, out)
					out.ForEach(AddressOf w.WriteLine)
				End SyncLock
				line = r.ReadLine()
			End While
		Catch ex As Exception
			' The client went away.
		Finally
			SyncLock Gate
				Clients.Remove(w)
			End SyncLock
			c.Close()
		End Try
	End Sub

	''' <summary>Splits a command line into words; a double-quoted part is one word.</summary>
	Function Parse(line As String) As List(Of String)
		Dim words As New List(Of String), cur As New Text.StringBuilder, quoted = False, any = False
		For Each ch In line & " "
			If ch = """"c Then
				quoted = Not quoted : any = True
			ElseIf ch = " "c AndAlso Not quoted Then
				If any Then words.Add(cur.ToString)
				cur.Clear() : any = False
			Else
				cur.Append(ch) : any = True
			End If
		Next
		Return words
	End Function

	Function Rest(words As List(Of String), from As Integer) As String
		Return String.Join(" ", words.Skip(from))
	End Function

	Function Find(id As String) As Player
		Return Players.FirstOrDefault(Function(p) p.Ids.Any(Function(x) String.Equals(x, id, StringComparison.OrdinalIgnoreCase)))
	End Function

	Function Ban(p As Player) As Tuple(Of Date, String)
		Return p.Ids.Where(Function(i) Bans.ContainsKey(i) AndAlso Bans(i).Item1 > Now).Select(Function(i) Bans(i)).FirstOrDefault
	End Function

	''' <summary>Finds an online player, or tells that none is found.</summary>
	Function Online(id As String, out As List(Of String)) As Player
		Dim p = Find(id)
		If p IsNot Nothing AndAlso p.Online Then Return p
		out.Add($"Playername or entity/userid id '{id}' not found or not online.")
		Return Nothing
	End Function

	Function Ident(p As Player) As String
		Return $"EntityID={p.EntityId}, PltfmId='{p.SteamId}', CrossId='{p.CrossId}', OwnerID='{p.SteamId}', PlayerName='{p.Name}'"
	End Function

	Sub Spawned(p As Player, reason As String)
		Log($"PlayerSpawnedInWorld (reason: {reason}, position: {p.X:0}, {p.Y:0}, {p.Z:0}): {Ident(p)}")
	End Sub

	Sub Leave(p As Player)
		p.Online = False
		p.LastOnline = Now
		p.PlayTime += (Now - p.JoinedAt).TotalSeconds
		Log($"Player disconnected: {Ident(p)}")
		Log($"GMSG: Player '{p.Name}' left the game")
	End Sub

	Sub Kick(p As Player, reason As String)
		Log($"[Admin] Player kicked: {p.CrossId} ('{p.Name}') kicked by 'SERVER', reason: ""{reason}"" from client '-1'")
		Leave(p)
	End Sub

	''' <summary>A player dies, killed by another player when killer is given, and respawns.</summary>
	Sub Died(p As Player, Optional killer As Player = Nothing)
		p.Deaths += 1
		If killer Is Nothing Then
			Log($"GMSG: Player '{p.Name}' died")
		Else
			killer.PlayerKills += 1
			Log($"GMSG: Player '{p.Name}' killed by '{killer.Name}'")
		End If
		p.Health = 100
		Spawned(p, "Died")
	End Sub

	Sub Spawn(name As String, near As Player, out As List(Of String))
		Dim e As New Entity With {.Id = NextEntityId, .Name = name, .X = near.X + 5, .Y = near.Y, .Z = near.Z + 5}
		NextEntityId += 1
		Entities.Add(e)
		Log($"Spawned {e.Name} (id {e.Id}) at ({e.X:0}, {e.Y:0}, {e.Z:0}) near {near.Name}")
		out.Add($"Spawned {e.Name} near {near.Name}")
	End Sub

	Function GameMinutes() As Double
		Return TimeBase + (Now - TimeSetAt).TotalSeconds * 1440 / (Val(Pref("DayNightLength", "60")) * 60)
	End Function

	Function GameTime(minutes As Double) As JObject
		Return New JObject From {{"days", CInt(Int(minutes / 1440)) + 1}, {"hours", CInt(Int((minutes Mod 1440) / 60))}, {"minutes", CInt(Int(minutes Mod 60))}}
	End Function

	Function GameTimeText() As String
		Dim t = GameTime(GameMinutes())
		Return $"Day {t("days")}, {CInt(t("hours")):00}:{CInt(t("minutes")):00}"
	End Function

	''' <summary>The console commands, as the program and any telnet client send them.</summary>
	Sub Exec(line As String, source As String, out As List(Of String))
		Dim a = Parse(line)
		If a.Count = 0 Then Return
		Log($"Executing command '{line}' by {source}")
		Dim p As Player
		Select Case a(0).ToLower
			Case "say"
				Log($"Chat (from '-non-player-', entity id '-1', to 'Global'): 'Server': {Rest(a, 1)}")
			Case "pm"
				p = Online(If(a.Count > 1, a(1), ""), out)
				If p IsNot Nothing Then Log($"Chat (from '-non-player-', entity id '-1', to '{p.Name}'): 'Server': {Rest(a, 2)}") : out.Add($"Message sent to {p.Name}")
			Case "give"
				p = Online(If(a.Count > 1, a(1), ""), out)
				If p Is Nothing Then
				ElseIf a.Count < 4 OrElse Not IsNumeric(a(3)) Then
					out.Add("Usage: give <player> <item name> <amount> [quality]")
				Else
					Dim given = Item(a(2), CInt(a(3)))
					If a.Count > 4 Then given("quality") = CInt(Val(a(4)))
					p.Bag.Add(given)
					out.Add($"Gave {a(3)} {a(2)} to {p.Name}")
				End If
			Case "kick"
				p = Online(If(a.Count > 1, a(1), ""), out)
				If p IsNot Nothing Then Kick(p, Rest(a, 2)) : out.Add($"Kicked {p.Name}")
			Case "admin"
				If a.Count > 3 AndAlso a(1) = "add" Then
					Admins(a(2)) = CInt(Val(a(3)))
					out.Add($"{a(2)} added to the admin list with permission level {Admins(a(2))}.")
				ElseIf a.Count > 2 AndAlso a(1) = "remove" Then
					out.Add(If(Admins.Remove(a(2)), $"{a(2)} removed from the admin list.", $"{a(2)} is not on the admin list."))
				Else
					out.Add("Admins: " & String.Join(", ", Admins.Select(Function(k) $"{k.Key} ({k.Value})")))
				End If
			Case "ban"
				Dim unit As Integer = 0
				If a.Count > 4 Then unit = Array.IndexOf({"minute", "hour", "day", "week", "month", "year"}, a(4).ToLower.TrimEnd("s"c))
				If a.Count > 4 AndAlso a(1) = "add" AndAlso unit >= 0 AndAlso Val(a(3)) > 0 Then
					Dim until = Now.AddMinutes(Val(a(3)) * {1, 60, 1440, 10080, 43200, 525600}(unit))
					Bans(a(2)) = Tuple.Create(until, Rest(a, 5))
					Log($"GMSG: Player '{a(2)}' banned by 'SERVER' for {a(3)} {a(4)}, reason: ""{Rest(a, 5)}"" from client '-1'")
					p = Find(a(2))
					If p IsNot Nothing AndAlso p.Online Then Kick(p, "Banned: " & Rest(a, 5))
					out.Add($"{a(2)} banned until {until:s}.")
				ElseIf a.Count > 2 AndAlso a(1) = "remove" AndAlso Bans.Remove(a(2)) Then
					Log($"Player '{a(2)}' unbanned by 'SERVER' from client '-1'")
					out.Add($"{a(2)} removed from the ban list.")
				ElseIf a.Count > 1 AndAlso a(1) = "list" Then
					out.Add("Bans: " & String.Join(", ", Bans.Select(Function(k) $"{k.Key} until {k.Value.Item1:s} ({k.Value.Item2})")))
				Else
					out.Add("Usage: ban add <id> <duration> <minutes|hours|days|weeks|months|years> [reason] | ban remove <id> | ban list")
				End If
			Case "kill"
				p = Online(If(a.Count > 1, a(1), ""), out)
				If p IsNot Nothing Then Died(p) : out.Add($"Killed {p.Name}")
			Case "killall"
				For Each e In Entities
					out.Add($"Killed {e.Name} (id {e.Id})")
				Next
				out.Add($"Killed {Entities.Count} entities.")
				Entities.Clear()
			Case "buffplayer", "debuffplayer"
				If a.Count < 3 Then
					out.Add($"Usage: {a(0)} <player> <buff>")
					out.Add("Buffs:")
					For Each b In BuffNames
						out.Add(" - " & b)
					Next
				Else
					p = Online(a(1), out)
					Dim buff = BuffNames.FirstOrDefault(Function(b) b.ToLower = a(2).ToLower)
					If p Is Nothing Then
					ElseIf buff Is Nothing Then
						out.Add($"Unknown buff '{a(2)}'.")
					ElseIf a(0).ToLower = "buffplayer" Then
						If Not p.Buffs.Contains(buff) Then p.Buffs.Add(buff)
						out.Add($"Buff {buff} given to player {p.Name}")
					Else
						out.Add(If(p.Buffs.Remove(buff), $"Buff {buff} removed from player {p.Name}", $"{p.Name} has no buff {buff}"))
					End If
				End If
			Case "teleportplayer"
				p = Online(If(a.Count > 1, a(1), ""), out)
				Dim target = If(a.Count = 3, Online(a(2), out), Nothing)
				If p Is Nothing Then
				ElseIf a.Count >= 5 AndAlso IsNumeric(a(2)) AndAlso IsNumeric(a(3)) AndAlso IsNumeric(a(4)) Then
					p.X = Val(a(2)) : p.Y = Val(a(3)) : p.Z = Val(a(4))
				ElseIf target IsNot Nothing Then
					p.X = target.X + 1 : p.Y = target.Y : p.Z = target.Z
				Else
					out.Add("Usage: teleportplayer <player> <x> <y> <z> | teleportplayer <player> <target player>")
					p = Nothing
				End If
				If p IsNot Nothing Then Spawned(p, "Teleport") : out.Add($"Teleported {p.Name} to {p.X:0} {p.Y:0} {p.Z:0}")
			Case "se"
				If a.Count < 3 Then
					out.Add("Usage: se <player> <entity number or name>")
					out.Add("Spawns an entity near a player.")
					out.Add("Entities:")
					For i = 0 To EntityClasses.Length - 1
						out.Add($"  {i + 1} - {EntityClasses(i)}")
					Next
				Else
					p = Online(a(1), out)
					Dim n = If(IsNumeric(a(2)) AndAlso Val(a(2)) >= 1 AndAlso Val(a(2)) <= EntityClasses.Length, EntityClasses(CInt(a(2)) - 1), EntityClasses.FirstOrDefault(Function(e) e.ToLower = a(2).ToLower))
					If n Is Nothing Then out.Add($"Unknown entity '{a(2)}'.") Else If p IsNot Nothing Then Spawn(n, p, out)
				End If
			Case "spawnscouts"
				p = Online(If(a.Count > 1, a(1), ""), out)
				If p IsNot Nothing Then Spawn("zombieScreamer", p, out)
			Case "settime"
				If a.Count = 4 AndAlso a.Skip(1).All(Function(x) IsNumeric(x)) AndAlso Val(a(1)) >= 1 Then
					TimeBase = (Val(a(1)) - 1) * 1440 + Val(a(2)) * 60 + Val(a(3))
					TimeSetAt = Now
					out.Add("Set time to " & GameTimeText())
				Else
					out.Add("Usage: settime <day> <hour> <minute>")
				End If
			Case "getgamepref"
				If Not Prefs.ContainsKey("ServerMaxPlayerCount") Then Prefs("ServerMaxPlayerCount") = "8"
				For Each k In Prefs.Where(Function(x) a.Count < 2 OrElse x.Key.ToLower.StartsWith(a(1).ToLower))
					out.Add($"GamePref.{k.Key} = {k.Value}")
				Next
			Case "webtokens"
				If a.Count > 3 AndAlso a(1) = "add" Then
					Tokens(a(2)) = a(3)
					out.Add($"Web API token with name={a(2)} and secret={a(3)} added with permission level of {If(a.Count > 4, a(4), "0")}.")
				ElseIf a.Count > 2 AndAlso a(1) = "remove" AndAlso Tokens.Remove(a(2)) Then
					out.Add($"{a(2)} removed from web API token permissions list.")
				Else
					out.Add("Web API tokens: " & String.Join(", ", Tokens.Keys))
				End If
			Case "rat-lp"
				' The position list asked for with a tag: the tag, then the online players as JSON.
				Dim tag = a.FirstOrDefault(Function(x) x.StartsWith("/tag="))
				Dim list As New JArray(Players.Where(Function(x) x.Online).Select(Function(x) New JObject From {{"steamid", x.CrossId}, {"name", x.Name}, {"position", New JObject From {{"x", x.X}, {"y", x.Y}, {"z", x.Z}}}}))
				out.Add($"{If(tag, "/tag=").Substring(5)} {list.ToString(Newtonsoft.Json.Formatting.None)}")
			Case "saveworld"
				Log("World saved")
				out.Add("World saved.")
			Case "shutdown"
				Log("Shutting down the server")
				out.Add("Shutting down.")
				Run(Sub()
						Thread.Sleep(300)
						Environment.Exit(0)
					End Sub)
			Case "standin"
				a.RemoveAt(0)
				World(a, out)
			Case Else
				out.Add($"*** ERROR: unknown command '{a(0)}'")
		End Select
		out.ForEach(AddressOf Console.WriteLine)
	End Sub

	''' <summary>World input, the stand-in's own protocol.</summary>
	Sub World(a As List(Of String), out As List(Of String))
		Dim verb = If(a.Count > 0, a(0).ToLower, "")
		If a.Count < 2 OrElse Not {"join", "leave", "chat", "die", "kill", "level", "raw"}.Contains(verb) Then
			out.Add("Usage: standin join <name> [ping] | leave <name> | chat <name> <text> | die <name> | kill <name> <zombie, animal or player> [weapon] | level <name> [level] | raw <log line>")
			Return
		End If
		If verb = "raw" Then Broadcast(Rest(a, 1)) : Return
		Dim p = Find(a(1))
		If verb = "join" Then
			If p Is Nothing Then
				Dim id = NextEntityId
				NextEntityId += 1
				Dim hash = System.Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(a(1).ToLower))
				p = New Player With {.EntityId = id, .Name = a(1), .SteamId = "Steam_" & (76561198000000000L + id), .CrossId = "EOS_" & String.Concat(hash.Select(Function(b) b.ToString("x2"))),
					.Ip = $"203.0.113.{id Mod 250}", .X = id * 37 Mod 400 - 200, .Y = 61, .Z = id * 53 Mod 400 - 200}
				Players.Add(p)
			End If
			If a.Count > 2 AndAlso IsNumeric(a(2)) Then p.Ping = CInt(a(2))
			If p.Online Then
				out.Add($"{p.Name} is already online.")
			ElseIf Ban(p) IsNot Nothing Then
				Log($"Kicking player {p.Name}: banned until {Ban(p).Item1:s}, reason: {Ban(p).Item2}")
				out.Add($"{p.Name} is banned.")
			Else
				p.Online = True
				p.JoinedAt = Now
				If SaveFolder IsNot Nothing Then
					Directory.CreateDirectory(Path.Combine(SaveFolder, "Player", p.CrossId))
					File.WriteAllText(Path.Combine(SaveFolder, "Player", p.CrossId & ".ttp"), p.Name)
				End If
				Log($"RequestToEnterGame: {p.Name}/{p.SteamId}")
				Log($"Player connected, entityid={p.EntityId}, name={p.Name}, steamid={p.SteamId}, crossid={p.CrossId}, ip={p.Ip}")
				Spawned(p, "JoinMultiplayer")
				Log($"Server: Player {p.Name} joined the game")
				out.Add($"{p.Name} joined, entity id {p.EntityId}, {p.CrossId}.")
			End If
			Return
		End If
		If p Is Nothing OrElse Not p.Online Then out.Add($"No online player '{a(1)}'.") : Return
		Select Case verb
			Case "leave" : Leave(p)
			Case "chat"
				Log($"Chat (from '{p.SteamId}', entity id '{p.EntityId}', to 'Global'): '{p.Name}': {Rest(a, 2)}")
				' The line the program's server-side chat handler adds, marked (RATB).
				Log($"(RATB)Global:Player:{p.Name}: {Rest(a, 2)}")
			Case "die" : Died(p)
			Case "level"
				Dim old = p.Level
				p.Level = If(a.Count > 2 AndAlso IsNumeric(a(2)), CInt(a(2)), old + 1)
				Log($"[CPM] playerLeveled: {p.Name} ({p.CrossId}) made level {p.Level} (was {old})")
			Case "kill"
				Dim victim = If(a.Count > 2, Find(a(2)), Nothing)
				If a.Count < 3 Then
					out.Add("Kill what?")
				ElseIf victim IsNot Nothing AndAlso victim.Online Then
					Died(victim, p)
				Else
					Dim kind = If(a(2).ToLower.StartsWith("animal"), "animal", "zombie")
					If kind = "zombie" Then p.ZombieKills += 1
					p.Score += 1
					Log($"[CPM] entityKilled: {p.Name} ({p.CrossId}) killed {kind} {a(2)} with {If(a.Count > 3, a(3), "meleeToolStoneAxe")}")
				End If
		End Select
	End Sub

	Function Wrap(data As JToken) As JObject
		Return New JObject From {{"data", data}, {"meta", New JObject From {{"serverTime", Now.ToString("s")}}}}
	End Function

	Function PlatformId(combined As String) As JObject
		Return New JObject From {{"combinedString", combined}, {"platformId", combined.Split("_"c)(0)}, {"userId", combined.Split("_"c)(1)}}
	End Function

	Function Item(name As String, count As Integer) As JObject
		Return New JObject From {{"count", count}, {"name", name}, {"icon", name}, {"iconcolor", "FFFFFF"}, {"quality", If(name.StartsWith("melee"), 1, 0)}}
	End Function

	''' <summary>The web API: every endpoint answers only to a token added with "webtokens add".</summary>
	Sub Answer(c As HttpListenerContext)
		Dim status = 200, body As JToken = Nothing
		Try
			SyncLock Gate
				Dim name = c.Request.Headers("X-SDTD-API-TOKENNAME")
				Dim allocs = Directory.Exists("Mods") AndAlso Directory.GetDirectories("Mods", "Allocs*").Any
				Dim p As Player
				If name Is Nothing OrElse Not Tokens.ContainsKey(name) OrElse Tokens(name) <> c.Request.Headers("X-SDTD-API-SECRET") Then
					status = 403
					body = New JObject From {{"error", "Forbidden: no valid web API token"}}
				Else
					Select Case c.Request.Url.AbsolutePath.ToLower.TrimEnd("/"c)
						Case "/api/player"
							body = Wrap(New JObject From {{"players", New JArray(Players.Select(Function(x) New JObject From {
								{"entityId", x.EntityId}, {"name", x.Name}, {"platformId", PlatformId(x.SteamId)}, {"crossplatformId", PlatformId(x.CrossId)},
								{"totalPlayTimeSeconds", CInt(x.PlayTime + If(x.Online, (Now - x.JoinedAt).TotalSeconds, 0))},
								{"lastOnline", If(x.Online, Now, x.LastOnline).ToString("s")}, {"online", x.Online}, {"ip", x.Ip}, {"ping", If(x.Online, x.Ping, 0)},
								{"position", New JObject From {{"x", x.X}, {"y", x.Y}, {"z", x.Z}}}, {"level", x.Level}, {"health", x.Health}, {"stamina", 100},
								{"score", x.Score}, {"deaths", x.Deaths}, {"kills", New JObject From {{"zombies", x.ZombieKills}, {"players", x.PlayerKills}}},
								{"banned", New JObject From {{"banActive", Ban(x) IsNot Nothing}, {"reason", If(Ban(x) Is Nothing, Nothing, Ban(x).Item2)}, {"until", If(Ban(x) Is Nothing, Nothing, Ban(x).Item1.ToString("s"))}}}}))}})
						Case "/api/bloodmoon"
							Dim m = GameMinutes(), freq = Val(Pref("BloodMoonFrequency", "7")), day = Int(m / 1440) + 1, hour = Int((m Mod 1440) / 60)
							' The blood moon runs from 22:00 on each day divisible by the frequency to 04:00 the next day.
							Dim moonDay = If(day > 1 AndAlso (day - 1) Mod freq = 0 AndAlso hour < 4, day - 1, Math.Ceiling(day / freq) * freq)
							body = Wrap(New JObject From {{"gameTime", GameTime(m)}, {"bloodmoonActive", m >= (moonDay - 1) * 1440 + 22 * 60},
								{"nextBloodmoon", GameTime((moonDay - 1) * 1440 + 22 * 60)}, {"nextBloodmoonEnd", GameTime(moonDay * 1440 + 4 * 60)}})
						Case "/api/command"
							Dim command = CStr(JObject.Parse(New StreamReader(c.Request.InputStream).ReadToEnd)("command"))
							Dim out As New List(Of String)
							Exec(command, "WebCommandHandler from " & c.Request.RemoteEndPoint.ToString, out)
							Dim words = Parse(command)
							body = Wrap(New JObject From {{"command", If(words.Count > 0, words(0), "")}, {"parameters", Rest(words, 1)}, {"result", String.Join(vbCrLf, out) & vbCrLf}})
						Case "/api/getplayersonline"
							If Not allocs Then status = 404
							body = New JArray(Players.Where(Function(x) x.Online).Select(Function(x) New JObject From {
								{"steamid", x.SteamId}, {"crossplatformid", x.CrossId}, {"entityid", x.EntityId}, {"ip", x.Ip}, {"name", x.Name}, {"online", True},
								{"position", New JObject From {{"x", Int(x.X)}, {"y", Int(x.Y)}, {"z", Int(x.Z)}}}, {"level", x.Level}, {"health", x.Health}, {"stamina", 100},
								{"zombiekills", x.ZombieKills}, {"playerkills", x.PlayerKills}, {"playerdeaths", x.Deaths}, {"score", x.Score},
								{"totalplaytime", CInt(x.PlayTime + (Now - x.JoinedAt).TotalSeconds)}, {"ping", x.Ping}}))
						Case "/api/getplayerinventory"
							p = Find(If(c.Request.QueryString("userid"), ""))
							If p Is Nothing OrElse Not allocs Then
								status = 404
							Else
								body = New JObject From {{"userid", p.CrossId}, {"entityid", p.EntityId}, {"playername", p.Name},
									{"bag", New JArray(p.Bag)}, {"belt", New JArray(StartBelt.Select(Function(i) Item(i, 1)))},
									{"equipment", New JObject From {{"shirt", Item("armorClothJacket", 1)}}}}
							End If
						Case Else
							status = 404
					End Select
				End If
			End SyncLock
		Catch ex As Exception
			status = 500
			body = New JObject From {{"error", ex.Message}}
		End Try
		Dim bytes = Text.Encoding.UTF8.GetBytes(If(status = 404, "{""error"":""Not found""}", body.ToString))
		Try
			c.Response.StatusCode = status
			c.Response.ContentType = "application/json"
			c.Response.OutputStream.Write(bytes, 0, bytes.Length)
			c.Response.Close()
		Catch ex As Exception
			' The client went away.
		End Try
	End Sub
End Module
