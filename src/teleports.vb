' Lets players save, list, delete and use named teleport destinations, stored per CrossID in the
' teleport_dests table, with admin variants that act on another player found by name. Each command
' handler reads its arguments from event variables "1" and "2" and checks the caller group's
' tele_enabled attribute. It answers by filling group text templates through cev.ParseAllTokens
' and sending them with Server.Send, after first setting tele_name, tele_coords and similar event
' variables for the templates to use. GetTeleportDestinations feeds every lookup, names are
' matched without regard to case, and SaveDest and DeleteDest write the changes. CanTeleport
' enforces a per-group wait in minutes based on the player's LastTeleport.
Imports Newtonsoft.Json
Namespace RAT4
Module teleports
    Friend Class _position
        Public x As Integer
        Public y As Integer
        Public z As Integer
    End Class

    ''' <summary>
    ''' One row of teleport_dests. PortCoords keeps the coordinate text as stored, and that text is
    ''' what tele_coords and the teleport template receive.
    ''' </summary>
    Friend Structure _teleportDestination
        Public Property id As Integer
        Public Property CrossId As String
        Public Property PortName As String
        Public Property PortCoords As String
    End Structure

    ''' <summary>
    ''' Sets LastTeleport 60 days back and saves it. CanTeleport then sees about 86,400 minutes
    ''' since the last teleport, so the next teleport goes through for any tele_wait_time below
    ''' that.
    ''' </summary>
    Friend Sub ResetTeleport(ev As cev._event, eventContent As String)
        Dim p As Players._player
        p = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)
        p.Info.LastTeleport = Now.AddDays(-60)

        Players.WritePlayerToDB(p)
    End Sub

    ''' <summary>
    ''' Checks, in order, that the group allows teleports, that a name was given, that the player
    ''' reloads from the database and that the wait has passed. It then teleports to the first saved
    ''' destination whose name matches regardless of case.
    ''' </summary>
    Friend Sub AttemptTeleport(ev As cev._event, eventContent As String)
        If ev Is Nothing OrElse ev.PlayerInfo Is Nothing OrElse ev.PlayerInfo.Info Is Nothing Then
            RATLog("Error in AttemptTeleport: ev, ev.PlayerInfo, or ev.PlayerInfo.Info is nothing")
            Exit Sub
        End If

        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo))
            Exit Sub
        End If

        Dim newTeleName As String
        Try
            ' Event variable "1" holds the requested name. It is upper-cased here and each stored
            ' PortName is upper-cased below, so "home" matches "Home".
            newTeleName = cev.GetEventVar("1")
            If Not IsNothing(newTeleName) Then
                newTeleName = newTeleName.ToUpper
            Else
                RATLog("Error in AttemptTeleport: newTeleName is nothing")
                Exit Sub
            End If
        Catch ex As Exception
            RATLog("Error performing teleport: " & eventContent)
            LogException(ex)
            Exit Sub
        End Try

        ' This reloaded record is the one whose LastTeleport is updated and written back after a
        ' successful teleport.
        Dim playerInfo As Players._player = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)
        If playerInfo Is Nothing OrElse playerInfo.Info Is Nothing Then
            RATLog("Error in AttemptTeleport: playerInfo or playerInfo.Info is nothing")
            Exit Sub
        End If

        ' Besides its yes/no answer, CanTeleport sets tele_wait_time and tele_wait_time_left for
        ' the must-wait text.
        If Not CanTeleport(ev) Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_must_wait_txt"), ev.PlayerInfo))
            Exit Sub
        End If

        ' tele_name starts as the name as typed, so tele_not_found_txt can show it; on a match it
        ' is replaced by the stored spelling.
        cev.SetEventVar("tele_name", cev.GetEventVar("1").ToString)
        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        For Each Dest As _teleportDestination In dests
            If Dest.PortName.ToUpper = newTeleName Then
                cev.SetEventVar("tele_name", Dest.PortName)
                cev.SetEventVar("tele_coords", Dest.PortCoords)
                ' Two templates go out: tele_teleport_txt first, then tele_teleport. Both are
                ' filled with the matched destination's name and coordinates.
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_teleport_txt"), ev.PlayerInfo))
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_teleport"), ev.PlayerInfo))

                ' Stamping the time and saving it before leaving starts the next wait; without the
                ' write, CanTeleport would still see the old time.
                playerInfo.Info.LastTeleport = Now.ToString
                Players.WritePlayerToDB(playerInfo)
                Exit Sub
            End If
        Next

        Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_not_found_txt"), ev.PlayerInfo))
    End Sub
    ''' <summary>
    ''' Returns True when the group's tele_wait_time minutes have passed since LastTeleport. An
    ''' empty, missing or "0" LastTeleport counts as 30 days ago (43,200 minutes). Example: with a
    ''' wait of 10 and a last teleport 7 minutes ago, teleDiff is 7, tele_wait_time_left is 3 and
    ''' the result is False. A teleDiff of 10 is still False because the test is &lt;=, while 11
    ''' returns True.
    ''' </summary>
    Private Function CanTeleport(ev As cev._event) As Boolean
        Dim timeBetweenTele As Integer = CInt(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_wait_time"))
        Dim lastTele As Date = If(ev.PlayerInfo.Info.LastTeleport = "" Or IsNothing(ev.PlayerInfo.Info.LastTeleport) Or ev.PlayerInfo.Info.LastTeleport = "0", Now.AddDays(-30), ev.PlayerInfo.Info.LastTeleport)
        Dim teleDiff As Long = DateDiff(DateInterval.Minute, lastTele, Now)
        cev.SetEventVar("tele_wait_time", timeBetweenTele)
        cev.SetEventVar("tele_wait_time_left", timeBetweenTele - teleDiff)

        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo))
            Return False
        End If

        ' A wait of 0 turns the limit off, whatever LastTeleport holds.
        If timeBetweenTele = 0 Then Return True
        If teleDiff <= timeBetweenTele Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Shows the caller's own destinations: a header template, then one item template per
    ''' destination, with tele_name and tele_coords reset for each row. With none saved, only the
    ''' header is sent.
    ''' </summary>
    Friend Sub ListDests(ev As cev._event, eventContent As String)
        Dim playerInfo As Players._player = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)
        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo), False)
            Exit Sub
        End If

        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        ' The limit is set before the header is sent, so the header can show the group's
        ' tele_max_destinations.
        cev.SetEventVar("tele_max_destinations", modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_max_destinations"))
        Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_dests_list_header_txt"), ev.PlayerInfo), False)
        For Each Dest As _teleportDestination In dests
            cev.SetEventVar("tele_name", Dest.PortName)
            cev.SetEventVar("tele_coords", Dest.PortCoords)
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_dests_list_item_txt"), ev.PlayerInfo), False)
        Next
    End Sub
    ''' <summary>
    ''' Lists another player's destinations, found by the name in event variable "1". The
    ''' tele_enabled check, the templates and the token context still come from the caller's group
    ''' and ev.PlayerInfo.
    ''' </summary>
    Friend Sub AdminListDests(ev As cev._event, eventContent As String)
        Dim playerName As String = ""
        Try
            playerName = cev.GetEventVar("1")
        Catch ex As Exception
            RATLog("Error listing teleport destinations for player " & playerName & ": " & eventContent)
            LogException(ex)
            Exit Sub
        End Try

        Dim playerInfo As Players._player = Players.GetPlayer(playerName)
        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo), False)
            Exit Sub
        End If

        ' An unknown player is only logged; the caller gets no message.
        If IsNothing(playerInfo) OrElse IsNothing(playerInfo.Info) Then
            RATLog("Error listing teleport destinations, player not found: " & playerName)
            Exit Sub
        End If

        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        cev.SetEventVar("tele_max_destinations", modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_max_destinations"))
        Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_dests_list_header_txt"), ev.PlayerInfo), False)
        For Each Dest As _teleportDestination In dests
            cev.SetEventVar("tele_name", Dest.PortName)
            cev.SetEventVar("tele_coords", Dest.PortCoords)
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_dests_list_item_txt"), ev.PlayerInfo), False)
        Next
    End Sub

    ''' <summary>
    ''' Deletes one of the caller's own destinations, chosen by event variable "1" and matched
    ''' without regard to case. DeleteDest receives the stored spelling, and tele_delete_failed_txt
    ''' is sent when nothing matches.
    ''' </summary>
    Friend Sub RemoveDest(ev As cev._event, eventContent As String)
        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo), False)
            Exit Sub
        End If

        Dim removeTele As String
        Try
            removeTele = cev.GetEventVar("1").ToUpper
        Catch ex As Exception
            RATLog("Error deleting teleport destination: " & eventContent)
            LogException(ex)
            Exit Sub
        End Try

        ' tele_name holds the typed name for the failure text until a match overwrites it with the
        ' stored name and coordinates.
        cev.SetEventVar("tele_name", cev.GetEventVar("1").ToString)
        Dim playerInfo As Players._player = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)
        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        For Each Dest As _teleportDestination In dests
            If Dest.PortName.ToUpper = removeTele Then
                cev.SetEventVar("tele_name", Dest.PortName)
                cev.SetEventVar("tele_coords", Dest.PortCoords)
                DeleteDest(playerInfo, Dest.PortName)
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_deleted_txt"), ev.PlayerInfo))
                Exit Sub
            End If
        Next

        Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_delete_failed_txt"), ev.PlayerInfo))
    End Sub

    ''' <summary>
    ''' Deletes a named destination of another player: event variable "1" is the player name and "2"
    ''' the destination. Unlike RemoveDest, it has no tele_enabled check. It sends
    ''' tele_delete_failed_txt only when the player or its CrossID is missing, and sends nothing
    ''' when no destination matches.
    ''' </summary>
    Friend Sub AdminDeleteDest(ev As cev._event, eventContent As String)
        Dim playerName As String
        Dim teleName As String

        Try
            playerName = cev.GetEventVar("1")
            teleName = cev.GetEventVar("2").ToUpper
        Catch ex As Exception
            RATLog("Error deleting teleport destination: " & eventContent)
            LogException(ex)
            Exit Sub
        End Try

        Dim playerInfo As Players._player = Players.GetPlayer(playerName)
        If IsNothing(playerInfo) OrElse IsNothing(playerInfo.Info.CrossID) Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_delete_failed_txt"), ev.PlayerInfo))
            Exit Sub
        End If

        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        For Each Dest As _teleportDestination In dests
            If Dest.PortName.ToUpper = teleName Then
                cev.SetEventVar("tele_name", Dest.PortName)
                cev.SetEventVar("tele_coords", Dest.PortCoords)
                ' The upper-cased name is passed on, and DeleteDest's COLLATE NOCASE still matches
                ' the row in whatever case it was saved.
                DeleteDest(playerInfo, teleName)
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_deleted_txt"), ev.PlayerInfo))
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes the rows with the player's CrossID and the given name, comparing the name without
    ''' regard to case, so differently cased duplicates are removed together.
    ''' </summary>
    Private Sub DeleteDest(playerInfo As Players._player, teleName As String)
        Dim sqlConn As DBSQLite._dbSQLite = frmMain.ratDB

        Dim sqlStr As String
        Dim sqlResult As Integer
        Dim sqlParams As New Dictionary(Of String, Object)

        sqlParams.Add("cross_id", playerInfo.Info.CrossID)
        sqlParams.Add("port_name", teleName)
        sqlStr = sqlConn.SqlCommandTextBuilder("DELETE", "teleport_dests", sqlParams, "WHERE cross_id = @cross_id And port_name = @port_name COLLATE NOCASE")
        sqlResult = sqlConn.SqlCommand(sqlStr, sqlParams)
    End Sub

    ''' <summary>
    ''' Writes one destination for the player's CrossID with the given name and coordinates; AddDest
    ''' sets OverwriteExisting after its own case-insensitive search.
    ''' </summary>
    Private Sub SaveDest(playerInfo As Players._player, newTeleName As String, newTeleCoords As String, OverwriteExisting As Boolean)
        Dim sqlConn As DBSQLite._dbSQLite = frmMain.ratDB

        Dim sqlStr As String
        Dim sqlResult As Integer
        Dim sqlParams As New Dictionary(Of String, Object)

        sqlParams.Add("cross_id", playerInfo.Info.CrossID)
        sqlParams.Add("port_name", newTeleName)
        sqlParams.Add("port_coords", newTeleCoords)
        ' Overwrite changes the coordinates of the existing row, matched without regard to case.
        ' Otherwise a new row is inserted.
        If OverwriteExisting Then
            sqlStr = sqlConn.SqlCommandTextBuilder("UPDATE", "teleport_dests", sqlParams, "WHERE cross_id = @cross_id And port_name = @port_name COLLATE NOCASE")
        Else
            sqlStr = sqlConn.SqlCommandTextBuilder("INSERT", "teleport_dests", sqlParams, "")
        End If
        sqlResult = sqlConn.SqlCommand(sqlStr, sqlParams)
    End Sub
    ''' <summary>
    ''' Returns every teleport_dests row for the player's CrossID, in the order the reader yields
    ''' them. When the query gives no reader or no rows, the list is empty, so callers can loop and
    ''' count without a null check.
    ''' </summary>
    Private Function GetTeleportDestinations(playerinfo As Players._player) As List(Of _teleportDestination)
        Dim sqlConn As DBSQLite._dbSQLite = frmMain.ratDB

        Dim sqlStr As String
        Dim sqlQuery As DataTableReader
        Dim sqlParams As New Dictionary(Of String, Object)

        Dim tele As _teleportDestination
        Dim teles As New List(Of _teleportDestination)

        sqlStr = "SELECT * FROM teleport_dests WHERE cross_id = @cross_id"
        Try
            sqlParams.Add("cross_id", playerinfo.Info.CrossID)
        Catch ex As Exception
            RATLog("Error, Function: TeleportDestCount, player CrossID: " & playerinfo.Info.CrossID)
            LogException(ex)
        End Try
        sqlQuery = sqlConn.QueryResultsNew(sqlStr, sqlParams)

        If Not IsNothing(sqlQuery) Then
            If sqlQuery.HasRows Then
                Do While sqlQuery.Read
                    tele = New _teleportDestination
                    tele.id = CInt(sqlQuery.Item("id"))
                    tele.CrossId = CStr(sqlQuery.Item("cross_id"))
                    tele.PortName = CStr(sqlQuery.Item("port_name"))
                    tele.PortCoords = CStr(sqlQuery.Item("port_coords"))
                    teles.Add(tele)
                Loop
            End If
            ' The reader is closed and disposed once read, since callers only need the copied
            ' list.
            sqlQuery.Close()
            sqlQuery.Dispose()
        End If

        Return teles
    End Function

    ''' <summary>
    ''' Saves the caller's current position under the name in event variable "1". An existing name,
    ''' in any case, is overwritten even when the player is at the limit; only a new name is checked
    ''' against tele_max_destinations.
    ''' </summary>
    Friend Async Sub AddDest(ev As cev._event, scriptParams As String)

        Dim enabled As Boolean = CBool(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_enabled"))
        cev.SetEventVar("tele_enabled", enabled)
        If Not enabled Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_disabled_txt"), ev.PlayerInfo), False)
            Exit Sub
        End If

        Dim newTele As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo)
        Dim newTeleName As String
        Try
            newTeleName = cev.GetEventVar("1")
            ' A missing or empty name gets tele_invalid_name_txt and saves nothing.
            If IsNothing(newTeleName) OrElse newTeleName = "" Then
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_invalid_name_txt"), ev.PlayerInfo))
                Exit Sub
            End If
        Catch ex As Exception
            RATLog("Error adding teleport destination: " & newTele)
            LogException(ex)
            Exit Sub
        End Try

        Players.UpdatePlayerData("ONLINE")
        Dim playerInfo As Players._player = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)
        cev.SetEventVar("tele_name", newTeleName)
        cev.SetEventVar("tele_coords", ev.PlayerInfo.Info.Position)
        cev.SetEventVar("tele_max_destinations", modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_max_destinations"))

        Dim dests As List(Of _teleportDestination) = GetTeleportDestinations(playerInfo)
        For Each Dest As _teleportDestination In dests
            If Dest.PortName.ToUpper = newTeleName.ToUpper Then
                SaveDest(playerInfo, newTeleName, ev.PlayerInfo.Info.Position, True)
                Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_saved_txt"), ev.PlayerInfo))
                Exit Sub
            End If
        Next

        ' This count check applies only to new names. With a limit of 5 and 5 saved, a sixth name
        ' gets tele_max_destinations_txt, and a limit of 0 blocks every new name.
        If dests.Count >= CDbl(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_max_destinations")) Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_max_destinations_txt"), ev.PlayerInfo))
            Exit Sub
        End If

        SaveDest(playerInfo, newTeleName, ev.PlayerInfo.Info.Position, False)
        Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "tele_saved_txt"), ev.PlayerInfo))
    End Sub

End Module
End Namespace
