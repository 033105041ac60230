' Turns parsed game-log, timer and Discord events into script runs. Each handler pulls names or
' ids out of one kind of log line, using fixed split positions or marker text. It resolves them
' through Players.GetPlayer and stores the results with cev.SetEventVar or cev.AddPlayerToEvars.
' Only then does it call ASScript.ProcessScript(ev), so the event variables must be in place
' before that call. Most handlers also store the raw line as RAT_MESSAGE. TextMatch instead
' filters on the event's Parameters rules and hands off to script.ProcessEventScript.
Imports Discord.WebSocket
Namespace RAT4
Module ASEvents
    Friend Sub PlayerLeveled(ev As cev._event, dataObject As Dictionary(Of String, Object))

    End Sub
    ''' <summary>
    ''' Looks up a timer whose key is the event content itself. When that timer's stored dataobject
    ''' has a PLAYER entry, the player's variables are added with an empty second argument. An
    ''' unknown key still runs the script, just without player variables.
    ''' </summary>
    Friend Sub OnTimerTick(ev As cev._event, eventContent As String)
        Dim data As New Dictionary(Of String, Object)
        Dim EventVar As New Dictionary(Of String, Object)

        If globalTimers.timerData.ContainsKey(eventContent) Then
            data = globalTimers.timerData(eventContent)
            If data("dataobject").ContainsKey("PLAYER") Then
                Dim player As Players._player = data("dataobject")("PLAYER")
                cev.AddPlayerToEvars(player, "")
            End If
        End If
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)

    End Sub
    Friend Sub PlayerDeniedCommand(ev As cev._event, eventContent As String)
        Try
            ' Splits on apostrophes. Piece 1 becomes failed_command, and piece 2, with " from
            ' client " removed, is the player lookup key. A line with fewer than three pieces
            ' throws, and the catch only logs it, so no script runs.
            Dim eventSplit = eventContent.Split("'")
            Dim EventVar As New Dictionary(Of String, Object)
            'GMSG: Player 'PlayerName' denied command 'troll' from client '0000000000000000000', player not found!
            Dim command As String = eventSplit(1)
            Dim client As String = eventSplit(2).Replace(" from client ", "")
            Dim player As Players._player = Players.GetPlayer(client)
            cev.SetEventVar("failed_command", command)
            cev.AddPlayerToEvars(player)
            cev.SetEventVar("RAT_MESSAGE", eventContent)
            ASScript.ProcessScript(ev)
        Catch ex As Exception
            RATLog("Error in event: PlayerDeniedCommand -- " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Receives the SteamID directly, so there is no parsing. Unlike most handlers it sets no
    ''' RAT_MESSAGE.
    ''' </summary>
    Friend Sub VACBanFailed(ev As cev._event, SteamID As String)
        Dim player = Players.GetPlayer(SteamID)
        cev.AddPlayerToEvars(player)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerEnteredArea(ev As cev._event, eventContent As String)
        Dim eventSplit = Split(eventContent, "=")
        ' The player id is whatever follows the last "=", with apostrophes removed. For example, a
        ' line ending id='123' yields 123.
        Dim playerId = eventSplit(eventSplit.Count - 1).Replace("'", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerKilledZombie(ev As cev._event, eventContent As String)
        ' Fields are taken by zero-based position after splitting on single spaces. Token 4 is
        ' stored as the zombie name, token 5 as the zombie id, and token 7 is the player lookup
        ' key. A line with fewer than eight tokens throws IndexOutOfRangeException.
        Dim eventSplit As Array = eventContent.Split(" ")
        Dim player = Players.GetPlayer(eventSplit(7))
        cev.SetEventVar("player_killed_zombie_id", eventSplit(5))
        cev.SetEventVar("player_killed_zombie_name", eventSplit(4))
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub

    Friend Sub PVP(ev As cev._event, eventContent As String)
        Dim data As New Dictionary(Of String, Object)
        'GMSG: Player 'PlayerName' killed by ZOMBIE bear_furious_grass_sound PVE Mode: False Cleared: True Distance: 6.9 at 353, 6, 885
        'GMSG: Player 'PlayerName a killed by ZOMBIE bear_furious_grass_sound PVE Mode: False Cleared: True Distance: 6.9 at 353, 6, 885
        eventContent = eventContent.Substring(eventContent.IndexOf("GMSG: Player ") + 13)
        eventContent = eventContent.Replace("'", "")
        Dim PVPData As String() = Split(eventContent, " killed by ")
        ' Anything other than exactly one " killed by " separator is logged and ignored. With the
        ' first example, piece 0 is PlayerName and piece 1 is the whole remainder starting at
        ' ZOMBIE, coordinates included.
        If PVPData.Length <> 2 Then
            RATLog("Error parsing PVP Event, content: " & eventContent)
            Exit Sub
        End If
        Dim KilledName As String
        Dim KillerName As String
        Try
            KilledName = PVPData(0)
            KillerName = PVPData(1)
        Catch ex As Exception
            RATLog("Error parsing PVP player names, content: " & eventContent)
            Exit Sub
        End Try
        Dim killer = Players.GetPlayer(KillerName)
        Dim killed = Players.GetPlayer(KilledName)
        cev.AddPlayerToEvars(killer, "killer")
        cev.AddPlayerToEvars(killed, "killed")
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerSpawnJoin(ev As cev._event, eventContent As String)
        Dim eventSplit = Split(eventContent, "=")
        ' The id is the third piece from the end after splitting on "=", cut at its first comma
        ' and stripped of apostrophes. A line with fewer than two "=" signs makes the index
        ' negative and throws.
        Dim playerId = eventSplit(eventSplit.Count - 3).Split(",")(0).Replace("'", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    ''' <summary>
    ''' Parses exactly like PlayerSpawnJoin; only the event passed in differs.
    ''' </summary>
    Friend Sub PlayerSpawnDied(ev As cev._event, EventContent As String)
        Dim eventSplit = Split(EventContent, "=")
        Dim playerId = eventSplit(eventSplit.Count - 3).Split(",")(0).Replace("'", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", EventContent)
        ASScript.ProcessScript(ev)
    End Sub
    ''' <summary>
    ''' Same third-from-last "=" parsing as PlayerSpawnJoin.
    ''' </summary>
    Friend Sub PlayerSpawnTeleport(ev As cev._event, EventContent As String)
        Dim eventSplit = Split(EventContent, "=")
        Dim playerId = eventSplit(eventSplit.Count - 3).Split(",")(0).Replace("'", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", EventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub TextMatch(ev As cev._event, EventContent As String)
        ' Parameters holds rules separated by "|", each written TYPE:text with a case-insensitive
        ' type. For example, "contains:hello|startswith:INF" matches content "INF hi" through its
        ' second rule.
        Dim rules As String() = ev.Parameters.Split("|")
        Dim runaction As Boolean = False
        For Each rule As String In rules
            ' Only the text between the first and second colon is compared, so a pattern
            ' containing ":" is cut short. Unknown rule types are ignored, and a known type
            ' written without a colon throws.
            Dim ruleParts As String() = rule.Split(":")
            Select Case ruleParts(0).ToUpper
                Case "CONTAINS"
                    If EventContent.Contains(ruleParts(1)) Then
                        runaction = True
                    End If
                Case "STARTSWITH"
                    If EventContent.StartsWith(ruleParts(1)) Then
                        runaction = True
                    End If
                Case "ENDSWITH"
                    If EventContent.EndsWith(ruleParts(1)) Then
                        runaction = True
                    End If
            End Select
        Next
        ' Rules are ORed, so one match is enough. This handler stores the text as "content" rather
        ' than RAT_MESSAGE.
        If runaction Then
            cev.SetEventVar("content", EventContent)
            script.ProcessEventScript(ev)
        End If
    End Sub

    Friend Sub PlayerNewConnected(ev As cev._event, EventContent As String)
        Dim data As New Dictionary(Of String, Object)

        'INF Server: Player PlayerName joined the game
        Dim playerName As String = ""
        ' The whole event content is passed to GetPlayer unchanged as the player name.
        playerName = EventContent
        Dim player = Players.GetPlayer(playerName)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", EventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub AirdropSpawned(ev As cev._event, EventContent As String)
        'INF Spawned supply crate at (19431, 47, 22892)
        Dim coords As String = EventContent.Split(New String() {"Spawned supply crate at ("}, StringSplitOptions.None)(1).Split(")")(0).Trim
        cev.SetEventVar("air_drop_coords", coords)
        cev.SetEventVar("RAT_MESSAGE", EventContent)
        ASScript.ProcessScript(ev)
    End Sub

    Friend Sub PlayerUnbanned(ev As cev._event, EventContent As String)
        Dim data As New Dictionary(Of String, Object)
        'INF Player '76561190000000000' unbanned by 'SERVER' from client '0000000000000000000' 
        Dim eventVals = EventContent.Split(" ")
        ' Token 7 of the space split, with apostrophes stripped, is the player lookup key.
        Dim player = Players.GetPlayer(eventVals(7).Replace("'", ""))
        ' The unbanner's name starts five characters after the first "' by " and stops two
        ' characters before the last "from". This drops the space before "from" and the character
        ' just before that space.
        Dim startOf As Integer = EventContent.IndexOf("' by ") + 5
        Dim lengthOf As Integer = EventContent.LastIndexOf("from") - (startOf + 1)
        Dim banby = EventContent.Substring(startOf, lengthOf)
        RATLog(String.Format("Player {0} was unbanned by {1}", player.Info.Name, banby))
        cev.SetEventVar("ban_by_name", banby)
        cev.SetEventVar("ban_name", player.Info.Name)
        ' An unban line carries no duration, timespan or reason, so the ban variables that
        ' PlayerBanned fills are set to empty strings here.
        cev.SetEventVar("ban_duration", "")
        cev.SetEventVar("ban_timespan", "")
        cev.SetEventVar("ban_reason", "")
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", EventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerBanned(ev As cev._event, eventContent As String)
        'example: "GMSG: Player '76561190000000000' banned by 'SERVER' for 5 minutes, reason: "boops" from client '0000000000000000000'"
        Dim splitContent As String() = eventContent.Split(" ")

        ' Tokens 8 and 9 of the space split become duration and unit, kept exactly as split,
        ' trailing punctuation included.
        Dim banDuration As String = splitContent(8)
        Dim banTimespan As String = splitContent(9)


        ' The reason is everything between the first and last double quote, so "boops" gives boops
        ' and any inner quotes are kept. With no double quote at all the length is -1 and
        ' Substring throws.
        Dim bufferStartpos As Integer = eventContent.IndexOf("""") + 1
        Dim bufferLength As Integer = eventContent.LastIndexOf("""") - bufferStartpos
        Dim banReason As String = eventContent.Substring(bufferStartpos, bufferLength)
        ' Token 7 with apostrophes stripped is the player lookup key.
        Dim player = Players.GetPlayer(splitContent(7).Replace("'", ""))

        ' Same slicing as PlayerUnbanned: from five past "' by " to two before the last "from".
        Dim startOf As Integer = eventContent.IndexOf("' by ") + 5
        Dim lengthOf As Integer = eventContent.LastIndexOf("from") - (startOf + 1)
        Dim banby = eventContent.Substring(startOf, lengthOf)
        ' The resolved player's Info.Name, not the raw token, is what gets logged and stored as
        ' ban_name.
        RATLog(String.Format("Player {0} was banned by {1}, for {2} {3} reason: {4}", player.Info.Name, banby, banDuration, banTimespan, banReason))
        cev.SetEventVar("ban_by_name", banby)
        cev.SetEventVar("ban_name", player.Info.Name)
        cev.SetEventVar("ban_duration", banDuration)
        cev.SetEventVar("ban_timespan", banTimespan)
        cev.SetEventVar("ban_reason", banReason)

        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub

    Friend Sub PlayerKicked(ev As cev._event, eventContent As String)
        Dim eventSplit As String() = eventContent.Split(" ")
        ' Token 6 is used as the lookup key as-is, without the apostrophe stripping the ban
        ' handlers apply.
        Dim playerId As String = eventSplit(6)
        Dim player = Players.GetPlayer(playerId)
        ' The kick message sits between the first and last double quote, and kickBy is sliced the
        ' same way as the banner name in PlayerBanned.
        Dim bufferStartpos As Integer = eventContent.IndexOf("""") + 1
        Dim bufferLength As Integer = eventContent.LastIndexOf("""") - bufferStartpos
        Dim kickMessage As String = eventContent.Substring(bufferStartpos, bufferLength)
        Dim startOf As Integer = eventContent.IndexOf("' by ") + 5
        Dim lengthOf As Integer = eventContent.LastIndexOf("from") - (startOf + 1)
        Dim kickBy = eventContent.Substring(startOf, lengthOf)

        RATLog("Player " & player.Info.Name & " was kicked from the server by " & kickBy & ", reason: " & kickMessage)
        cev.SetEventVar("kicker_name", kickBy)
        cev.SetEventVar("kicker_reason", kickMessage)

        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerDisconnected(ev As cev._event, eventContent As String)
        Dim data As New Dictionary(Of String, Object)
        Dim eventSplit As String() = eventContent.Split(" ")
        ' Token 7 of the space split is cut at "=", and the part after it, minus commas and
        ' apostrophes, is the id. For example, id='123', gives 123.
        Dim playerId As String = eventSplit(7).Split("=")(1).Replace(",", "").Replace("'", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerDied(ev As cev._event, eventContent As String)
        'GMSG: Player 'PlayerName' died
        Dim startIndex As Integer = eventContent.IndexOf("GMSG: Player '", 0) + 14
        Dim endIndex As Integer = eventContent.IndexOf("'", startIndex)

        ' When no closing apostrophe follows, nothing is set and no script runs.
        If endIndex >= 0 Then
            Dim playerName As String = Utils.RemoveColorsFromName(eventContent.Substring(startIndex, endIndex - startIndex).Trim("'"))
            Dim player = Players.GetPlayer(playerName)
            cev.AddPlayerToEvars(player)
            cev.SetEventVar("RAT_MESSAGE", eventContent)
            ASScript.ProcessScript(ev)
        Else

        End If
    End Sub
    Friend Sub PlayerConnecting(ev As cev._event, eventContent As String)
        'INF RequestToEnterGame: PlayerName/...
        Dim eventSplit = Split(eventContent, "RequestToEnterGame: ")
        ' Takes the text after "RequestToEnterGame: " up to the first "/", trimmed, as the player
        ' name. A line without the marker throws on eventSplit(1).
        Dim playerSplit As String = eventSplit(1)
        Dim transformSplit = playerSplit.Split("/")
        Dim player = Players.GetPlayer(transformSplit(0).Trim)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Sub PlayerConnected(ev As cev._event, eventContent As String)

        '1771002456.746 INF Player connected, entityid=777, name=PlayerName, steamid=76561190000000000, ip=203.0.113.10

        Dim EventSplit = eventContent.Split(",")
        ' Comma piece 3 is " steamid=76561190000000000" in the example. The part after "=" is the
        ' SteamID used for the lookup.
        Dim playerId As String = EventSplit(3).Split("=")(1).Replace(",", "")
        Dim player = Players.GetPlayer(playerId)
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub


    Friend Sub Generic(ev As cev._event, eventContent As String)
        Dim data As New Dictionary(Of String, Object)
        ' Empty content skips the lookup. A failure in GetPlayer or AddPlayerToEvars is swallowed,
        ' so the script still runs with only RAT_MESSAGE set.
        If eventContent <> "" Then
            Try
                Dim player = Players.GetPlayer(eventContent)
                cev.AddPlayerToEvars(player)
            Catch ex As Exception

            End Try

        End If
        cev.SetEventVar("RAT_MESSAGE", eventContent)
        ASScript.ProcessScript(ev)
    End Sub
    Friend Function DiscordChat(ev As cev._event, dMessage As SocketMessage) As Boolean
        ' Stores the SocketMessage object itself, then its author username, channel name, content
        ' and creation time as separate variables.
        cev.SetEventVar("DMESSAGE", dMessage)
        cev.SetEventVar("discord_author", dMessage.Author.Username)
        cev.SetEventVar("discord_channel", dMessage.Channel.Name)
        cev.SetEventVar("discord_content", dMessage.Content)
        cev.SetEventVar("discord_createdat", dMessage.CreatedAt.ToString)
        Dim content = dMessage.Content
        Dim data As New Dictionary(Of String, String) From {{"CHAT_MATCH", False}}
        ASScript.ProcessScript(ev)
        Return data("CHAT_MATCH")
    End Function
    Friend Function PlayerChat(ev As cev._event, eventContent As String, Optional dMessage As SocketMessage = Nothing) As Boolean

        Dim data As New Dictionary(Of String, Object)
        Dim chatContent As String = ""
        Dim player As New Players._player
        ' Game chat lines are parsed from the text after "(RATB)". Discord chat takes its data
        ' from dMessage instead.
        If ev.InitiatedBy <> "Discord" Then
            Dim eventdata As String() = Split(eventContent, "(RATB)")
            Dim chanName As String = ""
            Dim senderType As String = ""
            Dim senderName As String = ""
            Try
                ' Colon fields after "(RATB)" are channel, sender type and sender name. For "
                ' Global:Player:PlayerName: hi", content starts after ":PlayerName: ", giving
                ' "hi". Parse failures leave the fields empty.
                chanName = eventdata(1).Split(":")(0).Trim
                senderType = eventdata(1).Split(":")(1).Trim
                senderName = eventdata(1).Split(":")(2).Trim
                chatContent = eventContent.Substring(eventContent.IndexOf(":" & senderName & ": ") + (senderName.Length + 3))
            Catch
            End Try

            ' Messages whose sender type is "Server" end here with False, and no script runs.
            If senderType = "Server" Then Return False
            player = Players.GetPlayer(senderName)
            cev.AddPlayerToEvars(player)
            cev.SetEventVar("chat_content", chatContent)
            cev.SetEventVar("chat_channel", chanName)
        ElseIf ev.InitiatedBy = "Discord" And Not IsNothing(dMessage) Then
            Dim dBData As New Dictionary(Of String, Object)
            cev.SetEventVar("DMESSAGE", dMessage)
            cev.SetEventVar("DISCORD", dBData)
            player.Info.Name = dMessage.Author.Username
            cev.AddPlayerToEvars(player)
            cev.SetEventVar("chat_content", dMessage.Content)
            cev.SetEventVar("chat_channel", dMessage.Channel.Name)

        End If
        Dim EventVar As New Dictionary(Of String, String) From {{"CHAT_MATCH", False}}
        cev.AddPlayerToEvars(player)
        cev.SetEventVar("RAT_MESSAGE", eventContent)

        ASScript.ProcessScript(ev)
        Return EventVar("CHAT_MATCH")
    End Function
    Private Function CDGetExpireTime(ParamData As Object) As Integer
        'start of function
        Dim SecondsAmount As Integer

        ' Element 1 of ParamData is a duration whose last character is the unit (S, M, H or D, any
        ' case) and the rest a number. For example, "30m" gives the epoch time 30 minutes from
        ' now. Any other unit leaves 0, and a non-numeric value throws on conversion.
        Dim EvalType As String = ParamData(1).Substring(ParamData(1).Length - 1).ToUpper
        Dim EvalValue As String = ParamData(1).Substring(0, ParamData(1).Length - 1)

        Select Case EvalType
            Case "S"
                SecondsAmount = GetEpochTime(DateTime.UtcNow.AddSeconds(EvalValue))
            Case "M"
                SecondsAmount = GetEpochTime(DateTime.UtcNow.AddMinutes(EvalValue))
            Case "H"
                SecondsAmount = GetEpochTime(DateTime.UtcNow.AddHours(EvalValue))
            Case "D"
                SecondsAmount = GetEpochTime(DateTime.UtcNow.AddDays(EvalValue))
        End Select

        Return SecondsAmount
    End Function


End Module
End Namespace
