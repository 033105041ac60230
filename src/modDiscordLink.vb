Namespace RAT4
Module modDiscordLink
    Private ratDB As _dbSQLite = frmMain.ratDB
    Public Class _DiscordAuthRequest
        Public Property Id As Integer
        Public Property RequesterID As String
        Public Property RequesterName As String
        Public Property RequestDate As DateTime
        Public Property DispositionDate As DateTime
        Public Property Status As String
        Public Property PlayerCrossId As String
        Public Property AuthCode As String
    End Class

    Private Function CreateAuthRequest(pInfo As _player, AuthCode As String, DiscordMessage As Discord.WebSocket.SocketMessage) As Boolean
        Try
            Dim dParams As New Dictionary(Of String, Object)
            Dim qryStr = String.Format("INSERT INTO discord_auth_requests (requester_id, requester_name, request_date, request_status, player_cross_id, auth_code) VALUES ('{0}', '{1}', '{2}', '{3}', '{4}', '{5}');", DiscordMessage.Author.Id, Replace(DiscordMessage.Author.Username, "'", "''"), Now(), "Pending", Replace(pInfo.Info.CrossID, "'", "''"), Replace(AuthCode, "'", "''"))
            Dim StatusCode = ratDB.SqlCommand(qryStr, dParams)
        Catch ex As Exception
            RATLog("Error in CreateAuthRequest", False, ex, False)
            LogException(ex)
            Return False
        End Try

        Return True
    End Function

    Private Function GetAuthRequest(pInfo As _player, AuthCode As String) As _DiscordAuthRequest
        Dim rReq = New _DiscordAuthRequest()
        Try
            Dim dParams As New Dictionary(Of String, Object)
            ' Only pending rows match, so a code stops working once its request is approved.
            Dim qryStr = "SELECT * FROM discord_auth_requests WHERE auth_code = '" & Replace(AuthCode, "'", "''") & "' AND request_status = 'Pending'"
            Dim dtrResults = ratDB.QueryResultsNew(qryStr, dParams)

            If dtrResults IsNot Nothing Then
                If dtrResults.HasRows Then
                    ' If several pending rows share a code, the fields end up holding the last row
                    ' read.
                    Do While dtrResults.Read()
                        rReq.Id = dtrResults("id")
                        rReq.RequesterID = dtrResults("requester_id")
                        rReq.RequesterName = dtrResults("requester_name")
                        rReq.RequestDate = dtrResults("request_date")
                        ' An empty or missing disposition_date leaves DispositionDate at its
                        ' default DateTime value.
                        If IsNothing(dtrResults("disposition_date")) = False Then
                            If dtrResults("disposition_date") <> "" Then
                                rReq.DispositionDate = dtrResults("disposition_date")
                            End If
                        End If
                        rReq.Status = dtrResults("request_status")
                        rReq.PlayerCrossId = dtrResults("player_cross_id")
                        rReq.AuthCode = dtrResults("auth_code")
                    Loop
                End If
            End If
        Catch ex As Exception
            RATLog("Error in GetAuthRequest", False, ex, False)
            LogException(ex)
        End Try
        ' With no match or an error this is an empty request whose AuthCode is Nothing, which
        ' LinkAccount treats as an invalid code.
        Return rReq
    End Function

    Friend Async Function AuthRequest2Game(DiscordMessage As Discord.WebSocket.SocketMessage) As Task(Of Boolean)
        Try
            SetDiscordVars(DiscordMessage)
            Dim dMessage = CStr(GetEventVar("discord_message"))
            If dMessage <> "" Then
                Dim strArr = dMessage.Split(" ")
                ' The first word is the command and the rest is the player name, rejoined with
                ' single spaces, so "!link Big Bob" looks up "Big Bob".
                If strArr.Count > 1 Then
                    Dim targetName = Join(strArr.Skip(1).ToArray(), " ")
                    Dim pInfo = GetPlayer(targetName)
                    If targetName = "" Or pInfo.Info.Status <> "Online" Then
                        frmMain.dBot.SendUserPM(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_player_notfound_txt"), Nothing, Nothing), DiscordMessage.Author.Id)
                        Debug.WriteLine("Player is not currently in game, or no player by that name exists.")
                        Return False
                    End If
                    ' The 7-character code is kept in the discord_auth_code event variable, and
                    ' that same value is stored on the request.
                    SetEventVar("discord_auth_code", GetRandomString(7, False))
                    If CreateAuthRequest(pInfo, GetEventVar("discord_auth_code"), DiscordMessage) Then
                        ' The code is announced in game only if the request row was saved.
                        Send(String.Format(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_send_auth_code_txt"), Nothing, Nothing)), False, Nothing)
                    End If

                End If
            End If
        Catch ex As Exception
            LogException(ex)
        End Try

        Return True
    End Function
    Friend Async Function LinkAccount(pInfo As _player, AuthCode As String) As Task(Of Boolean)
        Try
            Dim authRequest = GetAuthRequest(pInfo, AuthCode)
            If IsNothing(authRequest.AuthCode) Then
                Send(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_code_invalid_txt"), pInfo, Nothing), False, Nothing)
                Return False
            End If

            ' Case is ignored here, so a code typed in lower case still matches.
            If AuthCode.ToUpper <> authRequest.AuthCode.ToUpper Then
                Send(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_code_notfound_txt"), pInfo, Nothing), False, Nothing)
                Return False
            End If

            ' A code only links the player it was issued for, even if another player enters it.
            If IsNothing(authRequest.PlayerCrossId) OrElse authRequest.PlayerCrossId <> pInfo.Info.CrossID Then
                Send(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_code_notfound_txt"), pInfo, Nothing), False, Nothing)
                Return False
            End If

            ' Marking the request Approved keeps it from being matched again.
            Dim dParams = New Dictionary(Of String, Object) From {
                {"disposition_date", Now().ToString},
                {"request_status", "Approved"}
            }
            Dim qry = ratDB.SqlCommandTextBuilder("UPDATE", "discord_auth_requests", dParams, $"WHERE id = {authRequest.Id}")
            Dim dbRes = ratDB.SqlCommand(qry, dParams)

            ' If no row was updated, the player record is left unlinked.
            If dbRes < 1 Then
                Send(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_code_update_failed_txt"), pInfo, Nothing), False, Nothing)
                Return False
            End If

            ' The Discord id is written to the player only after the request is approved.
            pInfo.Info.DiscordLinkAccount = authRequest.RequesterID
            Await WritePlayerToDB(pInfo)


            Send(ParseAllTokens(GetGroupAttr(pInfo.Info.GroupName, "dlink_code_success_txt"), pInfo, Nothing), False, Nothing)

        Catch ex As Exception
            RATLog("Error in LinkAccount", False, ex, False)
            LogException(ex)
        End Try
        Return True
    End Function
End Module
End Namespace
