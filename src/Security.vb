' Runs two checks over every player whose status is Online. AutoBanCheck resolves each player's
' hostname and raises a host-check event when that name or the IP matches an entry in the player's
' group list. InventoryCheck fetches each inventory as JSON, turns bag, belt and equipment entries
' into item records, raises a banned-item event for the first listed item it finds, and writes
' every record with one shared timestamp. Both set event variables just before processing an event
' so its handlers can read the matched values.
Namespace RAT4
Module Security
    ''' <summary>
    ''' Works on a snapshot of online players taken first, and each player's lookup sits in its own
    ''' Try, so a failed DNS lookup is logged as a warning and the loop moves on to the next player.
    ''' </summary>
    Friend Async Sub AutoBanCheck()
        Dim onlinePlayers As New List(Of _player)
        For Each onlinePlayer As _player In (From pl In Players.PlayerList.Values Where pl.Info.Status = "Online")
            onlinePlayers.Add(onlinePlayer)
        Next
        Try
            For Each p As _player In onlinePlayers
                Dim hostinfo As System.Net.IPHostEntry
                Try
                    hostinfo = Await Utils.GetDnsInfo(p.Info.IP)
                    ' A result without a host name falls back to the IP text, so the substring and
                    ' pattern tests below still have a string to work on.
                    If IsNothing(hostinfo.HostName) Then hostinfo.HostName = p.Info.IP
                    ' Each comma-separated entry of the group's host_check_list is tried in turn;
                    ' the ElseIf chain raises the event at most once per entry even when it
                    ' matches in several ways, while two matching entries raise it twice.
                    For Each word As String In modGroups.GetGroupAttr(p.Info.GroupName, "host_check_list").Split(",").ToList
                        If word = "" Then Continue For
                        ' Set before the test so the event's handlers can read which entry
                        ' matched.
                        cev.SetEventVar("host_check_failed_host", word)
                        ' Case-insensitive substring test: a host name such as dsl-12-34.pool,
                        ' upper-cased, contains the entry dsl upper-cased, so the player fails the
                        ' check.
                        If hostinfo.HostName.ToUpper.Contains(word.ToUpper) Then
                            cev.ProcessEvent("PLAYER FAILED HOST CHECK", , p)
                        ElseIf IsIPRegExMatch(hostinfo.HostName, word) Then
                            cev.ProcessEvent("PLAYER FAILED HOST CHECK", , p)
                        ElseIf IsIPRegExMatch(p.Info.IP, word) Then
                            cev.ProcessEvent("PLAYER FAILED HOST CHECK", , p)
                        End If
                    Next
                Catch ex As Exception
                    Try
                        Utils.RATLog(String.Format("Warning: Unable to retrieve hostname for player {0}({1}), IP {2}", p.Info.Name, p.Info.CrossID, p.Info.IP), False)
                    Catch ex2 As Exception
                        Utils.RATLog("Error in AutoBanCheck: " & ex2.Message, False)
                    End Try
                End Try
            Next
        Catch ex As Exception
            Utils.RATLog("Error performing AutoBanCheck, if this error continues to happen when players join, please submit a bug report. - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns False only when an equipment entry throws; otherwise True, including when both
    ''' features are disabled.
    ''' </summary>
    Friend Async Function InventoryCheck() As Task(Of Boolean)
        ' All settings come from the DEFAULT group, so every player is scanned against the same
        ' banned list whatever their own group.
        Dim bannedItems As List(Of String) = GetGroupAttr("DEFAULT", "banned_items_list").Split(",").ToList
        Dim bannedItemsEnabled As Boolean = GetGroupAttr("DEFAULT", "banned_items_enabled")
        Dim invTrackingEnabled As Boolean = GetGroupAttr("DEFAULT", "inventory_tracker_enabled")
        Dim objTS As Integer
        If Not bannedItemsEnabled And Not invTrackingEnabled Then Return True
        ' One timestamp for the whole pass, so every item written during this scan, across all
        ' players, carries the same time.
        objTS = TimeToUnix(DateTime.Now)
        ' A copy of the online players, so that one who joins or leaves while an inventory is
        ' awaited does not change the list the loop walks.
        For Each p As _player In (From pl In Players.PlayerList.Values Where pl.Info.Status = "Online").ToList
            Dim json As String
            Dim jsonToken As Newtonsoft.Json.Linq.JObject
            Dim invItems As New List(Of _invItem)
            ' A player with no cross id or no inventory yet is skipped; the scan goes on with the others.
            If IsNothing(p) Then Continue For
            If IsNothing(p.Info.CrossID) Then Continue For
            ' Bag and belt are read as arrays of item objects and equipment as an object of named
            ' slots, which is why the two sections are walked differently below.
            json = Await allocs.GetPlayerInventory(p.Info.CrossID)
            jsonToken = Newtonsoft.Json.JsonConvert.DeserializeObject(json)
            If IsNothing(jsonToken) Then Continue For

            ' Reset for each player: once one banned item raises the event, later items of this
            ' player are still recorded but not reported again in this pass.
            Dim firstRun As Boolean = True
            'strip out inventory here
            For Each invLoc As String In New List(Of String)({"bag", "belt"})
                'banned item detection loop
                For Each item In jsonToken(invLoc)
                    Dim jsonItem As Newtonsoft.Json.Linq.JObject
                    ' Empty slots come through with empty text and are skipped.
                    If item.ToString = "" Then Continue For
                    jsonItem = item
                    If IsNothing(jsonItem) Then Continue For
                    Try
                        Dim qty As Integer = 1
                        Dim invItem As New _invItem
                        invItem.Name = jsonItem("name").ToString
                        ' A missing count means a single item, so Count defaults to 1.
                        invItem.Count = If(Not IsNothing(jsonItem("count")), jsonItem("count").ToString, qty)
                        invItem.Quality = jsonItem("quality").ToString
                        invItem.Location = invLoc
                        invItems.Add(invItem)
                        If bannedItemsEnabled AndAlso bannedItems.Count > 0 Then
                            If firstRun Then
                                If bannedItems.Contains(invItem.Name) Then

                                    cev.SetEventVar("banned_item_name", invItem.Name)
                                    cev.SetEventVar("banned_item_count", invItem.Count)
                                    cev.SetEventVar("banned_item_location", invLoc)
                                    Await cev.ProcessEvent("Banned Item Found", , p)
                                    firstRun = False
                                End If
                            End If
                        End If

                        ' Every parsed item is written, banned or not, under the pass timestamp.
                        WritePlayerInventoryItem(p, invItem, objTS)
                    Catch ex As Exception
                        Utils.RATLog("Error processing banned items for player " & p.Info.Name & ": " & ex.Message)
                        Continue For
                    End Try

                Next
            Next
            'strip out equipment here
            For Each item As Newtonsoft.Json.Linq.JProperty In jsonToken("equipment")
                Dim invItemName As String
                Dim invItemCount As Integer
                ' Empty equipment slots have empty values and are skipped.
                If item.Value.ToString = "" Then Continue For
                If item.ToString = "" Then Continue For
                Dim jsonItem As Newtonsoft.Json.Linq.JProperty
                jsonItem = item
                If IsNothing(jsonItem) Then Continue For
                Try
                    invItemName = jsonItem.Value("name").ToString
                    invItemCount = 1
                    If Not IsNothing(jsonItem.Value("count")) Then invItemCount = jsonItem.Value("count").ToString
                    Dim invItem As New _invItem
                    invItem.Name = invItemName
                    invItem.Count = invItemCount
                    invItem.Quality = jsonItem.Value("quality").ToString
                    invItem.Location = "equipment"
                    invItems.Add(invItem)
                    If bannedItemsEnabled Then
                        If firstRun Then
                            If bannedItems.Contains(invItem.Name) Then

                                cev.SetEventVar("banned_item_name", invItem.Name)
                                cev.SetEventVar("banned_item_count", invItem.Count)
                                cev.SetEventVar("banned_item_location", invItem.Location)
                                Await cev.ProcessEvent("Banned Item Found", , p)
                                firstRun = False
                                ' Leaves the equipment loop, so equipment slots after the banned
                                ' piece are not written in this pass.
                                Exit For
                            End If
                        End If
                    End If

                    WritePlayerInventoryItem(p, invItem, objTS)
                Catch ex As Exception
                    Utils.RATLog("Error processing banned items for player " & p.Info.Name & ": " & ex.Message)
                    ' Unlike bag and belt, a failing equipment entry ends the whole scan with
                    ' False, leaving later players unchecked.
                    Return False
                End Try
            Next
            If GetGroupAttr("DEFAULT", "inventory_tracker_enabled") Then
            End If
        Next

        Return True
    End Function

End Module
End Namespace
