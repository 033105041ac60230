' Provides player, cooldown and Discord lookups that log failures through RATLog and LogException
' and fall back to defaults such as -1 or False. The cooldown functions share the CoolDowns list.
' SETCOOLDOWN appends an entry keyed by the player's SteamID and the event name, with an expiry in
' epoch seconds from CDGetExpireTime. ISCOOLDOWN later finds the first matching entry and removes
' it once expired.
Namespace RAT4
Module ASMethods
    Friend Function FUNDSBALANCE(playerid As String) As Integer
        ' Returns -1 when the player found has no SteamID or when the lookup throws; otherwise it
        ' returns Info.Currency.
        Dim returnVal As Integer = -1
        Try
            Dim player = Players.GetPlayer(playerid)
            If player.Info.SteamID = Nothing Then Return -1
            returnVal = player.Info.Currency
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - FUNDSBALANCE: " & ex.Message)
            LogException(ex)
        End Try
        Return returnVal

    End Function
    Friend Function ISFRIEND(player1 As String, player2 As String) As Boolean

    End Function
    Friend Function PLAYERLEVEL(playerId As String) As Integer
        ' Stays -1 only if the lookup or the Stats access throws.
        Dim returnVal As Integer = -1
        Try
            Dim player = Players.GetPlayer(playerId)
            returnVal = player.Stats.Level
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - PLAYERLEVEL: " & ex.Message)
            LogException(ex)
        End Try
        Return returnVal

    End Function
    Friend Function ADMINLEVEL(playerId As String) As Integer
        Dim returnVal As Integer = -1
        Try
            Dim player = Players.GetPlayer(playerId)
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - ADMINLEVEL: " & ex.Message)
            LogException(ex)
        End Try
        Return returnVal

    End Function

    ''' <summary>
    ''' Returns True only when the first entry matching both the player's SteamID and ev.Name has
    ''' not yet expired. No match or any exception gives False.
    ''' </summary>
    Friend Function ISCOOLDOWN(playerId As String, ev As cev._event)
        Dim onCD As Boolean = False
        Try
            Dim player = Players.GetPlayer(playerId)
            ' Iterates over a ToList copy so that removing an entry from CoolDowns inside the loop
            ' does not break the enumeration.
            For Each cooldown As cooldown._cooldown In CoolDowns.ToList
                If cooldown.CrossId = player.Info.SteamID Then
                    If cooldown.Command = ev.Name Then
                        ' Expiry is strict, so at exactly ExpireTime the cooldown still counts as
                        ' active. Expired entries are removed when checked, so the list is pruned
                        ' only as lookups happen.
                        If GetEpochTime(DateTime.UtcNow) > cooldown.ExpireTime Then
                            CoolDowns.Remove(cooldown)
                            onCD = False
                        Else
                            onCD = True
                        End If
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - ISCOOLDOWN: " & ex.Message)
            LogException(ex)
        End Try
        Return onCD
    End Function

    Friend Function SETCOOLDOWN(playerId As String, cdTime As String, ev As cev._event)
        Dim ReturnVal As Boolean = False
        Try
            Dim player = Players.GetPlayer(playerId)
            ' Only the first matching entry is inspected, and it is removed only if expired. An
            ' unexpired one stays, so the list can hold two entries for the same player and event,
            ' and ISCOOLDOWN stops at whichever matches first in list order.
            For Each cooldown As cooldown._cooldown In CoolDowns.ToList
                If cooldown.CrossId = player.Info.SteamID Then
                    If cooldown.Command = ev.Name Then
                        If GetEpochTime(DateTime.UtcNow) > cooldown.ExpireTime Then
                            CoolDowns.Remove(cooldown)

                        End If
                        Exit For
                    End If
                End If
            Next
            Dim newCoolDown As New cooldown._cooldown
            newCoolDown.CrossId = player.Info.SteamID
            newCoolDown.Command = ev.Name
            ' A cdTime such as "10S" becomes the epoch second ten seconds from now. If
            ' CDGetExpireTime throws, no entry is added and False is returned.
            newCoolDown.ExpireTime = CDGetExpireTime(cdTime)
            newCoolDown.PlayerName = player.Info.Name
            CoolDowns.Add(newCoolDown)
            ReturnVal = True
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - SETCOOLDOWN: " & ex.Message)
            LogException(ex)
        End Try
        Return ReturnVal
    End Function
    Friend Function HASDISCORDROLE() As Boolean
        Dim returnVal As Boolean
        Try
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - CHECKDISCORDROLE: " & ex.Message)
            LogException(ex)
        End Try
        Return returnVal
    End Function
    Friend Function GETDISCORDROLEPOS(discordUserId As ULong) As Boolean
        Dim rolepos As Integer = -1

        Try
            ' .Result blocks the caller until GetUserHighestRole completes. The Boolean returned
            ' is True for any position except 0.
            rolepos = frmMain.dBot.GetUserHighestRole(discordUserId).Result
        Catch ex As Exception
            RATLog("ERROR: RSCRIPT - GETDISCORDROLEPOS: " & ex.Message)
            LogException(ex)
        End Try
        Return rolepos <> 0
    End Function

    ''' <summary>
    ''' Parses the same unit-suffixed duration as the ASEvents version, but takes the string
    ''' directly rather than element 1 of a parameter list.
    ''' </summary>
    Private Function CDGetExpireTime(cdTime As Object) As Integer
        'start of function
        Dim SecondsAmount As Integer

        Dim EvalType As String = cdTime.Substring(cdTime.Length - 1).ToUpper
        Dim EvalValue As String = cdTime.Substring(0, cdTime.Length - 1)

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
