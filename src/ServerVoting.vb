' Lets a player claim a reward for voting for the server on an external voting site. VoteClaim
' checks that the player has a SteamID and that voting is enabled for their group, asks the site's
' API whether the player has voted, and if so posts the claim and hands out items from the group's
' configured grab bag. Every reply to the player is a group text passed through token parsing, and
' unexpected answers are logged with the raw response.
Namespace RAT4
Module ServerVoting
    Friend Sub GetVotingInfo()
    End Sub
    ''' <summary>
    ''' Uses synchronous web requests, so the call returns only after the site has answered the
    ''' status query and, when needed, the claim post.
    ''' </summary>
    Friend Sub VoteClaim(ev As cev._event)
        Dim params() As String = GetCommandParameters(".SERVERVOTECLAIM", ev.Script)
        Dim eventData As String
        eventData = ParseAllTokens(ev.EventContent, ev.PlayerInfo)
        ' Passed to GetGrabBag as its last argument; it stays True when the command has no
        ' parameters.
        Dim claimSingle As Boolean = True
        If IsNothing(ev.PlayerInfo.Info.SteamID) Then
            Utils.RATLog("Player does not have a SteamID, required for this to function: " & ev.Name)
            Exit Sub
        End If
        If modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_enabled") = False Then
            Server.Send(cev.ParseAllTokens(modGroups.GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_disabled_txt"), ev.PlayerInfo))
            Exit Sub
        End If
        If Not IsNothing(params) Then
            ' With parameters, it is True only when there are exactly two and the second is true
            ' in any letter case; a single parameter, or a second of false, gives False.
            If params.Length = 2 AndAlso params(1).ToLower = "true" Then
                claimSingle = True
            Else
                claimSingle = False
            End If
        End If

        ' The API key and the cleaned SteamID go into the query string; this request only reads
        ' the vote state.
        Dim url As String = "https://7daystodie-servers.com/api/?object=votes&element=claim&key=" & Server.Config.ServerVoting.APIKey & "&steamid=" & CleanID(ev.PlayerInfo.Info.SteamID)

        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(url)
        Dim response As System.Net.WebResponse = request.GetResponse()
        Dim dataStream As System.IO.Stream = response.GetResponseStream
        Dim reader As New System.IO.StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd
        If CType(response, System.Net.HttpWebResponse).StatusCode = System.Net.HttpStatusCode.OK Then
            ' The body is a status code: 0 means not voted, 1 means voted but unclaimed, 2 means
            ' already claimed; anything else is treated as an error.
            Select Case responseFromServer
                Case 0
                    ' The vote link is stored as an event variable before the not-voted text is
                    ' parsed, so the text can point the player to it.
                    Dim voteLink As String = GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_url")
                    SetEventVar("server_voting_url", voteLink)
                    Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_notvoted_txt"), ev.PlayerInfo), False)
                Case 1
                    ' Same key and SteamID as the query but with action=post and the POST method,
                    ' which claims the vote on the site.
                    Dim claimVoteUrl As String = "https://7daystodie-servers.com/api/?action=post&object=votes&element=claim&key=" & Server.Config.ServerVoting.APIKey & "&steamid=" & CleanID(ev.PlayerInfo.Info.SteamID)
                    Dim claimVoteRequest As System.Net.WebRequest = System.Net.WebRequest.Create(claimVoteUrl)
                    claimVoteRequest.Method = "POST"
                    Dim cvResponse As System.Net.WebResponse = claimVoteRequest.GetResponse()
                    Dim cvDataStream As System.IO.Stream = cvResponse.GetResponseStream
                    Dim cvReader As New System.IO.StreamReader(cvDataStream)
                    Dim cvResponseFromServer As String = cvReader.ReadToEnd
                    Select Case cvResponseFromServer
                        ' 0 here means the claim was refused, for a vote already claimed or an
                        ' unknown SteamID.
                        Case 0
                            Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_error_txt"), ev.PlayerInfo))
                            Utils.RATLog("Unable to claim vote, Error: Vote already claimed/Unknown SteamId - " & cvResponseFromServer)
                        Case 1
                            Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_claimed_txt"), ev.PlayerInfo))
                            ' Items are granted only after the site confirmed the claim, using the
                            ' group's bag id and item limit.
                            commands.GetGrabBag(ev, GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_bag_id"), GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_max_items"), ev.PlayerInfo, claimSingle)
                        Case Else
                            ' The error text is sent inside its own Try so that a failure while
                            ' sending it still lets the raw response be logged.
                            Try
                                Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_error_txt"), ev.PlayerInfo))
                            Catch ex As Exception
                            End Try
                            Utils.RATLog("Error during vote claim, Error: " & cvResponseFromServer)

                    End Select
                Case 2
                    Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_already_claimed_txt"), ev.PlayerInfo))
                Case Else
                    Try
                        Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_error_txt"), ev.PlayerInfo))
                    Catch ex As Exception
                    End Try
                    Utils.RATLog("Error during vote claim, Error: " & responseFromServer)
            End Select
        Else
            ' A non-OK status gets the generic error text, and the log records the status
            ' description and numeric code.
            Server.Send(cev.ParseAllTokens(GetGroupAttr(ev.PlayerInfo.Info.GroupName, "server_voting_error_txt"), ev.PlayerInfo))
            Utils.RATLog("Invalid respose from voting server: " & CType(response, System.Net.HttpWebResponse).StatusDescription & ", Status Code: " & CInt(CType(response, System.Net.HttpWebResponse).StatusCode))
        End If
        ' Closing the reader and the response releases the status query's connection.
        reader.Close()
        response.Close()


    End Sub

End Module
End Namespace
