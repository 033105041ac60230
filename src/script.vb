' Runs an event's script one line at a time. Each line is skipped as a comment, dispatched as a
' dot-prefixed command, or token-expanded and sent to the server. Commands go to variable,
' teleport, bank, server-control, Discord and other handlers. Dot commands are dispatched only
' when the event's CallBackName is empty; otherwise every non-comment line takes the
' token-and-send path. A failing line is logged and the next line still runs.
Imports System.Dynamic
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

Namespace RAT4
Module script
    ''' <summary>
    ''' Reads only the Script, PlayerInfo and CallBackName of ev, and passes ev whole to the
    ''' handlers that take it.
    ''' </summary>
    Friend Sub ProcessEventScript(ev As cev._event)
        ' Called once, before the loop, so whatever it records from ev.PlayerInfo is in place
        ' ahead of every line's token parsing and command handler.
        AddPlayerToEvars(ev.PlayerInfo, "")
        Dim SplittedScript As String() = ev.Script.Split(vbCrLf)

        For Each line As String In SplittedScript
            Try
                ' Strips any line-break characters the split leaves behind, so they don't end up
                ' in a command name, an argument or text sent to the server.
                line = line.Replace(vbCrLf, "")
                line = line.Replace(vbLf, "")
                If line.StartsWith("#") Then Continue For 'Allow for commenting the RATScript.
                ' oText and line stay the same text, so an index found in line is valid for oText
                ' in the Substring calls below.
                Dim oText As String = line
                ' The test has to see the raw text, because the dot decides whether tokens get
                ' expanded. A command line is never passed whole through ParseAllTokens.
                If line.StartsWith(".") And ev.CallBackName = "" Then
                    'Entire line marked for special handling
                    Dim command As String = ""
                    ' The command name is the text between the dot and the first colon. For
                    ' ".SVAR:name:value", IndexOf(":", 1) is 5, so Substring(1, 4) gives "SVAR". A
                    ' name that matches no Case falls through and the line does nothing.
                    If line.Contains(":") Then
                        command = line.Substring(1, line.IndexOf(":", 1) - 1)
                    Else
                        ' With no colon the rest of the line is the name. ".BACKUP" has length 7,
                        ' so Substring(1, 6) gives "BACKUP".
                        command = line.Substring(1, line.Length - 1)
                    End If
                    Select Case command
                        Case "SENDEMAIL"

                        Case "SVAR"
                            ' The Split fields are positional: field 1 is the name and field 2 the
                            ' value, and only the text up to the next colon is used. A missing
                            ' field throws, and the Catch below logs it. Here ParseAllTokens is
                            ' called without ev.PlayerInfo, unlike the plain-line path.
                            SetEventVar(ParseAllTokens(line.Split(":")(1)), ParseAllTokens(line.Split(":")(2)))
                        Case "VAR"
                            GetEventVar(ParseAllTokens(line.Split(":")(1)))
                        Case "CVAR"
                            RemoveEventVar(ParseAllTokens(line.Split(":")(1)))
                        Case "GSVAR"
                            ' Same field layout as SVAR, but it goes to the global variable store.
                            SetCGlobalVar(ParseAllTokens(line.Split(":")(1)), ParseAllTokens(line.Split(":")(2)))
                        Case "GVAR"
                            GetCGlobalVar(ParseAllTokens(line.Split(":")(1)))
                        Case "GCVAR"
                            RemoveCGlobalVar(ParseAllTokens(line.Split(":")(1)))
                        Case "SEENPLAYER"
                            ' Handlers of this form get everything after the first colon,
                            ' untokenized, so ".TELEPORT:a:b" passes "a:b". With no colon, IndexOf
                            ' gives -1, so the whole line including ".SEENPLAYER" is passed.
                            commands.SeenPlayer(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "GETRANDOMGRABBAG"
                            commands.GetRandomGrabBag(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "GETGRABBAG"
                            commands.GetSpecifiedGrabBag(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "ADDTELEPORT"
                            teleports.AddDest(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "REMOVETELEPORT"
                            teleports.RemoveDest(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "ADMINREMOVETELEPORT"
                            teleports.AdminDeleteDest(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "LISTTELEPORTS"
                            teleports.ListDests(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "ADMINLISTTELEPORTS"
                            teleports.AdminListDests(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "TELEPORT"
                            teleports.AttemptTeleport(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "RESETLASTTELEPORT"
                            teleports.ResetTeleport(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "ISINAREA"
                            commands.PLAYERENTEREDAREA(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "SHELL"
                            commands.Shell(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "RANDOMARRAY"
                            commands.ArrayRandomValue(oText.Substring(line.IndexOf(":") + 1))
                        Case "RANDOMNUMBER"
                            commands.RandomNumber(oText.Substring(line.IndexOf(":") + 1))

                        Case "SERVERSTART"
                            Server.StartServer()
                        Case "SERVERSTOP"
                            ' Stopping passes the main form's telCon to the server code.
                            Server.StopServer(frmMain.telCon)
                        Case "SERVERRESTART"
                            ' A restart goes through ServerShutdown with True.
                            Server.ServerShutdown(True)
                        Case "CANCELSHUTDOWN"
                            Server.CancelServerShutdown()
                        Case "LOADTEMPLATE"

                        Case "BANKMODIFY"
                            ' Bank commands get only ev; any text after the colon is not passed
                            ' on.
                            bank.ModifyFunds(ev)
                        Case "BANKTRANSFER"
                            bank.TransferFunds(ev)
                        Case "BANKBALANCE"
                            bank.Balance(ev)
                        Case "BANKWITHDRAW"
                            bank.Withdraw(ev)
                        Case "SERVERVOTECLAIM"
                            ServerVoting.VoteClaim(ev)


                        Case "CHATW"
                            commands.CHATW(ev, oText.Substring(line.IndexOf(":") + 1))

                            'DISCORD
                        Case "DISCORDW"
                            ' Each Discord command runs only while the bot reports it is
                            ' connected; otherwise the line does nothing and logs nothing.
                            If frmMain.dBot.IsConnected Then commands.DiscordW(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DSAY"
                            If frmMain.dBot.IsConnected Then commands.DiscordSay(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DEMBED"
                            If frmMain.dBot.IsConnected Then commands.DiscordEmbed(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DSETSTATUS"
                            If frmMain.dBot.IsConnected Then commands.SetBotStatusText(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DPLAYERSEMBED"
                            If frmMain.dBot.IsConnected Then commands.DiscordPlayersEmbed(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DPLAYERSRAW"
                            If frmMain.dBot.IsConnected Then commands.DiscordPlayersRaw(ev, oText.Substring(line.IndexOf(":") + 1))
                        ' DSAYUSER and DPM are two names for the same handler.
                        Case "DSAYUSER", "DPM"
                            If frmMain.dBot.IsConnected Then commands.DiscordSayUser(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DLINK"
                            If frmMain.dBot.IsConnected Then commands.DiscordAuthUser(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DLINKREQUEST2GAME"
                            If frmMain.dBot.IsConnected Then commands.DiscordRequestLinkGame(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "DLINKREQUEST2DISCORD"
                            If frmMain.dBot.IsConnected Then commands.DiscordRequestLinkDiscord(ev, oText.Substring(line.IndexOf(":") + 1))


                            'TIMER

                        Case "TIMERSETSTATUS"

                        Case "TIMERREMOVE"

                        Case "TIMERCREATE"

                        Case "SAVEPLAYERLOCATION"

                            'MISC
                        Case "LISTVARS"
                            commands.ListEventVars(oText.Substring(line.IndexOf(":") + 1))
                        Case "SETGROUP"
                            Players.SetGroup(ev)
                        Case "NOTIFY"
                            notification.ParseNotify(ev)
                        Case "BACKUP"
                            commands.ServerBackup()

                        ' Both spellings reach the same handler.
                        Case "CALC", "CALCUATE"
                            commands.Calculate(ev, oText.Substring(line.IndexOf(":") + 1))
                        Case "REGEX", "MATCH"
                            commands.REGX(ev, oText.Substring(line.IndexOf(":") + 1))


                    End Select
                Else
                    ' Plain lines, and dot lines when CallBackName is not empty, are
                    ' token-expanded with the player's info. The result is then sent as one line
                    ' to the server.
                    oText = ParseAllTokens(oText, ev.PlayerInfo)
                    Server.Send(oText)
                End If
            Catch ex As Exception
                ' Logs the raw line alongside the exception. The loop then goes on, so one bad
                ' line does not abort the rest of the script.
                RATLog("Error Parsing ProcessEventScript: " & line)
                LogException(ex)
            End Try
        Next
        ' ev is passed ByVal, so this clears only this method's copy of the reference; the
        ' caller's variable is unchanged.
        ev = Nothing
    End Sub

End Module
End Namespace
