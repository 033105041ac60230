Namespace RAT4
Module PingCheck

    Friend PingChecks As New Dictionary(Of String, Integer)
    Friend Async Function CheckOnlinePlayerPings() As Task(Of Boolean)

        ' Players are checked one at a time, and each check is awaited before the next starts.
        For Each pl As Players._player In Players.PlayerList.Values.Where(Function(p) p.Info.Status = "Online")
            Await CheckPing(pl)
        Next


    End Function

    Private Async Function CheckPing(ByVal player As Players._player) As Task(Of Boolean)

        Dim PingEnabled As Boolean = GetGroupAttr(player.Info.GroupName, "ping_enabled")

        Dim MaxPingFailures As Integer = GetGroupAttr(player.Info.GroupName, "ping_max_failures")
        Dim PingThreshhold As Integer = GetGroupAttr(player.Info.GroupName, "ping_max_value")

        If Not PingEnabled Then
            Return True
        Else
            If player.Info.Ping > PingThreshhold Then


                Dim FailureCount As Integer

                If PingChecks.ContainsKey(player.Info.CrossID) Then
                    FailureCount = PingChecks(player.Info.CrossID)
                End If

                ' Counts consecutive high pings. With ping_max_failures at 3, the event fires on
                ' the fourth high ping in a row.
                FailureCount += 1

                If FailureCount > MaxPingFailures Then
                    'ply has failed too many ping checks
                    Await cev.ProcessEvent("PLAYER FAILED PING CHECK", "", player, Nothing)
                    ' The counter is cleared after the event, so a player who stays slow starts
                    ' counting again from one.
                    PingChecks.Remove(player.Info.CrossID)
                    Return False

                Else
                    'update failure count
                    PingChecks.Remove(player.Info.CrossID)
                    PingChecks.Add(player.Info.CrossID, FailureCount)
                End If


            Else
                ' A ping at or under ping_max_value resets the streak.
                PingChecks.Remove(player.Info.CrossID)
            End If
            Return True
        End If

    End Function

End Module
End Namespace
