Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace RAT4
''' <summary>
''' Reads each telnet line, works out its event type from the markers the handlers in ASEvents and
''' modCPM parse, and raises the event through cev.ProcessEvent. Every line is also offered to the
''' Text Match events.
''' </summary>
Module GS_Parser
	''' <summary>Set from the console toolbar: while True, cev.ProcessEvent writes the event variables to the console.</summary>
	Friend ShowEventVarsInConsole As Boolean = False

	''' <summary>
	''' Returns what was found: LINE, TYPES (the event types raised), CONTENT (what the handlers
	''' got) and PLAYER (when the line names one).
	''' </summary>
	Friend Async Function ParseMessage(line As String) As Task(Of Dictionary(Of String, Object))
		Dim types As New List(Of String)
		Dim content As String = line
		Dim player As Players._player = Nothing
		Try
			If line.Contains("RAT-POS-GUID-") Then
				PositionReturned(line)
			ElseIf line.Contains("(RATB)") Then
				' Chat: "(RATB)channel:sender type:sender name: message".
				Dim parts As String() = Split(line, "(RATB)", 2)(1).Split(":"c)
				If parts.Length > 3 Then
					Dim sender As String = parts(2).Trim
					frmMain.AddToChatWindow(sender, sender & ": " & String.Join(":", parts.Skip(3)).Trim)
					player = Players.GetPlayer(sender)
					Select Case parts(0).Trim.ToUpper
						Case "GLOBAL" : types.Add("Player Public Chat")
						Case "FRIENDS" : types.Add("Player Friends Chat")
						Case "PARTY" : types.Add("Player Party Chat")
					End Select
					types.Add("Player Any Chat")
				End If
			ElseIf line.Contains(" Chat (from '") Then
				' The game's own chat line, without RAT's marker: what players type raises no event.
			ElseIf line.Contains("GMSG: Player '") AndAlso line.Contains(" killed by ") Then
				types.Add("Player Killed Player")
			ElseIf line.Contains("GMSG: Player '") AndAlso line.Contains("' died") Then
				types.Add("Player Died")
			ElseIf line.Contains(" denied command ") Then
				types.Add("Player Denied Command")
			ElseIf line.Contains(" unbanned by ") Then
				types.Add("Player Unbanned")
			ElseIf line.Contains(" banned by ") Then
				types.Add("Player Banned")
			ElseIf line.Contains(" kicked by ") Then
				types.Add("Player Kicked")
			ElseIf line.Contains("Player connected, ") Then
				' The player list is read first: its handler looks the player up, and the list
				' timer only runs while someone is online.
				Await Players.GetWDPlayers()
				types.Add("Player Connected")
			ElseIf line.Contains("Player disconnected") Then
				types.Add("Player Disconnected")
			ElseIf line.Contains("RequestToEnterGame: ") Then
				types.Add("Player Connecting")
			ElseIf line.Contains(" joined the game") AndAlso line.Contains("Player ") Then
				' "Server: Player Bob joined the game": this handler takes the name alone.
				Dim name As String = line.Substring(line.IndexOf("Player ") + 7)
				content = name.Substring(0, name.IndexOf(" joined the game")).Trim("'"c)
				types.Add("Player New Connected")
			ElseIf line.Contains("PlayerSpawnedInWorld") Then
				' The game's spawn line names its reason: JoinMultiplayer/EnterMultiplayer, Died, Teleport.
				If line.Contains("Multiplayer") Then types.Add("Player Spawn Join")
				If line.Contains("reason: Died") Then types.Add("Player Spawn Died")
				If line.Contains("reason: Teleport") Then types.Add("Player Spawn Teleport")
			ElseIf line.Contains("Spawned supply crate at (") Then
				types.Add("Airdrop Spawned")
			' CPM lines: the player id is in parentheses, a position follows "@ ".
			ElseIf line.Contains(" made level ") Then
				types.Add("Player Leveled") : player = Players.GetPlayer(Paren(line, 1))
			ElseIf line.Contains("offenderSteamId=") Then
				types.Add("Player Killed Player") : player = Players.GetPlayer(Paren(line, 1).Replace("offenderSteamId=", ""))
			ElseIf line.Contains(") killed zombie ") Then
				types.Add("Player Killed Zombie") : player = Players.GetPlayer(Paren(line, 1))
			ElseIf line.Contains(") killed animal ") Then
				types.Add("Player Killed Animal") : player = Players.GetPlayer(Paren(line, 1))
			ElseIf line.Contains("@ ") AndAlso line.Contains(" killed ") Then
				types.Add("Player Killed By Zombie") : player = Players.GetPlayer(Paren(line, 2))
			ElseIf line.Contains("@ ") AndAlso line.Contains(" died") Then
				types.Add("Player Died") : player = Players.GetPlayer(Paren(line, 1))
			End If

			For Each t As String In types
				Await cev.ProcessEvent(t, content, player)
			Next
			Await cev.ProcessEvent("Text Match", line)
		Catch ex As Exception
			RATLog("Error parsing the server line: " & line & " - " & ex.Message)
			LogException(ex)
		End Try
		Return New Dictionary(Of String, Object) From {{"LINE", line}, {"TYPES", types}, {"CONTENT", content}, {"PLAYER", player}}
	End Function

	''' <summary>The text inside the n-th "(", up to its ")"; "" when the line has fewer.</summary>
	Private Function Paren(line As String, n As Integer) As String
		Dim parts As String() = Split(line, "(")
		Return If(parts.Length > n, parts(n).Split(")"c)(0), "")
	End Function

	''' <summary>
	''' The answer to "rat-lp ... /tag=RAT-POS-GUID-&lt;guid&gt;" (ASRATCommands.GetPlayerPosition):
	''' the queued event's player gets its position from the JSON in the line, then the event's
	''' callback runs. The echo of the command carries no JSON and is passed over.
	''' </summary>
	Private Sub PositionReturned(line As String)
		Dim id As String = line.Substring(line.IndexOf("RAT-POS-GUID-") + 13)
		id = New String(id.TakeWhile(Function(ch) Uri.IsHexDigit(ch) OrElse ch = "-"c).ToArray)
		Dim jsonStart As Integer = line.IndexOfAny({"["c, "{"c})
		If jsonStart < 0 OrElse Not cev.EventQueue.ContainsKey(id) Then Exit Sub
		Dim ev As cev._event = cev.EventQueue(id)("EVENT")
		cev.EventQueue.Remove(id)
		Dim p As Players._player = ev.PlayerInfo
		If p Is Nothing Then
			RATLog("Position returned for event " & ev.Name & ", but the event has no player.")
			Exit Sub
		End If

		Using reader As New JsonTextReader(New IO.StringReader(line.Substring(jsonStart)))
			Dim root As JContainer = JToken.ReadFrom(reader)
			For Each o As JObject In root.DescendantsAndSelf.OfType(Of JObject)().ToList
				Dim sid As String = Players.CleanID(o.Value(Of String)("steamid"))
				Dim found As Boolean = (sid <> "" AndAlso (sid = Players.CleanID(p.Info.SteamID) OrElse sid = Players.CleanID(p.Info.CrossID))) OrElse o.Value(Of String)("name") = p.Info.Name
				Dim pos As JToken = o("position")
				If Not found OrElse pos Is Nothing Then Continue For
				Dim coords As String() = If(pos.Type = JTokenType.Object, {CStr(pos("x")), CStr(pos("y")), CStr(pos("z"))},
					pos.ToString.Split(New Char() {" "c, ","c, "("c, ")"c}, StringSplitOptions.RemoveEmptyEntries))
				If coords.Length < 3 Then Continue For
				p.Info.PositionX = coords(0) : p.Info.PositionY = coords(1) : p.Info.PositionZ = coords(2)
				p.Info.Position = String.Join(" ", coords.Take(3))
				Select Case ev.CallBackName
					Case "ADDTELEPORT_RETURNED" : teleports.AddDest(ev, ev.EventContent)
				End Select
				Exit For
			Next
		End Using
	End Sub
End Module
End Namespace
