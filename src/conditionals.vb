Namespace RAT4
''' <summary>
''' Evaluates the condition text attached to an event and decides whether the event may proceed.
''' Inside this module, RV = True means a check failed and processing stops, and RV = False means
''' the check passed.
''' </summary>
Module conditionals

    ''' <summary>
    ''' Converts a duration such as "30M" into an absolute epoch time. The last character is the
    ''' unit (S, M, H or D, any case) and the rest is the amount, so "30M" becomes UtcNow plus 30
    ''' minutes. Any other unit falls through and the function returns 0, the Integer default.
    ''' ParamData(1) must have at least one character.
    ''' </summary>
    Private Function CDGetExpireTime(ParamData) As Integer
        Dim unit As String = ParamData(1).Substring(ParamData(1).Length - 1).ToUpper
        Dim amount As String = ParamData(1).Substring(0, ParamData(1).Length - 1)

        Select Case unit
            Case "S" : Return GetEpochTime(DateTime.UtcNow.AddSeconds(CDbl(amount)))
            Case "M" : Return GetEpochTime(DateTime.UtcNow.AddMinutes(CDbl(amount)))
            Case "H" : Return GetEpochTime(DateTime.UtcNow.AddHours(CDbl(amount)))
            Case "D" : Return GetEpochTime(DateTime.UtcNow.AddDays(CDbl(amount)))
        End Select
    End Function
    ''' <summary>
    ''' Every access reads frmMain.dBot again, so the role checks below use whichever bot object is
    ''' current at the moment of the call.
    ''' </summary>
    Private ReadOnly Property dBot As _discord3 ' the bot frmMain.NewBot made last
        Get
            Return frmMain.dBot
        End Get
    End Property
    ''' <summary>
    ''' Returns True when any condition fails and False when all pass. Parameters hold one condition
    ''' line per newline, and each line holds items separated by "||". Every item must pass, because
    ''' the first failure exits both loops. The result therefore acts as an AND across all items. An
    ''' item whose keyword matches no case leaves RV as it was.
    ''' </summary>
    Friend Async Function StartProcess(ByVal ev As cev._event) As Task(Of Boolean)
        Dim RV As Boolean = False
        Dim Conditionals As String() = ev.Parameters.Split(New String() {vbNewLine}, StringSplitOptions.None)
        ' The text being tested comes from three sources in order of precedence: a Discord
        ' message's content wins over the chat_content event variable, which wins over the event's
        ' own content.
        Dim chatcontent As String = If(EventVars.ContainsKey("chat_content"), GetEventVar("chat_content"), ev.EventContent)
        Dim DMessage As Discord.WebSocket.SocketMessage = If(EventVars.ContainsKey("RAT_DMESSAGE"), GetEventVar("RAT_DMESSAGE"), Nothing)
        If Not IsNothing(DMessage) Then chatcontent = DMessage.Content
        For Each CCondition In Conditionals
            ' A condition text that is a single empty line counts as passing. Empty lines among
            ' several others match no keyword and leave RV unchanged.
            If Conditionals.Count = 1 And CCondition = "" Then RV = False : Exit For
            Dim strsplit As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
            ' Tokens are expanded before the line is split. A token value containing "||" or ":"
            ' therefore changes how the line breaks into items and fields.
            CCondition = ParseAllTokens(CCondition, ev.PlayerInfo)
            Dim Params As String() = CCondition.Split(New String() {"||"}, StringSplitOptions.None)
            ' When there is no chat text, the whole line is skipped and RV keeps its previous
            ' value.
            If Not IsNothing(chatcontent) Then
                For Each ParamItem As String In Params
                    ' Fields are split on every colon, so only the text up to the next colon
                    ' reaches the checks below. This applies to literals, regex patterns and
                    ' durations alike.
                    Dim DataArray As String() = ParamItem.Split(":")
                    Dim Req As String = DataArray(0).ToUpper
                    Select Case Req
                        ' Format is ISVAR:left:op:right. For example, "ISVAR:5:<:10" compares as
                        ' integers (5 < 10), so it passes.
                        Case "ISVAR", "ISVARC"
                            ' Discord-triggered events skip this check entirely, leaving RV
                            ' unchanged. The same applies to LEVEL, ALEVEL and COOLDOWN.
                            If ev.InitiatedBy <> "Discord" Then
                                Try
                                    ' The numeric path is used only when both sides are numeric.
                                    ' Otherwise the comparison is a string comparison that
                                    ' supports only "=" and "!=". An unknown operator leaves RV
                                    ' untouched.
                                    If IsNumeric(DataArray(1)) AndAlso IsNumeric(DataArray(3)) Then
                                        Dim V1Int As Integer = DataArray(1)
                                        Dim V2Int As Integer = DataArray(3)
                                        Dim CheckType As String = DataArray(2)
                                        Select Case CheckType
                                            Case "<" : If V1Int < V2Int Then RV = False Else RV = True
                                            Case ">" : If V1Int > V2Int Then RV = False Else RV = True
                                            Case "=" : If V1Int = V2Int Then RV = False Else RV = True
                                            Case "!=" : If V1Int <> V2Int Then RV = False Else RV = True
                                        End Select

                                    Else
                                        Dim var1str As String = DataArray(1)
                                        Dim var2str As String = DataArray(3)
                                        Dim StrCheckType As String = DataArray(2)
                                        Select Case StrCheckType
                                            Case "=" : If DataArray(0).ToUpper = "ISVARC" Then ' case sensitive compare
                                                    If String.Compare(var1str, var2str, False) = 0 Then RV = False Else RV = True
                                                Else
                                                    If String.Compare(var1str, var2str, True) = 0 Then RV = False Else RV = True
                                                End If
                                            Case "!=" : If DataArray(0).ToUpper = "ISVARC" Then ' case sensitive compare
                                                    If String.Compare(var1str, var2str, False) <> 0 Then RV = False Else RV = True
                                                Else
                                                    If String.Compare(var1str, var2str, True) <> 0 Then RV = False Else RV = True
                                                End If
                                        End Select
                                    End If
                                Catch ex As Exception
                                    RATLog("Error parsing: " & DataArray(0).ToUpper, False)
                                    LogException(ex)
                                End Try

                            End If
                        Case "CONTAINS"
                            ' The argument is a space-separated word list, and the item passes if
                            ' any single word is found. For example, "CONTAINS:hi hello" passes
                            ' for "oh hello there".
                            Dim words As String() = DataArray(1).Split(" "c)
                            Dim containsAny As Boolean = False
                            For Each word As String In words
                                If chatcontent.Contains(word) Then
                                    containsAny = True
                                    Exit For
                                End If
                            Next
                            If containsAny Then RV = False Else RV = True
                        Case "STARTSWITH"
                            ' Passes if the text begins with any one of the space-separated words.
                            Dim words As String() = DataArray(1).Split(" "c)
                            Dim containsAny As Boolean = False
                            For Each word As String In words
                                If chatcontent.StartsWith(word) Then
                                    containsAny = True
                                    Exit For
                                End If
                            Next
                            If containsAny Then RV = False Else RV = True
                        Case "ENDSWITH"
                            ' Passes if the text ends with any one of the space-separated words.
                            Dim words As String() = DataArray(1).Split(" "c)
                            Dim containsAny As Boolean = False
                            For Each word As String In words
                                If chatcontent.EndsWith(word) Then
                                    containsAny = True
                                    Exit For
                                End If
                            Next
                            If containsAny Then RV = False Else RV = True
                        Case "EQUALS"
                            If chatcontent.Equals(DataArray(1), StringComparison.OrdinalIgnoreCase) Then RV = False Else RV = True
                        Case "CSEQUALS"
                            If chatcontent.Equals(DataArray(1), StringComparison.Ordinal) Then RV = False Else RV = True
                        Case "HASFUNDS"
                            If HasFunds(ev) = False Then RV = True Else RV = False
                        Case "ISBLOODMOON"
                            ' Passes only while the bloodmoon_now event variable converts to True.
                            RV = Not CBool(GetEventVar("bloodmoon_now"))
                        Case "ISGROUP"
                            ' Takes a comma-separated group list, with each name trimmed and
                            ' compared case-insensitively. A player whose group name is empty
                            ' passes regardless of the list.
                            Dim groups As String() = DataArray(1).Split(",")
                            RV = True
                            For Each group As String In groups
                                ' Trim any spaces to handle cases where spaces are around the names
                                group = group.Trim()
                                If ev.PlayerInfo.Info.GroupName.ToUpper = group.ToUpper OrElse ev.PlayerInfo.Info.GroupName = "" Then RV = False
                            Next
                        Case "LEVEL", "PLEVEL", "PLAYERLEVEL"
                            If ev.InitiatedBy <> "Discord" Then
                                Try
                                    ' The first character is the operator and the rest is the
                                    ' level. For example, ">10" gives reqlevel 10 and checklevel
                                    ' ">". Only <, > and = are recognised, and a parse error is
                                    ' logged without changing RV.
                                    Dim reqlevel As Integer = DataArray(1).Substring(1)
                                    Dim plevel As Integer = ev.PlayerInfo.Stats.Level
                                    Dim checklevel As String = DataArray(1).Substring(0, 1)
                                    Select Case checklevel
                                        Case "<" : If plevel < reqlevel Then RV = False Else RV = True
                                        Case ">" : If plevel > reqlevel Then RV = False Else RV = True
                                        Case "=" : If plevel = reqlevel Then RV = False Else RV = True
                                    End Select
                                Catch ex As Exception
                                    RATLog("Error parsing required level: " & ParamItem, False)
                                    LogException(ex)
                                End Try
                            End If
                        Case "ALEVEL", "ADMINLEVEL"
                            If ev.InitiatedBy <> "Discord" Then
                                Try
                                    Dim plevel As Integer = ev.PlayerInfo.Stats.AdminLevel
                                    ' Uses the same operator-prefix format as LEVEL. Unlike LEVEL,
                                    ' a parse error here makes the item fail.
                                    Dim reqlevel As Integer = DataArray(1).Substring(1)
                                    Dim checklevel As String = DataArray(1).Substring(0, 1)
                                    Select Case checklevel
                                        Case "<" : If plevel < reqlevel Then RV = False Else RV = True
                                        Case ">" : If plevel > reqlevel Then RV = False Else RV = True
                                        Case "=" : If plevel = reqlevel Then RV = False Else RV = True
                                    End Select
                                    ' An admin level of -1 fails the check no matter what the
                                    ' comparison gave.
                                    If plevel = -1 Then RV = True 'if admin level is -1, just return true
                                Catch ex As Exception
                                    RV = True
                                    RATLog("Error parsing required Alevel: " & ParamItem, False)
                                    LogException(ex)
                                End Try
                            End If
                        Case "COOLDOWN"
                            If ev.InitiatedBy <> "Discord" Then
                                Try
                                    ' If the event is still cooling, this fires the "IS COOLING
                                    ' DOWN" event and fails. Otherwise the cooldown is recorded
                                    ' and the item passes. Because evaluation stops at the first
                                    ' failure, a cooldown is only recorded once every item before
                                    ' it has passed. Place COOLDOWN last if other checks must not
                                    ' start it.
                                    If Cooldown.IsCooling(ev) = True Then
                                        ProcessEvent("IS COOLING DOWN", "")
                                        RV = True

                                    Else
                                        Cooldown.Add(ev, DataArray)
                                        RV = False
                                    End If
                                Catch ex As Exception
                                    ' An exception is logged and leaves RV unchanged.
                                    RATLog("Error processing cooldowns: " & ex.Message, False)
                                End Try

                            End If
                        Case "CHECKDISCORDROLE"
                            Dim userID As ULong
                            ' For Discord events, the message author is checked. For in-game
                            ' events, the player's linked Discord account is checked.
                            If ev.InitiatedBy = "Discord" Then
                                userID = DMessage.Author.Id
                            Else
                                userID = ev.PlayerInfo.Info.DiscordLinkAccount
                            End If

                            Try
                                Dim requiredRolePosition As Integer = -1

                                ' Retrieve the highest role position of the user
                                Dim userHighestRole As Integer = dBot.GetUserHighestRole(userID).Result
                                Dim comparisonType As String = DataArray(1)
                                ' Determine the position of the required role
                                requiredRolePosition = dBot.GetRolePosition(DataArray(2))

                                ' The operators <, >, <= and >= compare role positions. "="
                                ' instead asks whether the user actually holds the named role. Any
                                ' other operator leaves RV as it was.
                                Select Case comparisonType
                                    Case ">"
                                        If userHighestRole > requiredRolePosition Then RV = False Else RV = True
                                    Case "<"
                                        If userHighestRole < requiredRolePosition Then RV = False Else RV = True
                                    Case "<="
                                        If userHighestRole <= requiredRolePosition Then RV = False Else RV = True
                                    Case ">="
                                        If userHighestRole >= requiredRolePosition Then RV = False Else RV = True
                                    Case "="
                                        ' Passes if the user has the role
                                        If Await dBot.UserHasRole(ParseAllTokens(DataArray(2)), userID) = True Then RV = False Else RV = True

                                End Select

                            Catch ex As Exception
                                ' Any failure while looking up roles makes the item fail.
                                RV = True
                                System.Diagnostics.Debug.WriteLine(ex.Message)
                            End Try

                        Case "TIMER"
                            ' Passes when the upper-cased argument ends with the chat text. For
                            ' example, "TIMER:EVERY5MIN" passes for the text "5MIN" but not for
                            ' "5min".
                            If DataArray(1).ToUpper.EndsWith(chatcontent) = False Then RV = True Else RV = False

                        Case "DCHANNEL"
                            ' This check applies only to Discord events. The argument may be a
                            ' channel name, compared case-insensitively, or the channel ID as
                            ' text.
                            If ev.InitiatedBy = "Discord" Then
                                If DataArray(1).ToUpper = DMessage.Channel.Name.ToUpper OrElse DataArray(1) = DMessage.Channel.Id.ToString Then RV = False Else RV = True
                            End If

                        Case "ISMATCH", "ISREGEX"
                            Dim RegEXCMD As String = DataArray(1)
                            Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(chatcontent, RegEXCMD)
                            ' Captures.Count is above zero only when the match succeeds, so the
                            ' item passes when the pattern is found anywhere in the text.
                            If match.Captures.Count > 0 Then RV = False Else RV = True
                    End Select
                    ' Stops at the first failing item of this line, so the remaining items are not
                    ' evaluated.
                    If RV = True Then Exit For
                Next

            End If
            ' A failed line ends evaluation, and later lines are never checked.
            If RV = True Then Exit For
        Next
        Return RV
    End Function
End Module
End Namespace
