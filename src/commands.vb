Imports System.IO
Imports SharpCompress
Imports Discord
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Threading

Namespace RAT4
Module commands

    ''' <summary>
    ''' Read through on every access instead of being stored, so each command below reaches whatever
    ''' instance frmMain.dBot holds at the moment it runs.
    ''' </summary>
    Private ReadOnly Property dBot As _discord3 ' the bot frmMain.NewBot made last
        Get
            Return frmMain.dBot
        End Get
    End Property
    ''' <summary>
    ''' Captured once when the module's fields are initialized, so unlike dBot it keeps the
    ''' reference frmMain.ratDB held at that time.
    ''' </summary>
    Dim ratDB As DBSQLite._dbSQLite = frmMain.ratDB
    ''' <summary>
    ''' Get a list of params for the specified RAT command.  
    ''' eg: .GiveItem(STEAMID,code,qty) => [STEAMID,Code,qty]
    ''' </summary>
    ''' <param name="ratCommand"></param>
    ''' <param name="scriptLine"></param>
    ''' <returns></returns>
    Friend Function GetCommandParameters(ratCommand As String, scriptLine As String) As String()
        ' Takes the first script line that begins with the command name plus ":", fills its
        ' tokens, then splits on ":". Element 0 is the command name itself, so real parameters
        ' start at index 1: ".GETGRABBAG:{player_steamid}:Starter:3:true" gives [".GETGRABBAG",
        ' the id, "Starter", "3", "true"]. Tokens are filled before the split, so a value
        ' containing ":" adds extra elements.
        Try
            Return cev.ParseAllTokens(Split(scriptLine, vbCrLf).First(Function(tmpScriptLine) tmpScriptLine.StartsWith(ratCommand & ":"))).Split(":"c)
        Catch ex As Exception
        End Try
        ' Reached when no line matches (First throws) or parsing fails. Callers index straight
        ' into the result, so their own Try blocks catch what follows.
        Return Nothing
    End Function
    Friend Function GetConditionParameters(ratCommand As String, scriptLine As String) As String()
        ' Pieces may be separated by "||" as well as by line breaks. There is no Try here, so a
        ' missing condition line throws back to the caller.
        Return cev.ParseAllTokens(scriptLine.Split(New String() {"||", vbNewLine}, StringSplitOptions.None).First(Function(tmpScriptLine) tmpScriptLine.StartsWith(ratCommand & ":"))).Split(":"c)
    End Function
    Friend Sub ListEventVars(rawParams As String, Optional dataObject As Dictionary(Of String, Object) = Nothing)
        ' Global variable names come first, then event variable names, joined with commas. For
        ' example, globals a,b and event var x give "a,b,x". A name present in both lists appears
        ' twice.
        cev.SetEventVar("vars", Join(gVars.globalVars.Keys.ToArray, ",") & "," & Join(cev.EventVars.Keys.ToArray, ","))
    End Sub


    Friend Sub REGX(ev As cev._event, RawParams As String)
        Try
            ' Format is "var:pattern||input". The whole string is token-filled first.
            RawParams = cev.ParseAllTokens(RawParams)
            Dim rVar As String = RawParams.Split(":")(0)
            ' Only the second colon piece is used, so a ":" in the pattern or in filled-in text
            ' cuts the rest off.
            Dim rParams As String() = Split(RawParams.Split(":")(1), "||")
            Dim rPattern As String = rParams(0)
            Dim rInput As String = rParams(1)
            ' The first match only: pattern \d+ on "abc123x456" stores "123". When nothing
            ' matches, Value is an empty string and the variable is set to that.
            Dim rResult As String = Regex.Match(rInput, rPattern).Value
            cev.SetEventVar(rVar, rResult)
        Catch ex As Exception
            ' Logs the text after token filling, which is what was actually evaluated.
            RATLog("Error in REGEX/MATCH: " & RawParams)
            LogException(ex)
        End Try
    End Sub
    Friend Sub Calculate(ev As cev._event, RawParams As String)
        Try
            ' Format is "var:expression". Only the expression part is token-filled, so the
            ' variable name is taken literally.
            Dim rVar As String = RawParams.Split(":")(0)
            Dim rInput As String = RawParams.Split(":")(1)
            rInput = cev.ParseAllTokens(rInput)
            ' DataTable.Compute evaluates the arithmetic. With {a}=3, "total:{a}*2" becomes "3*2"
            ' and total is set to 6. The boxed result is stored as returned, without converting it
            ' to text.
            Dim result = New DataTable().Compute(rInput, Nothing)
            cev.SetEventVar(rVar, result)

        Catch ex As Exception
            RATLog("Error in Calculate: " & RawParams)
            LogException(ex)
        End Try

    End Sub

    Friend Sub TimerCreate()

    End Sub
    ''' <summary>
    ''' Format is "status:activity type[:third value]". The whole string is filled with the event
    ''' player's tokens before splitting.
    ''' </summary>
    Friend Sub SetBotStatusText(ev As cev._event, rawParams As String)
        Try
            ' Parse tokens in the raw parameters
            rawParams = cev.ParseAllTokens(rawParams, ev.PlayerInfo)

            ' Split rawParams using ":" as the delimiter
            Dim params As List(Of String) = New List(Of String)(rawParams.Split(":"c))

            ' Ensure we have at least 2 parameters
            If params.Count < 2 Then
                RATLog("Error in SetBotStatusText, invalid number of parameters.")
                Return
            End If

            ' Extract parameters
            Dim botStatus As String = params(0)
            ' Matched case-insensitively below. Unrecognized names fall back to Playing.
            Dim activityTypeName As String = params(1)
            ' Only a piece count of exactly three supplies this value. Four or more pieces leave
            ' it Nothing and drop the rest.
            Dim botActivity As String = If(params.Count = 3, params(2), Nothing)
            Dim activityEnum As ActivityType

            ' Convert activity type string to ActivityType enum
            Select Case activityTypeName.ToUpper()
                Case "WATCHING"
                    activityEnum = ActivityType.Watching
                Case "PLAYING"
                    activityEnum = ActivityType.Playing
                Case "STREAMING"
                    activityEnum = ActivityType.Streaming
                Case "LISTENING"
                    activityEnum = ActivityType.Listening
                Case "COMPETING"
                    activityEnum = ActivityType.Competing
                Case Else
                    activityEnum = ActivityType.Playing ' Default to PLAYING if the type is unknown
            End Select

            ' The returned task is not awaited, so the handler returns before Discord applies the
            ' status.
            dBot.Client.SetGameAsync(botStatus, botActivity, activityEnum)

        Catch ex As Exception
            RATLog("Error: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The parameters are "|"-separated NAME=VALUE pairs, applied in order to a single embed.
    ''' FIELDS must come before VALUES, because VALUES pairs each value with the field name at the
    ''' same position.
    ''' </summary>
    Friend Sub DiscordEmbed(ev As cev._event, rawParams As String)
        Dim vals() As String

        Dim embedParams As List(Of String)

        Dim eChannel As String = ""
        Dim fieldNames As New List(Of String)

        Dim outChannel As IMessageChannel

        Dim eBuilder As New EmbedBuilder

        Try
            ' A "|" inside any value, including filled-in token text, splits the pair list.
            embedParams = rawParams.Split("|").ToList
        Catch ex As Exception
            RATLog("Error in DiscordEmbed: " & ex.Message)
        End Try

        Try
            For Each embedParam In embedParams
                ' The limit of 2 lets a value contain "=". A pair with no "=" has no element 1 and
                ' throws into the outer Catch, so all later pairs are skipped.
                Dim tmpParams() As String = embedParam.Split(New Char() {"="c}, 2)
                Dim pName As String = tmpParams(0)
                Dim pValue As String = cev.ParseAllTokens(tmpParams(1))
                ' Kept unfilled for VALUES, which fills each field after splitting on commas. That
                ' way commas brought in by token text do not shift the field positions.
                Dim rawValue As String = tmpParams(1)
                ' Names are trimmed and uppercased. Unknown names are ignored.
                Select Case pName.Trim.ToUpper
                    Case Is = "CHANNEL"
                        eChannel = cev.ParseAllTokens(pValue)
                    Case Is = "COLOR"
                        Try
                            ' Only named colors are accepted: "Teal" gives 0,128,128. Any unknown
                            ' name throws into the Catch, which logs it and uses green instead.
                            If Not Drawing.Color.FromName(pValue).IsKnownColor Then Throw New ArgumentException(pValue)
                            eBuilder.WithColor(Color.FromName(pValue).R, Color.FromName(pValue).G, Color.FromName(pValue).B)
                        Catch ex As Exception
                            RATLog("Error parsing embed color: " & pValue)
                            eBuilder.WithColor(Color.FromName("green").R, Color.FromName("green").G, Color.FromName("green").B)
                        End Try

                    Case Is = "DESC"
                        eBuilder.WithDescription(cev.ParseAllTokens(pValue))
                    Case Is = "AUTHOR"
                        eBuilder.WithAuthor(cev.ParseAllTokens(pValue), Nothing, Nothing)
                    Case Is = "TITLE"
                        eBuilder.WithTitle(cev.ParseAllTokens(pValue))
                    Case Is = "URL"
                        eBuilder.WithUrl(cev.ParseAllTokens(pValue))
                    ' The value given is ignored; the embed always gets the time at which this
                    ' line runs.
                    Case Is = "TIMESTAMP"
                        Try
                            eBuilder.WithCurrentTimestamp()
                        Catch ex As Exception
                            RATLog("Error parsing embed timestamp: " & pValue)
                        End Try
                    Case Is = "FOOTER"
                        eBuilder.WithFooter(cev.ParseAllTokens(pValue), Nothing)
                    Case Is = "IMAGE"
                        eBuilder.WithImageUrl(cev.ParseAllTokens(pValue))
                    Case Is = "THUMBNAIL"
                        eBuilder.WithThumbnailUrl(cev.ParseAllTokens(pValue))
                    Case Is = "FIELDS"
                        Try
                            ' Field names come from the filled value, so tokens can supply them.
                            vals = pValue.Split(",")
                        Catch ex As Exception
                        End Try
                    Case Is = "VALUES"
                        Try
                            Dim pFields() As String = rawValue.Split(",")
                            For c = 0 To pFields.Count - 1
                                ' Value c is paired with name c. More values than names throws at
                                ' the first missing name, but fields added before that point stay
                                ' in the embed.
                                eBuilder.AddField(vals(c), cev.ParseAllTokens(pFields(c)))
                            Next
                        Catch ex As Exception
                            RATLog("Error setting DEMBED VALUES field, event: " & ev.Name)
                            RATLog("Error message: " & ex.Message)
                        End Try
                End Select
            Next
        Catch ex As Exception
            ' A failing pair ends the whole loop here, but the embed built so far is still sent
            ' below.
            RATLog("Error in param interation: " & ex.Message)
        End Try

        Try
            ' A numeric ID without "#" is used directly. Otherwise the "#" marks are trimmed and
            ' the name is looked up, so "#general" is resolved through "general".
            If IsNumeric(eChannel) And Not eChannel.StartsWith("#") Then
                eChannel = eChannel
            Else
                'Get the channelID (numeric) corresponding to the channel name
                eChannel = dBot.GetChannelIdFromName(eChannel.Trim("#"))
            End If
            ' The string is converted to the numeric ID the client takes. A value that cannot
            ' convert throws, and the embed is dropped.
            outChannel = dBot.Client.GetChannel(eChannel)
        Catch ex As Exception
            RATLog("Error: " & ex.Message)
            Exit Sub
        End Try

        ' Only the embed is sent, with empty message text.
        If dBot.IsConnected Then
            outChannel.SendMessageAsync("", False, eBuilder.Build)
        End If
    End Sub
    Friend Sub DiscordPlayersEmbed(ev As cev._event, rawParams As String)

        'PLayersEmbed=CHANNELNAME:PROPERTIES(NAME,STEAMID,POS,IP):COLOR

        rawParams = cev.ParseAllTokens(rawParams, ev.PlayerInfo)

        'Check to see if class-level parameters have been specified
        Dim foParams As List(Of String) = New List(Of String)(rawParams.Split(":"))

        Dim outChannelID As String = ""
        Dim outFields As List(Of String) = New List(Of String)
        Dim outColor As String = "GREEN"

        Dim outChannel As IMessageChannel

        ' Format is "channel:FIELD,FIELD:color", filled with the event player's tokens before
        ' splitting.
        If foParams.Count > 0 Then outChannelID = foParams(0)
        ' With no field list, each embed shows only the player's name and SteamID.
        If foParams.Count > 1 Then outFields.AddRange(foParams(1).Split(",")) Else outFields.Add("NAME") : outFields.Add("STEAMID")
        ' The color name is not validated. An unknown name gives Color.FromName's empty color,
        ' whose R, G and B are all 0.
        If foParams.Count > 2 Then outColor = foParams(2)

        'Get the channelID (numeric) or Name to GetChannel()
        Try
            If IsNumeric(outChannelID) And Not outChannelID.StartsWith("#") Then
                outChannelID = outChannelID
            Else
                ' Same channel rule as DiscordEmbed: a "#" prefix or a non-numeric value forces a
                ' lookup by name.
                outChannelID = dBot.GetChannelIdFromName(outChannelID.Trim("#"))
            End If
            outChannel = dBot.Client.GetChannel(outChannelID)
        Catch ex As Exception
            RATLog("Error unable to locate output channel: " & outChannelID & vbCrLf & ex.Message)
            Exit Sub
        End Try

        'create an embed for each connected player
        For Each fPlayer In Players.PlayerList.Values.Where(Function(p) p.Info.Status = "Online")
            ' Each online player gets a separate embed and a separate message, so five players
            ' produce five posts and an empty server produces none.
            Dim ePlayer As New EmbedBuilder
            ePlayer.WithColor(Color.FromName(outColor).R, Color.FromName(outColor).G, Color.FromName(outColor).B)

            For Each oField As String In outFields

                ' Fields appear in the order listed. Unknown names are skipped, and a repeated
                ' name adds the field again. Every field is inline.
                Select Case oField.Trim.ToUpper
                    Case Is = "COUNTRY"
                        ' Country is left out entirely when it is Nothing, rather than shown
                        ' empty.
                        If Not IsNothing(fPlayer.Info.Country) Then ePlayer.AddField("Country", fPlayer.Info.Country, True)
                    Case Is = "NAME"
                        ePlayer.AddField("Name", fPlayer.Info.Name, True)
                    Case Is = "STEAMID"
                        ePlayer.AddField("SteamID", fPlayer.Info.SteamID, True)
                    Case Is = "STATUS"
                        ePlayer.AddField("Status", fPlayer.Info.Status, True)
                    Case Is = "LEVEL"
                        ePlayer.AddField("Level", fPlayer.Stats.Level, True)
                    Case Is = "GS"
                        ePlayer.AddField("Game Stage", fPlayer.Stats.Gamestage, True)
                    Case Is = "HEALTH"
                        ePlayer.AddField("Health", fPlayer.Stats.Health, True)
                    Case Is = "ZKILLS"
                        ePlayer.AddField("Zombie Kills", fPlayer.Stats.KilledZombies, True)
                    Case Is = "PVPKILLS"
                        ePlayer.AddField("PvP Kills", fPlayer.Stats.KilledPlayers, True)
                    Case Is = "DEATHS"
                        ePlayer.AddField("Deaths", fPlayer.Stats.Deaths, True)
                    Case Is = "SCORE"
                        ePlayer.AddField("Score", fPlayer.Stats.Score, True)
                    Case Is = "IP"
                        ePlayer.AddField("IP", fPlayer.Info.IP, True)
                    Case Is = "PING"
                        ePlayer.AddField("Ping", fPlayer.Info.Ping, True)
                    Case Is = "POS"
                        ePlayer.AddField("POS", fPlayer.Info.Position, True)
                    Case Is = "CURRENCY", "BALANCE"
                        ' Shows "0" when there is no balance, whether it is missing in memory or
                        ' null from the database.
                        ePlayer.AddField("Balance", If(IsDBNull(fPlayer.Info.Currency) OrElse IsNothing(fPlayer.Info.Currency), "0", fPlayer.Info.Currency), True)
                End Select

            Next

            outChannel.SendMessageAsync("", False, ePlayer.Build)

        Next
    End Sub
    ''' <summary>
    ''' Format is "channel:row template". All rows are combined into one plain message instead of
    ''' one embed per player.
    ''' </summary>
    Friend Sub DiscordPlayersRaw(ev As cev._event, rawParams As String)
        Dim outChannel As String

        'PLayersEmbed=CHANNELNAME:<RAW TEMPLATE>:COLOR

        Dim whereClause As String = " Status = 'Online'"
        Dim whereClauseOptions As String = ""
        Dim playerSQL As String
        Dim sqlParams As New Dictionary(Of String, Object)

        Dim playerDR As DataTableReader

        ' Split before any token filling, so a ":" in the template cuts it at the first colon. The
        ' input needs at least one colon for recParams(1) to exist.
        Dim recParams As String() = rawParams.Split(":")
        ' Only the channel piece is token-filled.
        recParams(0) = cev.ParseAllTokens(recParams(0), ev.PlayerInfo) ' the template's {player_*} are each row's, filled below
        ' The LEFT JOIN keeps online players with no players_rat row. Their joined columns come
        ' back as DBNull, and ToString turns those into empty text.
        playerSQL = "SELECT * FROM players LEFT JOIN players_rat USING (cross_id) WHERE " & whereClause & whereClauseOptions

        ' The database, not the in-memory player list used by DiscordPlayersEmbed, decides who
        ' counts as online here.
        playerDR = ratDB.QueryResultsNew(playerSQL, sqlParams)

        Dim message As String = ""
        Dim RecordTemplate As String

        If Not IsNothing(recParams(1)) Then
            RecordTemplate = recParams(1)
        Else
            RecordTemplate = "Missing Player Row Template in Event"
        End If

        If Not IsNothing(playerDR) Then
            If playerDR.HasRows = True Then
                While playerDR.Read

                    ' Placeholders are replaced per row: "{player_name} ({player_level})" with
                    ' name Ann at level 12 becomes "Ann (12)". Unrecognized placeholders stay as
                    ' written.
                    Dim tmpRecord As String = RecordTemplate
                    tmpRecord = tmpRecord.Replace("{player_name}", playerDR.Item("player_name").ToString)
                    tmpRecord = tmpRecord.Replace("{player_steamid}", playerDR.Item("steam_id").ToString)
                    tmpRecord = tmpRecord.Replace("{player_crossid}", playerDR.Item("cross_id").ToString)
                    tmpRecord = tmpRecord.Replace("{player_xblid}", playerDR.Item("xbl_id").ToString)
                    tmpRecord = tmpRecord.Replace("{player_status}", playerDR.Item("status").ToString)
                    tmpRecord = tmpRecord.Replace("{player_level}", playerDR.Item("level").ToString)
                    tmpRecord = tmpRecord.Replace("{player_gamestage}", playerDR.Item("game_stage").ToString)
                    tmpRecord = tmpRecord.Replace("{player_health}", playerDR.Item("health").ToString)
                    tmpRecord = tmpRecord.Replace("{player_killed_zombies}", playerDR.Item("zombie_kills").ToString)
                    tmpRecord = tmpRecord.Replace("{player_killed_players}", playerDR.Item("player_kills").ToString)
                    tmpRecord = tmpRecord.Replace("{player_deaths}", playerDR.Item("deaths").ToString)
                    tmpRecord = tmpRecord.Replace("{player_score}", playerDR.Item("score").ToString)
                    tmpRecord = tmpRecord.Replace("{player_ip}", playerDR.Item("ip").ToString)
                    tmpRecord = tmpRecord.Replace("{player_ping}", playerDR.Item("ping").ToString)
                    tmpRecord = tmpRecord.Replace("{player_country}", playerDR.Item("country").ToString)
                    tmpRecord = tmpRecord.Replace("{player_position}", playerDR.Item("pos").ToString)
                    tmpRecord = tmpRecord.Replace("{player_currency}", playerDR.Item("bank_balance").ToString)

                    ' Each row ends with a line break, so the message also ends with one.
                    message = message & tmpRecord & vbCrLf
                End While
            Else

            End If
            ' The reader is closed before the message is sent.
            playerDR.Close()
            playerDR.Dispose()

        Else

        End If

        If recParams.Count > 0 Then
            ' Same channel rule as the other Discord commands.
            If IsNumeric(recParams(0)) And Not recParams(0).StartsWith("#") Then
                outChannel = recParams(0)
            Else
                'Get the channelID (numeric) corresponding to the channel name
                outChannel = dBot.GetChannelIdFromName(recParams(0).Trim("#"))
            End If
        Else
            RATLog("Invalid DEMBED command, unable to determine channel name")
            Exit Sub
        End If

        ' Sent even when no rows were read, in which case the message is empty.
        dBot.SendMessage(message, outChannel)

    End Sub
    Friend Sub DiscordW(ev As cev._event, rawParams As String)

        ' Only writes to the local Discord window; nothing is posted to Discord.
        frmMain.AddToDiscordWindow(cev.ParseAllTokens(rawParams, ev.PlayerInfo), 0, Nothing)

    End Sub
    Friend Sub CHATW(ev As cev._event, RawParams As String)

        Dim cMessage As String = cev.ParseAllTokens(RawParams, ev.PlayerInfo)
        'Ignore game chat starting with specified string
        If Not IsNothing(cev.GetEventVar("chat_content")) Then
            ' Chat that begins with the player group's ignore prefix is not echoed.
            If cev.GetEventVar("chat_content").ToString.StartsWith(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "rat_ignore_game_chat_string")) Then Exit Sub
        End If
        ' The filled text goes to the local chat window with an empty sender and the "CHAT" label.
        frmMain.AddToChatWindow("", cMessage, "CHAT")

    End Sub
    Friend Sub SendEmail(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing)

    End Sub
    Friend Sub SeenPlayer(ev As cev._event, rawParams As String)

        ' Format is "type:unused||found text||not-found text".
        Dim responseType As String

        Dim responseParams As List(Of String)

        responseType = GetCommandResponseType(rawParams)

        ' Tokens are left unfilled here on purpose. They are filled at send time, after seen_name
        ' and seen_time are set, so the response texts can use both.
        responseParams = GetParamList(GetCommandRawParams(rawParams), Nothing, False)

        Dim rMessage As String = ""

        Dim ratdr As DataTableReader = Nothing
        Dim sqlStr As String = ""
        Dim sqlParams As New Dictionary(Of String, Object)

        Try

            ' Everything after the first space of the chat line: "/seen Ann Lee" gives "Ann Lee".
            ' With no space, IndexOf returns -1, so the whole line is used.
            Dim playerName As String = cev.GetEventVar("chat_content").Substring(cev.GetEventVar("chat_content").IndexOf(" ") + 1)
            ' Matches the exact stored name through a bound parameter.
            sqlStr = "SELECT last_seen FROM players WHERE player_name = @player_name"
            sqlParams.Add("player_name", playerName)

            'Store the playername for later use
            cev.SetEventVar("seen_name", playerName)

            ratdr = ratDB.QueryResultsNew(sqlStr, sqlParams)

            If ratdr.HasRows Then
                ratdr.Read()
                ' Only the first matching row is read.
                cev.SetEventVar("seen_time", ratdr("last_seen").ToString)
                rMessage = responseParams(1)
            Else
                cev.SetEventVar("seen_time", "Never")
                rMessage = responseParams(2)
            End If
            ratdr.Close()
            ratdr.Dispose()
            ' The reply goes to whoever started the event, through the channel named by the type
            ' piece.
            cev.SendMessage(responseType, ev.InitiatedBy, ParseAllTokens(rMessage, ev.PlayerInfo))
        Catch ex As Exception
            RATLog("ERROR: Failed to process SEENPLAYER, Params:" & rawParams)
            LogException(ex)
        End Try

    End Sub
    Friend Sub GetRandomGrabBag(ev As cev._event, rawParams As String)
        Try
            ' The bag is chosen before the script line is read, so a bad script line still costs a
            ' random pick.
            Dim randomBag As _GrabBag = GetRandomBag()

            ' Script line is ".GETRANDOMGRABBAG:player:count[:true]". Index 0 is the command name.
            Dim gbParams() As String = GetCommandParameters(".GETRANDOMGRABBAG", ev.Script)

            Dim iCount As Integer = gbParams(2)

            ' Duplicates are allowed only when a fourth parameter is present and equals "true" in
            ' any letter case.
            Dim allowDuplicates As Boolean = gbParams.Length = 4 AndAlso gbParams(3).ToLower = "true"

            Dim player As Players._player = GetPlayer(gbParams(1))

            If IsNothing(randomBag) OrElse randomBag.id = Nothing Then
                RATLog("Unable to locate a bag")
                Exit Sub
            End If
            ' Set before the items are handed out, so header, row and footer texts can show the
            ' bag name.
            cev.SetEventVar("gb_bag_name", randomBag.Name)
            GetGrabBag(ev, randomBag.id, iCount, player, allowDuplicates)
        Catch ex As Exception
            ' Unlike the other grab-bag handler, this logs only the event name and not the
            ' exception.
            RATLog("Error processing GetRandomGrabBag for event: " & ev.Name)
        End Try
    End Sub
    Friend Sub GetSpecifiedGrabBag(ev As cev._event, rawParams As String)
        Try
            Dim bagParams As String()
            Dim specBagId As Integer

            'Get the command parameters from the event script, parse tokens/substitutions
            bagParams = GetCommandParameters(".GETGRABBAG", ev.Script)

            'Get the id of the bag from the command parameters 
            specBagId = GetBagIdFromName(bagParams(2))

            ' Get number of items 
            Dim itemCount As Integer = bagParams(3)

            ' Get player object of target                
            Dim player As Players._player = GetPlayer(bagParams(1))

            ' Check for the allow-duplicates flag, set to false if not present
            Dim allowDuplicates As Boolean = bagParams.Length = 5 AndAlso bagParams(4).ToLower() = "true"

            ' A bag id of 0 is treated as "no bag with that name".
            If specBagId = 0 Then
                RATLog("Unable to locate a bag with name: " & bagParams(2))
                Exit Sub
            End If
            ' Stores the name as written in the script after token filling, not a name read back
            ' from storage.
            cev.SetEventVar("gb_bag_name", bagParams(2))
            GetGrabBag(ev, specBagId, itemCount, player, allowDuplicates)

        Catch ex As Exception
            RATLog("Error processing GetSpecifiedBag for event: " & ev.Name)
            LogException(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Every message goes through Server.Send after being filled with the target player's tokens.
    ''' The texts and the item command come from that player's group attributes, in this order:
    ''' header, then a row and a command for each item, then the footer.
    ''' </summary>
    Friend Sub GetGrabBag(ev As cev._event, bagId As Integer, itemCount As Integer, pInfo As Players._player, Optional allowDuplicates As Boolean = True)

        Dim resultItems As List(Of _ResultItem)

        ' A missing player, Info or CrossID stops the handout with only a log entry.
        If IsNothing(pInfo) OrElse IsNothing(pInfo.Info) OrElse IsNothing(pInfo.Info.CrossID) Then
            RATLog("Error looking up player data for event: " & ev.Name & ", please check the script syntax.")
        Else
            Try

                ' The item list is loaded on first use and reused afterwards.
                If AllItems.Count <= 0 Then LoadAllItems()

                ' Get a list of N random items from the bag   
                resultItems = modGrabBags.GetBagItems(bagId, itemCount, allowDuplicates)

                ' Header and footer are optional: an empty attribute sends nothing.
                Dim headerText As String = GetGroupAttr(pInfo.Info.GroupName, "grabbag_header_txt")

                If headerText <> "" Then Server.Send(ParseAllTokens(headerText, pInfo))

                'Iterate through the items in the bag, sending a CPI to the player for each.
                For Each itm As _ResultItem In resultItems

                    'Set the event_vars for the item details
                    cev.SetEventVar("gb_item_name", itm.ItemName)
                    ' These variables are overwritten for each item, so the row text and command
                    ' filled in the same pass see the current item.
                    cev.SetEventVar("gb_item_code", itm.ItemCode)

                    ' The item code is matched against the item list's Name. An unknown code gets
                    ' an empty category, so its quality is blanked.
                    Dim gItem As gameItem = AllItems.Where(Function(itm2) itm2.Name = itm.ItemCode).FirstOrDefault
                    Dim itemCategory As String = If(IsNothing(gItem), "", gItem.Category.ToLower)

                    ' Quality is shown only for tools, weapons and armor.
                    If itemCategory = "tool" OrElse itemCategory = "weapon" OrElse itemCategory = "armor" Then
                        cev.SetEventVar("gb_item_quality", itm.Quality)
                    Else
                        cev.SetEventVar("gb_item_quality", "")
                    End If

                    cev.SetEventVar("gb_item_quantity", itm.Quantity)

                    Dim cpmInstalledAttr As String = GetGroupAttr(pInfo.Info.GroupName, "cpm_installed")
                    Dim cpmInstalled As Boolean
                    Dim qualityToken As String

                    ' When the attribute parses as True and the item has a quality, " 0" is
                    ' appended to the item command. If the attribute is not a boolean,
                    ' qualityToken stays Nothing, which & treats as empty, so the command goes out
                    ' unchanged.
                    If Boolean.TryParse(cpmInstalledAttr, cpmInstalled) Then
                        qualityToken = If(cpmInstalled AndAlso cev.GetEventVar("gb_item_quality") <> "", " 0", "")
                    Else
                        'Something is terribly wrong if we can't detect if CPM is installed

                    End If

                    Dim rowTxt As String = GetGroupAttr(pInfo.Info.GroupName, "grabbag_row_txt")
                    Dim itemCMD As String = GetGroupAttr(pInfo.Info.GroupName, "grabbag_item_cmd")

                    If Not rowTxt = "" Then Server.Send(ParseAllTokens(rowTxt, pInfo))
                    ' Sent for every item, even when the row text is empty.
                    Server.Send(ParseAllTokens(itemCMD & qualityToken, pInfo))

                Next

                Dim footerText As String = GetGroupAttr(pInfo.Info.GroupName, "grabbag_footer_txt")
                If Not footerText = "" Then Server.Send(ParseAllTokens(footerText, pInfo))

            Catch ex As Exception
                ' Stops after logging, so no footer is sent for a failed handout.
                RATLog("Error getting grabbag: " & ex.Message)
                Exit Sub
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Copies the Discord author and message text into event variables that later token filling
    ''' reads. The failures are swallowed, so on error the variables keep their earlier values.
    ''' </summary>
    Friend Sub SetDiscordVars(dMessage As Discord.WebSocket.SocketMessage)
        Try
            Dim myLock = New Object()
            SyncLock myLock
                Dim dUser As String = dMessage.Author.Discriminator
                Dim dAuthor As String = dMessage.Author.Username
                Dim dMsg As String = dMessage.CleanContent

                cev.SetEventVar("discord_author", dAuthor)
                cev.SetEventVar("discord_display_name", dMessage.Author.GlobalName)
                ' Username and discriminator joined with "#": "alpha" with "0001" gives
                ' "alpha#0001". DiscordSayUser uses this value as the PM target.
                cev.SetEventVar("discord_author_id", dAuthor & "#" & dUser)
                cev.SetEventVar("discord_uid", dUser)

                cev.SetEventVar("discord_message", dMsg)
            End SyncLock

        Catch ex As Exception
        End Try
    End Sub
    Friend Sub DiscordSayUser(ev As cev._event, rawParams As String)
        Try
            ' The stored Discord message is re-read first, so the reply goes to that message's
            ' author.
            SetDiscordVars(cev.GetEventVar("RAT_DMESSAGE"))
            ' Format is "anything:message". Only the second piece is used, so text after a second
            ' colon is dropped.
            Dim userMSG As String() = rawParams.Split(":")
            userMSG(1) = ParseAllTokens(userMSG(1), ev.PlayerInfo)
            ' "|" becomes a line break: "Hi|Welcome" is sent as two lines.
            Dim msgText = userMSG(1).Replace("|", vbCrLf)
            Dim userID As String = cev.GetEventVar("discord_author_id")
            dBot.SendUserPM(msgText, userID)
        Catch ex As Exception
            LogException(ex)
        End Try

    End Sub
    Friend Sub DiscordRequestLinkGame(ev As cev._event, rawParams As String)
        'Something the player typed in the game looks like they are trying to link their game account
        'with their discord account.  Generate the auth token here for a same thread return to the player.
        Try
            ' Runs before SetDiscordVars, so the Discord variables describe the same message that
            ' produced the auth request.
            AuthRequest2Game(cev.GetEventVar("RAT_DMESSAGE"))
            'Set event_vars for the discord user that corresponds to the auth code.
            SetDiscordVars(cev.GetEventVar("RAT_DMESSAGE"))
        Catch ex As Exception
            LogException(ex)
        End Try
    End Sub
    Friend Sub DiscordRequestLinkDiscord(ev As cev._event, rawParams As String)
        'Something the player typed in Discord looks like they are trying to link their discord account
        'with their game account.
        Try
            SetDiscordVars(cev.GetEventVar("RAT_DMESSAGE"))
        Catch ex As Exception
            LogException(ex)
        End Try
    End Sub
    Friend Sub DiscordClearText(ev As cev._event, rawParams As String)
        Dim options As New RequestOptions
    End Sub
    Friend Sub DiscordSay(ev As cev._event, rawParams As String)

        'Ignore game chat starting with specified string
        If Not IsNothing(cev.GetEventVar("chat_content")) Then
            If cev.GetEventVar("chat_content").ToString.StartsWith(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "rat_ignore_game_chat_string")) Then Exit Sub
        End If

        ' Format is "channel:message".
        Dim sayParams As String() = rawParams.Split(":")

        Dim dMessage As String
        Dim dChannel As String

        If sayParams.Count > 0 Then
            If IsNumeric(sayParams(0)) And Not sayParams(0).StartsWith("#") Then
                dChannel = cev.ParseAllTokens(sayParams(0))
            Else
                'Get the channelID (numeric) corresponding to the channel name
                dChannel = dBot.GetChannelIdFromName(cev.ParseAllTokens(sayParams(0)).Trim("#"))
            End If
            ' Every piece after the channel is rejoined with ":", so the message keeps its colons:
            ' "general:Time: 5" sends "Time: 5" to general.
            dMessage = cev.ParseAllTokens(String.Join(":", sayParams.Skip(1)), ev.PlayerInfo)
        Else
            RATLog("Invalid DSAY Command: " & rawParams)
            Exit Sub
        End If

        ' "|" in the message becomes a line break.
        dMessage = dMessage.Replace("|", vbCrLf)

        Dim username As String
        Try
            ' The name shown in the local window is the event's player name when one is set,
            ' otherwise the configured bot name.
            username = If(cev.EventVars.ContainsKey("player_name"), cev.GetEventVar("player_name"), Server.Config.Discord.BotName)
        Catch ex As Exception

        End Try

        ' The local window is updated only when the message is actually sent.
        If Server.Config.Discord.Enabled And dBot.IsConnected Then
            dBot.SendMessage(dMessage, dChannel)
            Call frmMain.AddToDiscordWindow(dMessage, Nothing, username)
        End If

    End Sub
    Friend Sub ArrayRandomValue(RawParams As String)
        ' Format is "var:a,b,c". One element is stored at random, chosen by passing the first and
        ' last index to GetRandom.
        Dim rVar As String = RawParams.Split(":")(0)
        Dim randomArray() As String = RawParams.Split(":")(1).Split(",")
        Try
            cev.SetEventVar(rVar, randomArray(GetRandom(0, randomArray.Length - 1)))

        Catch ex As Exception
            RATLog("Error in ArrayRandomValue: " & ex.Message)
        End Try
    End Sub
    Friend Sub RandomNumber(RawParams As String)

        Try
            ' Format is "min,max" or "min,max:var". With three or more colon pieces, no variable
            ' is set.
            Dim rParams() As String = RawParams.Split(":")

            Dim rNumbers() As String = rParams(0).Split(",")
            If rParams.Length = 1 Then
                'Set the event_var "random_number" to the resultant random number (this will be overwritten for each new random number generated
                cev.SetEventVar("random_number", GetRandom(rNumbers(0), rNumbers(1)))
            ElseIf rParams.Length = 2 Then
                'use the second token (after the ":") as the user defined event_var to set with the resultant random number
                'eg: .OtherName = RANDOMNUMBER:10,20:var_name will set the event_var "var_name" to the resultant random number
                cev.SetEventVar(rParams(1), GetRandom(rNumbers(0), rNumbers(1)))
            End If
        Catch ex As Exception
            ' Logging is wrapped again so that a failure while building the log text cannot
            ' escape.
            Try
                RATLog(String.Format("RandomNumber: Error generating random number, rawParams: {0} - {1}", RawParams, ex.Message))
            Catch ex2 As Exception
                RATLog("Error in RandomNumber: " & ex2.Message)
            End Try
        End Try

    End Sub
    Friend Function CopyEvent(ev As cev._event) As cev._event
        ' Copies only the members listed. PlayerInfo is not among them, so it stays at the new
        ' instance's default.
        Dim newEv As New cev._event
        newEv.CallBackName = ev.CallBackName
        newEv.Enabled = ev.Enabled
        newEv.ID = ev.ID
        newEv.InitiatedBy = ev.InitiatedBy
        newEv.IsAdvancedScript = ev.IsAdvancedScript
        newEv.Name = ev.Name
        newEv.OrderBy = ev.OrderBy
        newEv.Parameters = ev.Parameters
        newEv.Script = ev.Script
        newEv.Source = ev.Source
        newEv.Type = ev.Type
        Return newEv
    End Function
    Friend Sub PLAYERENTEREDAREA(ev As cev._event, RawParams As String)
        Dim responseType As String
        Dim responseParams As List(Of String)

        responseType = GetCommandResponseType(RawParams)
        responseParams = GetParamList(GetCommandRawParams(RawParams), Nothing, False)

        ' Only the first "||" piece is used. Its tokens are filled at send time without a player
        ' argument.
        Dim rMessage As String = responseParams(0)
        ' The target is found through the player_steamid event variable, and the message is
        ' addressed by that player's name.
        Dim player As Players._player = GetPlayer(cev.GetEventVar("player_steamid"))

        cev.SendMessage(responseType, player.Info.Name, ParseAllTokens(rMessage))

    End Sub
    Private Function GetCommandResponseType(RawParams As String) As String
        Dim outVal As String = ""
        Try
            ' Text before the first colon: "PM:hello||x" gives "PM". With no colon, Substring
            ' throws, which is logged, and "" is returned.
            outVal = RawParams.Substring(0, RawParams.IndexOf(":"))
        Catch ex As Exception
            RATLog("ERROR: Unable to determine response type, Params:" & RawParams)
            LogException(ex)
        End Try
        Return outVal
    End Function
    Private Function GetCommandRawParams(RawParams As String) As String
        Dim outVal As String = ""
        Try
            ' Text after the first colon. With no colon, IndexOf returns -1, so the whole string
            ' comes back without an error.
            outVal = RawParams.Substring(RawParams.IndexOf(":") + 1)
        Catch ex As Exception
            RATLog("ERROR: Unable to determine parameters, Params:" & RawParams)
            LogException(ex)
        End Try
        Return outVal
    End Function
    ''' <summary>
    ''' Processes RAT command params. Commands like KickPlayer:SomePlayer||Get off the server||10
    ''' Should return a list of strings - SomePlayer, Get off the server, 10
    ''' Pass in a dictionary to aid in templates
    ''' </summary>
    ''' <param name="RawParams"></param>
    ''' <param name="DataObject"></param>
    ''' <param name="ParseTokens"></param>
    ''' <returns></returns>
    Private Function GetParamList(RawParams As String, Optional DataObject As Dictionary(Of String, Object) = Nothing, Optional ParseTokens As Boolean = True) As List(Of String)
        ' Empty pieces are kept so positions stay fixed: "a||||c" gives ["a", "", "c"].
        Dim tmpParams() As String = RawParams.Split(New String() {"||"}, StringSplitOptions.None)
        Dim outVal As New List(Of String)
        Try
            For Each prm In tmpParams
                If ParseTokens Then
                    ' Filled without a player, so only global, event and DataObject values apply.
                    outVal.Add(cev.ParseAllTokens(prm, Nothing, DataObject))
                Else
                    outVal.Add(prm)
                End If

            Next
        Catch ex As Exception
            RATLog("ERROR: Unable to parse parameters, RawParams: " & RawParams)
            LogException(ex)
        End Try
        Return outVal
    End Function
    Friend Async Sub Shell(ev As cev._event, rawParams As String)

        Try
            ' The command line is split on single spaces. The first word is the program and the
            ' rest are arguments, so an author's quoted phrase with spaces still becomes separate
            ' words.
            Dim shellCmd As List(Of String) = rawParams.Split(" "c).ToList
            Dim shellFile As String = shellCmd(0)
            Dim startInfo As New ProcessStartInfo(shellFile)
            Dim shellProcess As New Process
            ' Removes the first occurrence of that value, which is always the word at index 0.
            shellCmd.Remove(shellCmd(0))
            ' Each word is filled and quoted on its own by ShellArgument.
            Dim shellArgs As String = String.Join(" ", shellCmd.Select(Function(arg) ShellArgument(arg, ev.PlayerInfo)))
            startInfo.WindowStyle = ProcessWindowStyle.Minimized
            ' Relative paths in the arguments resolve against the application folder.
            startInfo.WorkingDirectory = Application.StartupPath
            startInfo.Arguments = shellArgs
            ' Redirecting output requires UseShellExecute to be False, which is set on the next
            ' line.
            startInfo.RedirectStandardOutput = True
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True

            ' Completes only after the program's output has been read and stored in
            ' shell_response.
            Dim response = Await ShellCallBack(shellProcess, startInfo)

            shellProcess.Close()
            shellProcess.Dispose()
        Catch ex As Exception
            RATLog("Error performing SHELL command: " & rawParams)
            LogException(ex)
        End Try

    End Sub
    ''' <summary>
    ''' One word of a SHELL command line. A word that holds tokens is filled and quoted as one
    ''' argument (quotes around it are the author's and are dropped), so that the text a token brings,
    ''' such as a player's name or chat, adds no arguments of its own. Other words stay as written.
    ''' </summary>
    Friend Function ShellArgument(word As String, player As Players._player) As String
        ' Words with no "{" cannot hold tokens and pass through as written.
        If Not word.Contains("{") Then Return word
        ' All surrounding quote marks are removed before filling, so the word is quoted exactly
        ' once below.
        Dim value As String = cev.ParseAllTokens(word.Trim(""""c), player)
        ' Backslashes before a quote are doubled and the quote is escaped, then trailing
        ' backslashes are doubled so they cannot escape the closing quote. For example, a"b\
        ' becomes "a\"b\\".
        Return """" & Regex.Replace(Regex.Replace(value, "(\\*)""", "$1$1\"""), "(\\+)$", "$1$1") & """"
    End Function
    ''' <summary>
    ''' The body has no Await, so it runs synchronously on the caller's thread. ReadToEnd blocks
    ''' until the program closes its output.
    ''' </summary>
    Private Async Function ShellCallBack(shellProcess As Process, startInfo As ProcessStartInfo) As Task(Of String)
        Dim response As String
        Dim reader As StreamReader
        shellProcess.StartInfo = startInfo
        shellProcess.Start()
        reader = shellProcess.StandardOutput

        response = reader.ReadToEnd()
        shellProcess.Dispose()
        ' All line breaks are removed and the ends are trimmed: "ok\r\n" becomes "ok", and
        ' "a\r\nb\n" becomes "ab".
        response = response.Replace(vbCrLf, "")
        response = response.Replace(vbLf, "")
        response = response.Trim

        cev.SetEventVar("shell_response", response)

    End Function

    Friend Async Sub DiscordAuthUser(ev As cev._event, rawParams As String)
        Try
            ' The token-filled text is passed to LinkAccount for the event's player. Both outcomes
            ' just return.
            If Await LinkAccount(ev.PlayerInfo, ParseAllTokens(rawParams)) Then

                Exit Sub
            Else
                Exit Sub
            End If
        Catch ex As Exception
            LogException(ex)
        End Try
    End Sub
    Friend Async Sub ServerBackup()

        ' The label update runs after the awaited backup finishes. When started from the UI
        ' thread, it resumes there.
        If Await modBackups.Start() Then
            ' Records the finish time in the form year-month-day @ hours:minutes:seconds.
            frmMain.lblLastBackup.Text = "Last Backup" & vbCrLf & DateTime.Now.ToString("yyyy-MM-dd @ HH:mm:ss")
        Else
            RATLog("Error performing automated backup!")
        End If

    End Sub

End Module
End Namespace
