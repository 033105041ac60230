Imports System.Collections.Concurrent
Imports System.Text.RegularExpressions
Imports Discord.WebSocket
Imports Newtonsoft.Json

Namespace RAT4
''' <summary>
''' The event engine: the events table in memory, the event variables that scripts read and
''' write, and ProcessEvent, which runs every enabled event of a type through its handler in
''' ASEvents or modCPM.
''' </summary>
Module cev
	''' <summary>
	''' One row of the events table. The runtime fields are filled for each run by ProcessEvent and
	''' are left out of the JSON export.
	''' </summary>
	Public Class _event
		Public Property ID As String
		Public Property Name As String
		Public Property Type As String
		Public Property Source As String
		Public Property Description As String
		Public Property Parameters As String = ""
		Public Property Script As String = ""
		Public Property OrderBy As Integer
		Public Property Enabled As Boolean
		Public Property IsAdvancedScript As Boolean
		Public Property IsServerEvent As Boolean
		<JsonIgnore> Public Property EventContent As String = ""
		<JsonIgnore> Public Property PlayerInfo As Players._player
		<JsonIgnore> Public Property InitiatedBy As String = ""
		<JsonIgnore> Public Property CallBackName As String = ""

		Friend Function Copy() As _event
			Return DirectCast(MemberwiseClone(), _event)
		End Function
	End Class

	''' <summary>Keyed by event ID.</summary>
	Friend EventList As New Dictionary(Of String, _event)
	''' <summary>Names ignore case, so {Player_Name} and {player_name} are the same variable.</summary>
	Friend EventVars As New ConcurrentDictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
	''' <summary>Events waiting for a server answer, keyed by the GUID sent in the command's tag.</summary>
	Friend EventQueue As New Dictionary(Of String, Dictionary(Of String, Object))
	''' <summary>DAY, HOUR, MINUTE and FULL, filled by timers.SetGameTime; empty until the first game time.</summary>
	Friend CurrentGameTime As New Dictionary(Of String, String) From {{"DAY", ""}, {"HOUR", ""}, {"MINUTE", ""}, {"FULL", ""}}
	''' <summary>
	''' The player of the running event: the one passed to ProcessEvent, or the last one a handler
	''' added with the plain prefix. ASScript uses it when the event itself has none.
	''' </summary>
	Friend EventPlayer As Players._player
	Private logLock As New Object
	Private inLogWrite As Boolean

	Friend Sub GetEvents()
		Dim r As DataTableReader = frmMain.ratDB.QueryResultsNew("SELECT * FROM events ORDER BY event_order, id")
		' On a read error the events already loaded stay in use.
		If r Is Nothing Then Exit Sub
		Dim list As New Dictionary(Of String, _event)
		While r.Read
			Dim ev As New _event With {
				.ID = Txt(r("id")), .Name = Txt(r("name")), .Type = Txt(r("type")), .Source = Txt(r("source")),
				.Description = Txt(r("description")), .Parameters = Txt(r("parameters")), .Script = Txt(r("script")),
				.OrderBy = CInt(Val(Txt(r("event_order")))), .Enabled = IsOn(r("enabled")),
				.IsAdvancedScript = IsOn(r("IsAdvancedScript")), .IsServerEvent = IsOn(r("is_server_event"))}
			list(ev.ID) = ev
		End While
		r.Close()
		EventList = list
	End Sub

	Private Function Txt(value As Object) As String
		Return If(value Is Nothing OrElse IsDBNull(value), "", value.ToString)
	End Function

	Private Function IsOn(value As Object) As Boolean
		Return Txt(value) = "1" OrElse Txt(value).ToLower = "true"
	End Function

	Friend Sub SetEventVar(key As Object, value As Object)
		If IsNothing(key) Then Exit Sub
		EventVars(key.ToString) = value
	End Sub

	''' <summary>An event variable, else the global variable of that name, else Nothing.</summary>
	Friend Function GetEventVar(key As Object) As Object
		Dim value As Object = Nothing
		If IsNothing(key) Then Return Nothing
		If EventVars.TryGetValue(key.ToString, value) Then Return value
		If gVars.globalVars.TryGetValue(key.ToString, value) Then Return value
		Return Nothing
	End Function

	Friend Sub RemoveEventVar(key As Object)
		If IsNothing(key) Then Exit Sub
		EventVars.TryRemove(key.ToString, Nothing)
	End Sub

	''' <summary>
	''' A player's fields as variables named prefix_field, e.g. player_name, killer_steamid.
	''' </summary>
	Private Function PlayerVars(p As Players._player, prefix As String) As Dictionary(Of String, Object)
		Dim v As New Dictionary(Of String, Object) From {
			{"name", p.Info.Name}, {"steamid", p.Info.SteamID}, {"crossid", p.Info.CrossID}, {"xblid", p.Info.XBLId},
			{"entityid", p.Info.EntityID}, {"ip", p.Info.IP}, {"ping", p.Info.Ping}, {"position", p.Info.Position},
			{"position_x", p.Info.PositionX}, {"position_y", p.Info.PositionY}, {"position_z", p.Info.PositionZ},
			{"country", p.Info.Country}, {"status", p.Info.Status}, {"currency", p.Info.Currency},
			{"group", p.Info.GroupName}, {"discord_id", p.Info.DiscordLinkAccount}, {"last_seen", p.Info.LastSeen},
			{"last_teleport", p.Info.LastTeleport}, {"level", p.Stats.Level}, {"admin_level", p.Stats.AdminLevel},
			{"gamestage", p.Stats.Gamestage}, {"health", p.Stats.Health}, {"stamina", p.Stats.Stamina},
			{"score", p.Stats.Score}, {"kills", p.Stats.KilledZombies}, {"killed_zombies", p.Stats.KilledZombies},
			{"kills_pvp", p.Stats.KilledPlayers}, {"killed_players", p.Stats.KilledPlayers},
			{"deaths", p.Stats.Deaths}, {"playtime", p.Stats.TotalPlayTime}}
		Return v.ToDictionary(Function(kv) prefix & "_" & kv.Key, Function(kv) If(kv.Value, CObj("")), StringComparer.OrdinalIgnoreCase)
	End Function

	''' <summary>
	''' An empty prefix gives the plain names (player_name, ...), the same as leaving it out. A
	''' Nothing player sets nothing.
	''' </summary>
	Friend Sub AddPlayerToEvars(player As Players._player, Optional prefix As String = "")
		If player Is Nothing Then Exit Sub
		If String.IsNullOrEmpty(prefix) Then
			prefix = "player"
			EventPlayer = player
		End If
		For Each kv In PlayerVars(player, prefix)
			SetEventVar(kv.Key, kv.Value)
		Next
	End Sub

	''' <summary>
	''' Replaces each {name} with, in order: the given player's field, the dataObject entry, the
	''' event or global variable, the custom global variable. Unknown tokens are left as they are.
	''' </summary>
	Friend Function ParseAllTokens(text As String, Optional player As Players._player = Nothing, Optional dataObject As Dictionary(Of String, Object) = Nothing) As String
		If text Is Nothing OrElse Not text.Contains("{") Then Return text
		Dim pVars As Dictionary(Of String, Object) = If(player Is Nothing, Nothing, PlayerVars(player, "player"))
		Return Regex.Replace(text, "\{([^{}\s]+)\}",
			Function(m As Match) As String
				Dim key As String = m.Groups(1).Value
				Dim value As Object = Nothing
				If pVars Is Nothing OrElse Not pVars.TryGetValue(key, value) Then
					If dataObject Is Nothing OrElse Not dataObject.TryGetValue(key, value) Then
						value = GetEventVar(key)
						If value Is Nothing AndAlso gVars.globalCVars.ContainsKey(key) Then value = gVars.globalCVars(key)
						If value Is Nothing Then Return m.Value
					End If
				End If
				Return Convert.ToString(value)
			End Function)
	End Function

	''' <summary>
	''' Runs every enabled event whose Type is this type (ignoring case), in OrderBy order. Each
	''' run works on a copy of the stored event. Errors are logged per event.
	''' </summary>
	Friend Function ProcessEvent(type As String, Optional content As String = "", Optional player As Players._player = Nothing, Optional dMessage As SocketMessage = Nothing) As Task
		' The message inputs of the previous event are dropped, so conditions read only this one.
		RemoveEventVar("chat_content")
		RemoveEventVar("chat_channel")
		RemoveEventVar("RAT_DMESSAGE")
		If dMessage IsNot Nothing Then SetEventVar("RAT_DMESSAGE", dMessage)
		If content Is Nothing Then content = ""

		Dim matches = EventList.Values.Where(Function(e) e.Enabled AndAlso String.Equals(e.Type, type, StringComparison.OrdinalIgnoreCase)).OrderBy(Function(e) e.OrderBy).ToList
		For Each stored As _event In matches
			Dim ev As _event = stored.Copy()
			ev.EventContent = content
			ev.PlayerInfo = player
			ev.CallBackName = ""
			ev.InitiatedBy = If(dMessage IsNot Nothing, "Discord", If(player Is Nothing, "", player.Info.Name))
			EventPlayer = player
			Try
				RunHandler(ev, content, dMessage)
				If GS_Parser.ShowEventVarsInConsole Then
					ConsoleLog("Event vars (" & ev.Name & "): " & String.Join(", ", EventVars.Select(Function(kv) kv.Key & "=" & Convert.ToString(kv.Value))))
				End If
			Catch ex As Exception
				RATLog("Error in event " & ev.Name & " (" & type & "): " & ex.Message)
				LogException(ex)
			End Try
		Next
		Return Task.CompletedTask
	End Function

	''' <summary>
	''' The handler is the one named after the type. Types raised by RAT itself go to Generic.
	''' </summary>
	Private Sub RunHandler(ev As _event, c As String, dMessage As SocketMessage)
		Select Case ev.Type.ToUpper
			Case "TIMER TICK" : ASEvents.OnTimerTick(ev, c)
			Case "TEXT MATCH" : ASEvents.TextMatch(ev, c)
			Case "PLAYER CONNECTING" : ASEvents.PlayerConnecting(ev, c)
			Case "PLAYER CONNECTED" : ASEvents.PlayerConnected(ev, c)
			Case "PLAYER NEW CONNECTED" : ASEvents.PlayerNewConnected(ev, c)
			Case "PLAYER DISCONNECTED" : ASEvents.PlayerDisconnected(ev, c)
			Case "PLAYER SPAWN JOIN" : ASEvents.PlayerSpawnJoin(ev, c)
			Case "PLAYER SPAWN DIED" : ASEvents.PlayerSpawnDied(ev, c)
			Case "PLAYER SPAWN TELEPORT" : ASEvents.PlayerSpawnTeleport(ev, c)
			Case "PLAYER DENIED COMMAND" : ASEvents.PlayerDeniedCommand(ev, c)
			Case "PLAYER FAILED VAC BAN CHECK" : ASEvents.VACBanFailed(ev, c)
			Case "PLAYER ENTERED AREA" : ASEvents.PlayerEnteredArea(ev, c)
			Case "PLAYER BANNED" : ASEvents.PlayerBanned(ev, c)
			Case "PLAYER UNBANNED" : ASEvents.PlayerUnbanned(ev, c)
			Case "PLAYER KICKED" : ASEvents.PlayerKicked(ev, c)
			Case "AIRDROP SPAWNED" : ASEvents.AirdropSpawned(ev, c)
			Case "PLAYER LEVELED" : modCPM.PlayerLeveled(ev, c)
			Case "PLAYER KILLED ANIMAL" : modCPM.PlayerKilledAnimal(ev, c)
			Case "PLAYER KILLED BY ZOMBIE" : modCPM.PlayerKilledByZombie(ev, c)
			' These three types come both from the game's own lines and from CPM lines.
			Case "PLAYER KILLED ZOMBIE"
				If c.Contains(") killed zombie ") Then modCPM.PlayerKilledZombie(ev, c) Else ASEvents.PlayerKilledZombie(ev, c)
			Case "PLAYER KILLED PLAYER"
				If c.Contains("offenderSteamId=") Then modCPM.PlayerKilledPlayer(ev, c) Else ASEvents.PVP(ev, c)
			Case "PLAYER DIED"
				If c.Contains("GMSG: Player '") Then ASEvents.PlayerDied(ev, c) Else modCPM.PlayerDied(ev, c)
			Case "DISCORD PUBLIC CHAT"
				If dMessage Is Nothing Then ASEvents.Generic(ev, c) Else ASEvents.DiscordChat(ev, dMessage)
			Case "PLAYER PUBLIC CHAT", "PLAYER FRIENDS CHAT", "PLAYER PARTY CHAT", "PLAYER ANY CHAT"
				ASEvents.PlayerChat(ev, c, dMessage)
			Case Else : ASEvents.Generic(ev, c)
		End Select
	End Sub

	''' <summary>
	''' A reply to the one who started the event: to the Discord channel of the message when the
	''' event came from Discord or the type is DISCORD, as a private message for PM, PRIVATE or
	''' WHISPER, else as a public say.
	''' </summary>
	Friend Sub SendMessage(responseType As String, target As String, message As String)
		Dim dm As SocketMessage = TryCast(GetEventVar("RAT_DMESSAGE"), SocketMessage)
		Select Case If(target = "Discord", "DISCORD", If(responseType, "").Trim.ToUpper)
			Case "DISCORD"
				If dm IsNot Nothing AndAlso frmMain.dBot.IsConnected Then frmMain.dBot.SendMessage(message, dm.Channel.Id.ToString)
			Case "PM", "PRIVATE", "WHISPER"
				Server.Send("pm """ & target & """ """ & message & """")
			Case Else
				Server.Send("say """ & message & """")
		End Select
	End Sub

	''' <summary>
	''' Appends a line to the day's log file in the RAT Logs folder, e.g. logs\RAT_log_20250131.txt.
	''' It never logs its own failures through RATLog, which calls it.
	''' </summary>
	Friend Sub WriteToLogFile(text As String, logType As String, logName As String)
		SyncLock logLock
			If inLogWrite Then Exit Sub
			inLogWrite = True
			Try
				Dim folder As String = GetRATDataFolder() & "\logs"
				IO.Directory.CreateDirectory(folder)
				Dim logFile As String = folder & "\" & logType & If(logName = "", "", "_" & logName) & "_log_" & Now.ToString("yyyyMMdd") & ".txt"
				IO.File.AppendAllText(logFile, text & vbNewLine)
			Catch ex As Exception
				Debug.WriteLine("Error writing the log file: " & ex.Message)
			Finally
				inLogWrite = False
			End Try
		End SyncLock
	End Sub

	''' <summary>
	''' "x y z" (commas allowed) gives prefix+x, prefix+y, prefix+z, with y the third value and z
	''' the height, as modCPM.PlayerDied names them, plus prefix+location ("x y") and
	''' prefix+location_full.
	''' </summary>
	Friend Sub ParseCoords(text As String, prefix As String)
		Dim c As String() = text.Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
		If c.Length < 3 Then Exit Sub
		SetEventVar(prefix & "location_full", String.Join(" ", c.Take(3)))
		SetEventVar(prefix & "location", c(0) & " " & c(2))
		SetEventVar(prefix & "x", c(0))
		SetEventVar(prefix & "y", c(2))
		SetEventVar(prefix & "z", c(1))
	End Sub
End Module
End Namespace
