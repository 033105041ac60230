Namespace RAT4
Module ASRATCommands
    Private ReadOnly Property dBot As _discord3 ' the bot frmMain.NewBot made last
        Get
            Return frmMain.dBot
        End Get
    End Property
    ''' <summary>
    ''' dBot is read through frmMain on every access, so it follows whichever bot is current, while
    ''' ratDB is copied from frmMain.ratDB once, when the module is first initialized, and is not
    ''' refreshed afterward.
    ''' </summary>
    Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB

    Friend Sub ListEventVars(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
        ' Publishes the names of all known variables as one comma list in the "vars" event
        ' variable, global keys first and then event keys. For example, globals {a, b} and event
        ' vars {c} give "a,b,c".
        cev.SetEventVar("vars", String.Join(",", gVars.globalVars.Keys.ToArray()) & "," & String.Join(",", cev.EventVars.Keys.ToArray()))
    End Sub

    Friend Sub SavePlayerLocation(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
    End Sub
    Friend Sub TimerCreate()
    End Sub
    Friend Sub SetBotStatusText(ByVal rawParams As String, Optional ByVal dataObject As Dictionary(Of String, Object) = Nothing)
        Try
            ' Tokens are expanded before splitting, so a token whose value contains ":" changes
            ' how many parts the split produces.
            rawParams = cev.ParseAllTokens(rawParams, Nothing, dataObject)


            ' Expected layout is "status:type[:url]". For example, "Survival:PLAYING" gives status
            ' "Survival" and type "PLAYING".
            Dim params As List(Of String) = New List(Of String)(rawParams.Split(":"))
            If params.Count < 2 Then
                Utils.RATLog("Error in SetBotStatusText, invalid number of parameters.", False, Nothing, False)
                Exit Sub
            End If
            Dim status As String = params(0)
            Dim statusType As String = params(1)
            Dim online As String
            ' Only exactly three parts set the third value. A value that itself contains ":"
            ' splits into more parts, and then online stays Nothing.
            If params.Count = 3 Then
                online = params(2)
            Else
                online = Nothing
            End If

            Dim sType As Discord.ActivityType
            ' Matching is case-insensitive, and any unrecognized type falls back to Playing rather
            ' than failing.
            Select Case statusType.ToUpper
                Case "WATCHING"
                    sType = Discord.ActivityType.Watching
                Case "PLAYING"
                    sType = Discord.ActivityType.Playing
                Case "STREAMING"
                    sType = Discord.ActivityType.Streaming
                Case "LISTENING"
                    sType = Discord.ActivityType.Listening
                Case Else
                    sType = Discord.ActivityType.Playing
            End Select
            dBot.Client.SetGameAsync(status, online, sType)
        Catch ex As Exception
            Utils.RATLog("Error: " & ex.Message, False, Nothing, False)
        End Try
    End Sub
    Friend Sub DiscordEmbed(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
        Dim sendTo As ULong
        Dim timeStamp As Date
        Dim embedChannel As String
        Dim AddFields As New List(Of String)
        Dim fieldNames() As String
        Dim df As String = "GREEN"
        Dim eb As New Discord.EmbedBuilder

        rawParams = cev.ParseAllTokens(rawParams, Nothing, dataObject)

        Dim paramList As List(Of String)
        Try
            ' Entries are separated by "|", and each one is a "KEY=value" pair, such as
            ' "CHANNEL=general|TITLE=Hi|COLOR=Red".
            paramList = New List(Of String)(rawParams.Split("|"))
        Catch ex As Exception
            Utils.RATLog("Error in DiscordEmbed: " & ex.Message, False, Nothing, False)
        End Try

        Dim channel As String = ""
        Try
            ' Entries are applied in order, so a later entry for the same key overrides an earlier
            ' one. An entry with no "=" raises an index error, and that error is caught by the
            ' outer handler, which stops processing the remaining entries.
            For Each param As String In paramList


                Dim paramSplit As String() = param.Split(New Char() {"="c}, 2)
                Dim cmd As String = paramSplit(0)
                Dim cmdParams As String = paramSplit(1)

                Select Case cmd.Trim.ToUpper
                    Case "CHANNEL"
                        channel = cmdParams
                    Case "COLOR"
                        Try
                            ' Color.FromName accepts any string but returns an unknown color for
                            ' names it does not recognize. Throwing here routes such names into
                            ' the catch, which logs the name and uses green instead.
                            If Not Color.FromName(cmdParams).IsKnownColor Then Throw New ArgumentException(cmdParams)
                            eb.WithColor(Color.FromName(cmdParams).R, Color.FromName(cmdParams).G, Color.FromName(cmdParams).B)
                        Catch ex As Exception
                            Utils.RATLog("Error parsing embed color: " & cmdParams, False, Nothing, False)
                            eb.WithColor(Color.FromName("green").R, Color.FromName("green").G, Color.FromName("green").B)
                        End Try
                    Case "DESC"
                        eb.WithDescription(cmdParams)
                    Case "AUTHOR"
                        eb.WithAuthor(cmdParams, Nothing, Nothing)
                    Case "TITLE"
                        eb.WithTitle(cmdParams)
                    Case "URL"
                        eb.WithUrl(cmdParams)
                    Case "TIMESTAMP"
                        Try
                            ' An empty value stamps the current time. Text that
                            ' DateTimeOffset.Parse rejects is logged, and the current time is used
                            ' instead.
                            eb.WithTimestamp(If(cmdParams <> "", DateTimeOffset.Parse(cmdParams), DateTimeOffset.Now))
                        Catch ex As Exception
                            Utils.RATLog("Error parsing embed timestamp: " & cmdParams, False, Nothing, False)
                            eb.WithCurrentTimestamp()
                        End Try
                    Case "FOOTER"
                        eb.WithFooter(cmdParams, Nothing)
                    Case "IMAGE"
                        eb.WithImageUrl(cmdParams)
                    Case "THUMBNAIL"
                        eb.WithThumbnailUrl(cmdParams)
                    Case "FIELDS"
                        Try
                            ' The field names are only remembered here. They are consumed by a
                            ' later VALUES entry.
                            fieldNames = cmdParams.Split(",")
                        Catch ex As Exception
                        End Try
                    Case "VALUES"
                        Try
                            Dim values As String() = cmdParams.Split(",")
                            ' Each value is paired with the field name at the same position from
                            ' the FIELDS entry. For example, FIELDS=Kills,Deaths with VALUES=5,2
                            ' adds "Kills: 5" and "Deaths: 2". Any exception while pairing is
                            ' logged, and the loop over entries continues.
                            For fc = 0 To values.Count - 1
                                eb.AddField(fieldNames(fc), values(fc), False)
                            Next
                        Catch ex As Exception
                            Utils.RATLog("Error setting field/value pairs: " & ex.Message, False, Nothing, False)
                        End Try
                End Select
            Next
        Catch ex As Exception
            Utils.RATLog("Error in param interation: " & ex.Message, False, Nothing, False)
        End Try

        Dim discordChannel As Discord.IMessageChannel
        Try
            ' The channel is resolved by its name through the bot. A failure during lookup is
            ' logged and aborts the send.
            discordChannel = dBot.Client.GetChannel(dBot.GetChannelIdFromName(channel))
        Catch ex As Exception
            Utils.RATLog("Error: " & ex.Message, False, Nothing, False)
            Exit Sub
        End Try


        If discordChannel Is Nothing Then
            Utils.RATLog("Error: channel not found: " & channel, False, Nothing, False)
            Exit Sub
        End If

        ' The embed is built and sent only while the bot reports a connection. Otherwise the embed
        ' is silently dropped.
        If dBot.IsConnected Then discordChannel.SendMessageAsync(embed:=eb.Build())
    End Sub
    Friend Sub DiscordPlayersEmbed(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
        rawParams = cev.ParseAllTokens(rawParams, Nothing, dataObject)

        ' Layout is "channel[:fields[:color]]". Fields are a comma list of keys such as
        ' NAME,LEVEL,PING. Without a field list, NAME and STEAMID are shown. Without a color,
        ' GREEN is used.
        Dim params As List(Of String) = New List(Of String)(rawParams.Split(":"))
        Dim channelName As String = ""
        Dim cmdParams As New List(Of String)
        Dim discordChannel As Discord.IMessageChannel
        Dim col As String = "GREEN"
        If params.Count > 0 Then
            channelName = params(0)
        End If
        If params.Count > 1 Then
            cmdParams.AddRange(params(1).Split(","))
        Else
            cmdParams.Add("NAME")
            cmdParams.Add("STEAMID")
        End If
        If params.Count > 2 Then
            col = params(2)
        End If
        Try
            discordChannel = dBot.Client.GetChannel(dBot.GetChannelIdFromName(channelName))
        Catch ex As Exception
            Utils.RATLog("Error: " & ex.Message, False, Nothing, False)
            Exit Sub
        End Try
        If discordChannel Is Nothing Then
            Utils.RATLog("Error: channel not found: " & channelName, False, Nothing, False)
            Exit Sub
        End If


        ' Only rows whose Status is 'Online' are reported. The query takes no parameters, so
        ' playerDict stays empty.
        Dim whereClause As String = "Status = 'Online'"

        Dim playerDict = New Dictionary(Of String, Object) From {}
        Dim playerSQL As String = "SELECT * FROM players WHERE " & whereClause
        Dim playerReader As Data.DataTableReader = ratDB.QueryResultsNew(playerSQL, playerDict)

        If playerReader IsNot Nothing Then

            If playerReader.HasRows Then

                ' One separate embed message is sent per online player. Five players online
                ' therefore produce five messages.
                While playerReader.Read

                    Dim eb As New Discord.EmbedBuilder
                    ' The color is applied per embed. A name that Color.FromName does not
                    ' recognize has R, G and B all 0, so it renders black.
                    eb.WithColor(System.Drawing.Color.FromName(col).R, Drawing.Color.FromName(col).G, Drawing.Color.FromName(col).B)

                    ' Keys are trimmed and matched case-insensitively. Keys not listed here add
                    ' nothing, and fields appear in the order the keys were given.
                    For Each fieldKey In cmdParams
                        Select Case fieldKey.Trim.ToUpper
                            Case "COUNTRY"
                                eb.AddField("Country", playerReader("country"), True)
                            Case "NAME"
                                eb.AddField("Name", playerReader("PlayerName"), True)
                            Case "STEAMID"
                                eb.AddField("SteamID", playerReader("SteamID"), True)
                            Case "STATUS"
                                eb.AddField("Status", playerReader("Status"), True)
                            Case "LEVEL"
                                eb.AddField("Level", playerReader("PlayerLevel"), True)
                            Case "GS"
                                eb.AddField("Game Stage", playerReader("GameStage"), True)
                            Case "HEALTH"
                                eb.AddField("Health", playerReader("Health"), True)
                            Case "ZKILLS"
                                eb.AddField("Zombie Kills", playerReader("Kills"), True)
                            Case "PVPKILLS"
                                eb.AddField("PvP Kills", playerReader("PlayerKills"), True)
                            Case "DEATHS"
                                eb.AddField("Deaths", playerReader("Deaths"), True)
                            Case "SCORE"
                                eb.AddField("Score", playerReader("Score"), True)
                            Case "IP"
                                eb.AddField("IP", playerReader("IP"), True)
                            Case "PING"
                                eb.AddField("Ping", playerReader("Ping"), True)
                            Case "POS"
                                eb.AddField("POS", playerReader("pos"), True)
                            Case "DID"
                                ' A didModeEnabled value of 0 shows "No", and any other value
                                ' shows "Yes". This field is the only one added as not inline, so
                                ' it takes its own row in the embed.
                                eb.AddField("DiD", If(playerReader("didModeEnabled") = 0, "No", "Yes"), False)
                            Case "CURRENCY", "BALANCE"
                                ' A NULL currency column is shown as "0" rather than as an empty
                                ' field.
                                eb.AddField("Balance", If(Not IsDBNull(playerReader("currency")), playerReader("currency"), "0"), True)
                        End Select
                    Next

                    discordChannel.SendMessageAsync(embed:=eb.Build())

                End While
            End If

            ' The reader is closed and disposed only when the query returned one. A Nothing reader
            ' skips this step and sends nothing.
            playerReader.Close()
            playerReader.Dispose()
        End If



    End Sub
    Friend Sub DiscordPlayersRaw(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
        Dim whereClause As String = "Status = 'Online'"
        Dim optWhere As String = ""
        Dim playerData As String = ""
        Dim rowTemplate As String
        Dim playerSQL As String
        Dim playerReader As Data.DataTableReader
        Dim playerDict = New Dictionary(Of String, Object) From {}

        rawParams = cev.ParseAllTokens(rawParams, Nothing, dataObject)

        ' Layout is "channel:template". The template's placeholders, such as {player_name} or
        ' {player_ping}, are replaced per online player.
        Dim params As String() = rawParams.Split(":")
        playerSQL = "SELECT * FROM players WHERE " & whereClause & optWhere

        playerReader = ratDB.QueryResultsNew(playerSQL, playerDict)

        ' Split always returns at least one element, so params(1) exists only when a ":" was
        ' present. Without one, the fallback text is used as the row for every player.
        If params.Length > 1 AndAlso Not IsNothing(params(1)) Then
            rowTemplate = params(1)
        Else
            rowTemplate = "Missing Player Row Template in Event"
        End If

        If playerReader IsNot Nothing Then

            If playerReader.HasRows Then

                While playerReader.Read

                    Dim row As String = rowTemplate

                    ' Each placeholder is replaced with the column's ToString. A NULL column
                    ' becomes an empty string, and placeholders not listed here are left in the
                    ' row as written.
                    row = row.Replace("{player_name}", playerReader("PlayerName").ToString)
                    row = row.Replace("{player_steamid}", playerReader("SteamID").ToString)
                    row = row.Replace("{player_status}", playerReader("Status").ToString)
                    row = row.Replace("{player_level}", playerReader("PlayerLevel").ToString)
                    row = row.Replace("{player_gamestage}", playerReader("GameStage").ToString)
                    row = row.Replace("{player_health}", playerReader("Health").ToString)
                    row = row.Replace("{player_kills}", playerReader("Kills").ToString)
                    row = row.Replace("{player_kills_pvp}", playerReader("PlayerKills").ToString)
                    row = row.Replace("{player_deaths}", playerReader("Deaths").ToString)
                    row = row.Replace("{player_score}", playerReader("Score").ToString)
                    row = row.Replace("{player_ip}", playerReader("IP").ToString)
                    row = row.Replace("{player_ping}", playerReader("Ping").ToString)
                    row = row.Replace("{player_country}", playerReader("country").ToString)
                    row = row.Replace("{player_position}", playerReader("pos").ToString)
                    row = row.Replace("{player_did}", playerReader("didModeEnabled").ToString)
                    row = row.Replace("{player_currency}", playerReader("currency").ToString)


                    ' All players' rows are concatenated into a single message, one per line. For
                    ' example, the template "{player_name} ({player_ping})" with two players gives
                    ' "Ann (40)" and "Bo (85)" on separate lines.
                    playerData &= row & vbNewLine

                End While
            End If

            playerReader.Close()
            playerReader.Dispose()
        End If

        ' The message goes to the channel named before the first ":". With no online players,
        ' playerData is still the empty string passed here.
        dBot.SendMessage(playerData, dBot.GetChannelIdFromName(params(0)))
    End Sub
    Friend Sub CancelShutdown(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)

    End Sub
    Friend Sub StartServer(rawParams As String)
        Dim params As String = cev.ParseAllTokens(rawParams, Nothing, Nothing)
        Server.StartServer()
    End Sub

    Friend Sub StopServer(rawParams As String)
    End Sub
    Friend Sub RestartServer(rawParams As String)
    End Sub
    Friend Sub DiscordW(rawParams As String)
        ' Tokens are expanded before the text is appended to the Discord window, with 0 and
        ' Nothing as its other arguments.
        frmMain.AddToDiscordWindow(cev.ParseAllTokens(rawParams, Nothing, Nothing), 0, Nothing)
    End Sub
    Friend Sub CHATW(RawParams As String)
        ' The expanded text is added to the chat window under the "CHAT" type with an empty first
        ' argument.
        frmMain.AddToChatWindow("", cev.ParseAllTokens(RawParams, Nothing, Nothing), "CHAT", Nothing)
    End Sub
    Friend Sub SendEmail(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing)
    End Sub

    Friend Sub SeenPlayer(initiatedBy As String, rawParams As String)
        ' rawParams looks like "TYPE:first||found text||not-found text". The part before the first
        ' ":" picks how the reply is sent, and the "||" list after it supplies the messages.
        Dim ResponseType As String = GetCommandResponseType(rawParams)
        Dim ParamList As List(Of String) = GetParamList(GetCommandRawParams(rawParams), Nothing, False)
        Dim Message As String = ""

        Dim Reader As Data.DataTableReader = Nothing
        Dim SQL As String = ""
        Dim Dict = New Dictionary(Of String, Object) From {}
        Try
            Dim ratMessage As String = CStr(cev.GetEventVar("RAT_MESSAGE"))
            ' The player name is everything after the first space of the triggering message. For
            ' example, "/seen Bob Smith" gives "Bob Smith". With no space, IndexOf returns -1, so
            ' the whole message is used.
            Dim seenPlayerName As String = ratMessage.Substring(ratMessage.IndexOf(" ") + 1)

            SQL = "SELECT last_seen FROM players WHERE player_name = @player_name"

            ' The name is passed as a bound parameter and matched exactly against player_name.
            Dict.Add("player_name", seenPlayerName)
            ' seen_name and seen_time are stored as event variables before the reply is built.
            ' This ensures those values are already set when the reply's tokens are parsed.
            cev.SetEventVar("seen_name", seenPlayerName)
            Reader = ratDB.QueryResultsNew(SQL, Dict)

            ' Only the first matching row is read. A hit uses list entry 1 and a miss uses entry
            ' 2, with seen_time set to "Never". A list shorter than needed throws, and the outer
            ' catch logs it.
            If Reader.HasRows Then
                Reader.Read()
                cev.SetEventVar("seen_time", Reader("last_seen").ToString)
                Message = ParamList(1)
            Else
                cev.SetEventVar("seen_time", "Never")
                Message = ParamList(2)

            End If

            Reader.Close()
            Reader.Dispose()

            cev.SendMessage(ResponseType, initiatedBy, cev.ParseAllTokens(Message, Nothing, Nothing))
        Catch ex As Exception
            Utils.RATLog("ERROR: Failed to process SEENPLAYER, Params:" & rawParams, False, Nothing, False)
            Utils.LogException(ex)
        End Try

    End Sub

    Friend Sub GetGrabBag(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)

    End Sub


    Friend Sub DiscordSayUser(rawParams As String)
        Dim params As String() = rawParams.Split(":")
        ' Layout is "username:message". Only the message part has its tokens expanded. A missing
        ' ":" leaves no params(1), and that raises an exception.
        params(1) = cev.ParseAllTokens(params(1), Nothing, Nothing)


        For Each dUser In dBot.users.Result

            ' The name comparison ignores case, and every user whose name matches receives the
            ' direct message, not just the first.
            If dUser.Username.ToUpper = params(0).ToUpper Then
                dUser.SendMessageAsync(params(1))
            End If

        Next

    End Sub
    Friend Sub DiscordSay(rawParams As String)

        Dim params As String() = rawParams.Split(":")

        Dim message As String = ""
        Dim sendTo As String = ""
        ' With "channel:message", the first part names the channel and the second part is the
        ' text. With no ":", the same single string is used both as the channel name and as the
        ' message.
        If params.Count > 1 Then
            sendTo = dBot.GetChannelIdFromName(params(0))
            message = cev.ParseAllTokens(params(1), Nothing, Nothing)
        Else
            sendTo = dBot.GetChannelIdFromName(params(0))
            message = cev.ParseAllTokens(params(0), Nothing, Nothing)
        End If

        Dim p As Players._player = Nothing
        Dim playerName As String
        Try
            ' The name shown in the local Discord window is the event's player_name when one is
            ' set. Otherwise it is the configured bot name.
            playerName = If(cev.EventVars.ContainsKey("player_name"), cev.GetEventVar("player_name"), Server.Config.Discord.BotName)
        Catch ex As Exception

        End Try

        ' Sending requires both that Discord is enabled in the server config and that the bot is
        ' connected. When either condition fails, nothing is sent or shown.
        If Server.Config.Discord.Enabled And dBot.IsConnected() Then
            ' The message is token-parsed again here, so any tokens produced by the first
            ' expansion are also resolved.
            message = cev.ParseAllTokens(message, Nothing, Nothing)
            dBot.SendMessage(message, sendTo)
            frmMain.AddToDiscordWindow(message, 0, playerName)
        End If

    End Sub
    Friend Sub RandomNumber(RawParams As String)
        ' Layout is "min,max", for example "1,100". Both values are converted with CInt, and the
        ' bounds are handed to Utils.GetRandom unchanged.
        Dim params As String() = RawParams.Split(",")
        Try
            cev.SetEventVar("random_number", Utils.GetRandom(CInt(params(0)), CInt(params(1))))
        Catch ex As Exception
            ' A missing or non-numeric bound is logged, and the variable is cleared to an empty
            ' string. This prevents a stale number from an earlier call from remaining.
            cev.SetEventVar("random_number", "")
            Utils.RATLog("Error in RandomNumber, Params: " & RawParams, False, Nothing, False)

        End Try

    End Sub

    Friend Function CopyEvent(ev As cev._event) As cev._event
        ' A new _event receives each listed member by assignment. Setting CallBackName on the copy
        ' afterward therefore leaves the source event's CallBackName unchanged.
        Dim evCopy As New cev._event
        evCopy.CallBackName = ev.CallBackName
        evCopy.Enabled = ev.Enabled
        evCopy.ID = ev.ID
        evCopy.InitiatedBy = ev.InitiatedBy
        evCopy.IsAdvancedScript = ev.IsAdvancedScript
        evCopy.Name = ev.Name
        evCopy.OrderBy = ev.OrderBy
        evCopy.Parameters = ev.Parameters
        evCopy.Script = ev.Script
        evCopy.Source = ev.Source
        evCopy.Type = ev.Type
        Return evCopy
    End Function
    Friend Sub GetPlayerPosition(ev As cev._event)

        ' A fresh GUID is used both as the EventQueue key and inside the command's /tag. That
        ' shared GUID is what links the queued event to this particular server request.
        Dim queueId As String = Guid.NewGuid.ToString
        Dim newEv As cev._event = CopyEvent(ev)

        ' The copy is marked with the ADDTELEPORT_RETURNED callback, so the original event keeps
        ' its own callback while the queued copy carries the new one.
        newEv.CallBackName = "ADDTELEPORT_RETURNED"

        Dim q As New Dictionary(Of String, Object)
        q.Add("EVENT", newEv)

        cev.EventQueue.Add(queueId, q)

        ' Asks the server for JSON positions of online players, filtered to steamid, name and
        ' position, and tagged RAT-POS-GUID-<queueId>.
        Server.Send("rat-lp /json /strpos /online /filter=steamid,name,position /tag=RAT-POS-GUID-" & queueId, False, Nothing)


    End Sub

    Friend Sub AddTeleport(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing)


    End Sub
    Friend Sub RemoveTeleport(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing)


    End Sub
    Friend Sub ListTeleport(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing)


    End Sub


    Friend Sub DoTeleport(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)


    End Sub


    Friend Sub PLAYERENTEREDAREA(RawParams As String)
        Dim ResponseType As String = GetCommandResponseType(RawParams)
        Dim ParamList As List(Of String) = GetParamList(GetCommandRawParams(RawParams), Nothing, False)
        ' The first "||" entry after the response type is the message to send. The player is
        ' looked up from the player_steamid event variable, and the reply is addressed to that
        ' player's name.
        Dim Message As String = ParamList(0)
        Dim p As Players._player = Players.GetPlayer(cev.GetEventVar("player_steamid"))
        cev.SendMessage(ResponseType, p.Info.Name, cev.ParseAllTokens(Message, Nothing, Nothing))
    End Sub

    Friend Sub BankBalance(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)


    End Sub

    Friend Sub BankModify(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)


    End Sub


    Private Function GetCommandResponseType(RawParams As String) As String
        Dim ReturnValue As String = ""
        Try
            ' The response type is the text before the first ":". With no ":", IndexOf returns -1,
            ' Substring throws, and the exception is logged while "" is returned.
            ReturnValue = RawParams.Substring(0, RawParams.IndexOf(":"))
        Catch ex As Exception
            Utils.RATLog("ERROR: Unable to determine response type, Params:" & RawParams, False, Nothing, False)
            Utils.LogException(ex)
        End Try
        Return ReturnValue
    End Function
    Private Function GetCommandRawParams(RawParams As String) As String
        Dim ReturnValue As String = ""
        Try
            ' Returns the text after the first ":". With no ":", IndexOf returns -1, so the start
            ' index is 0 and the whole string comes back without error.
            ReturnValue = RawParams.Substring(RawParams.IndexOf(":") + 1)
        Catch ex As Exception
            Utils.RATLog("ERROR: Unable to determine parameters, Params:" & RawParams, False, Nothing, False)
            Utils.LogException(ex)
        End Try
        Return ReturnValue
    End Function

    Private Function GetParamList(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing, Optional ParseTokens As Boolean = True) As List(Of String)

        ' The split uses "||" with no options, so empty entries are kept and positions stay
        ' stable. For example, "a||||b" gives "a", "", "b".
        Dim Params As String() = RawParams.Split(New String() {"||"}, System.StringSplitOptions.None)
        Dim ReturnList As New List(Of String)
        Try
            For Each Param In Params
                ' When ParseTokens is False, entries are returned raw, and callers expand tokens
                ' later after setting their own event variables.
                If ParseTokens Then
                    ReturnList.Add(cev.ParseAllTokens(Param, Nothing, DataObject))
                Else
                    ReturnList.Add(Param)
                End If
            Next
        Catch ex As Exception
            Utils.RATLog("ERROR: Unable to parse parameters, RawParams: " & RawParams, False, Nothing, False)
            Utils.LogException(ex)
        End Try
        Return ReturnList

    End Function

    Friend Async Sub Shell(rawParams As String)
        Try
            ' The first space-separated word is the program, and the remaining words become its
            ' arguments. Each remaining word passes through commands.ShellArgument before the
            ' words are rejoined with single spaces.
            Dim paramList As List(Of String) = New List(Of String)(rawParams.Split(" "))
            Dim ShellCmd As String = paramList(0)
            Dim startInfo As New System.Diagnostics.ProcessStartInfo(ShellCmd)
            Dim shellProcess As New Process
            paramList.Remove(paramList(0))
            Dim CmdParams As String = String.Join(" ", paramList.Select(Function(arg) commands.ShellArgument(arg, Nothing)))
            startInfo.WindowStyle = ProcessWindowStyle.Minimized
            ' The process runs from the application's startup folder, so relative program or file
            ' paths resolve there.
            startInfo.WorkingDirectory = Application.StartupPath
            startInfo.Arguments = CmdParams
            ' Standard output redirection requires UseShellExecute to be False, which also lets
            ' CreateNoWindow take effect.
            startInfo.RedirectStandardOutput = True
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            Dim wait As Boolean = True
            ' The command's output reaches callers through the shell_response event variable set
            ' in ShellCallBack. Any exception from starting or reading the process is caught and
            ' logged below.
            Dim Response = Await ShellCallBack(shellProcess, startInfo)
            shellProcess.Close()
            shellProcess.Dispose()

        Catch ex As Exception
            Utils.RATLog("Error performing SHELL command: " & rawParams, False, Nothing, False)
            Utils.LogException(ex)
        End Try

    End Sub


    Private Async Function ShellCallBack(ByVal shellProcess As Process, ByVal startInfo As ProcessStartInfo) As Task(Of String)
        shellProcess.StartInfo = startInfo
        shellProcess.Start()

        ' ReadToEnd blocks until the process closes its standard output, which usually means until
        ' the process exits.
        Dim stdOut As String = shellProcess.StandardOutput.ReadToEnd
        shellProcess.Dispose()

        ' All line breaks are removed, so multi-line output is joined into one line. For example,
        ' "a\r\nb\n" becomes "ab" before trimming.
        stdOut = stdOut.Replace(vbCrLf, "")
        stdOut = stdOut.Replace(vbLf, "")
        stdOut = stdOut.Trim
        ' The cleaned output is stored where later event steps can read it as shell_response.
        cev.SetEventVar("shell_response", stdOut)

    End Function
    Friend Async Sub BankWithdraw(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)


    End Sub


End Module
End Namespace
