Namespace RAT4
Module bank

    ''' <summary>
    ''' Checks if a player has enough funds in their bank to complete a purchase or funds transfer
    ''' </summary>
    ''' <param name="ev">the _event structure containing the event data</param>
    ''' <returns>Boolean</returns>
    Friend Function HasFunds(ev As cev._event) As Boolean

        Dim evcontent As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo, Nothing)

        Dim conditions() As String = GetConditionParameters("HASFUNDS", ev.Parameters)
        Dim price As String
        Dim player As Players._player = Players.GetPlayer(ev.PlayerInfo.Info.CrossID)

        If IsNothing(player.Info.CrossID) Then
            RATLog("Error looking up player data for event: " & ev.Name & ", please check the script syntax.", False, Nothing, False)
            Return False
        End If

        Dim enabled As Boolean = CBool(GetGroupAttr(player.Info.GroupName, "bank_enabled"))

        If enabled = False Then
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_disabled_txt"),
                                           ev.PlayerInfo, Nothing), False, Nothing)
            Return False
        End If

        ' get cost value
        Try
            price = conditions(1)
        Catch ex As Exception
            RATLog("Error modifying player funds: " & evcontent, False, Nothing, False)
            LogException(ex)
            Return False
        End Try

        Dim buyCount As Integer
        Dim itemCost As Integer
        ' handle multibuy if @ is present in the price, otherwise process as funds transfer
        Dim priceParameter As String = conditions(1)
        If priceParameter.Contains("@") Then
            buyCount = CInt(priceParameter.Split("@"c)(0))
            itemCost = CInt(priceParameter.Split("@"c)(1))
            price = "-" & buyCount * itemCost
            cev.SetEventVar("item_count", buyCount)
            cev.SetEventVar("item_cost", itemCost)
            cev.SetEventVar("item_total_cost", price.Replace("-", ""))
        End If

        ' set the event variable
        cev.SetEventVar("bank_funds_amount", price.Replace("-", ""))
        cev.SetEventVar("bank_balance", player.Info.Currency)

        ' do they have the funds?
        If player.Info.Currency >= CDbl(price.Replace("-", "")) Then
            Return True
        Else
            ' send has funds false message
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_has_funds_false_txt"),
                                 ev.PlayerInfo, Nothing), False, Nothing)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks to see how many funds a player has in their bank
    ''' </summary>
    ''' <param name="ev">a _event structure containing the event data</param>
    Friend Sub Balance(ev As cev._event)

        Dim evcontent As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo, Nothing)

        Dim commands() As String = GetCommandParameters(".BANKBALANCE", ev.Script)
        Dim player As Players._player = Players.GetPlayer(commands(1))

        If IsNothing(player.Info.CrossID) Then
            RATLog("Error looking up player data for event: " & ev.Name & ", please check the script syntax.", False, Nothing, False)
            Exit Sub
        End If

        Dim enabled As Boolean = CBool(GetGroupAttr(player.Info.GroupName, "bank_enabled"))

        If enabled = False Then
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_disabled_txt"),
                                           ev.PlayerInfo, Nothing), False, Nothing)
            Exit Sub
        End If

        If CStr(player.Info.Currency) = "" Then
            player.Info.Currency = 0
        End If

        cev.SetEventVar("bank_balance", player.Info.Currency)
        Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_balance_txt"),
                                       ev.PlayerInfo, Nothing), False, Nothing)

    End Sub

    ''' <summary>
    ''' Withdraws funds from the player's bank
    ''' </summary>
    ''' <param name="ev">a _event structure containing the event data</param>
    Friend Sub Withdraw(ev As cev._event)

        Dim evcontent As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo, Nothing)

        Dim commands() As String = GetCommandParameters(".BANKWITHDRAW", ev.Script)

        Dim value As Integer = CInt(commands(2))
        Dim player As Players._player = Players.GetPlayer(commands(1))

        If IsNothing(player.Info.CrossID) Then
            RATLog("Error looking up player data for event: " & ev.Name & ", please check the script syntax.", False, Nothing, False)
            Exit Sub
        End If

        Dim enabled As Boolean = CBool(GetGroupAttr(player.Info.GroupName, "bank_enabled"))

        If enabled = False Then
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_disabled_txt"),
                                           ev.PlayerInfo, Nothing), False, Nothing)
            Exit Sub
        End If

        ' handle conversion rates
        Dim bank_exchange_rate As String = GetGroupAttr(player.Info.GroupName, "bank_exchange_rate")
        Dim value_after_exchange As Double = Math.Floor(value - ((CDbl(bank_exchange_rate) / 100) * value))

        cev.SetEventVar("bank_exchange_rate", bank_exchange_rate)
        cev.SetEventVar("bank_exchange_value", value_after_exchange)
        cev.SetEventVar("bank_withdraw_amount", value_after_exchange)

        If CStr(player.Info.Currency) = "" Then
            player.Info.Currency = 0
        End If

        cev.SetEventVar("bank_balance", player.Info.Currency)

        If player.Info.Currency < value_after_exchange Then
            ' send has funds false message
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_has_funds_false_txt"),
                                 ev.PlayerInfo, Nothing), False, Nothing)
            Exit Sub
        Else
            player.Info.Currency -= value_after_exchange
            cev.SetEventVar("bank_balance", player.Info.Currency)
            Players.WritePlayerToDB(player)

            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_exchange_cmd"),
                                           ev.PlayerInfo, Nothing), False, Nothing)
            Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_withdraw_txt"),
                                           ev.PlayerInfo, Nothing), False, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Transfers funds from one player to another
    ''' </summary>
    ''' <param name="ev">the _event structure containing the event data</param>
    Friend Async Sub TransferFunds(ev As cev._event)

        Try

            Dim commands() As String = GetCommandParameters(".BANKTRANSFER", ev.Script)
            Dim evcontent As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo, Nothing)
            Dim player As Players._player = Players.GetPlayer(commands(1))
            Dim price As String

            If IsNothing(player.Info.CrossID) Then
                RATLog("Error looking up player data for player " & commands(1) & ", event: " & ev.Name & ", please check the script syntax.", False, Nothing, False)
                Exit Sub
            End If

            Dim enabled As Boolean = CBool(GetGroupAttr(player.Info.GroupName, "bank_enabled"))

            If enabled = False Then
                Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_disabled_txt"),
                                               ev.PlayerInfo, Nothing), False, Nothing)
                Exit Sub
            End If

            ' get cost value
            price = commands(2)
            Dim message As Boolean = False
            If commands.Length >= 4 Then message = CBool(commands(3))

            ' handle multibuy if @ is present in the price, otherwise process as funds transfer
            Dim priceParameter As String = commands(2)
            If priceParameter.Contains("@") Then
                ' parse tokens for the item count
                priceParameter = cev.ParseAllTokens(priceParameter, ev.PlayerInfo, Nothing)
                Dim buyCount As Integer = CInt(priceParameter.Split("@"c)(0))
                Dim itemCost As Integer = CInt(priceParameter.Split("@"c)(1))
                ' The payer pays the total to the payee, as with a plain price.
                price = CStr(buyCount * itemCost)
                cev.SetEventVar("item_count", buyCount)
                cev.SetEventVar("item_cost", itemCost)
                cev.SetEventVar("item_total_cost", price.Replace("-", ""))
            End If

            ' set the event variable
            cev.SetEventVar("bank_funds_amount", price.Replace("-", ""))

            Dim payee As Players._player

            If commands.Length = 5 Then

                ' transfers to a different account
                payee = Players.GetPlayer(commands(4))
                If player.Info.CrossID = payee.Info.CrossID Then
                    Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_pay_self_txt"), player, Nothing), False, Nothing)
                    Exit Sub
                End If

                ' adjust the player's balance, write to the db
                player.Info.Currency -= CDbl(price)
                Await Players.WritePlayerToDB(player)

                ' adjust the payee's balance, write to the db
                payee.Info.Currency += CDbl(price)
                Await Players.WritePlayerToDB(payee)

                ' payee vars
                cev.AddPlayerToEvars(payee, "payee")

            End If

            ' bank balance vars
            cev.SetEventVar("bank_balance", player.Info.Currency)

            If message = True Then
                Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_funds_changed_txt"),
                                               ev.PlayerInfo, Nothing), False, Nothing)
            End If

            Exit Sub

        Catch ex As Exception
            RATLog("Error in TransferFunds: " & ev.EventContent.ToString, False, ex, False)
        End Try

    End Sub


    ''' <summary>
    ''' Modifies funds in the player info data structure.
    ''' </summary>
    ''' <param name="ev">the _event structure containing the event data</param>
    Friend Async Sub ModifyFunds(ev As cev._event)

        Try

            Dim commands() As String = GetCommandParameters(".BANKMODIFY", ev.Script)
            Dim evcontent As String = cev.ParseAllTokens(ev.EventContent, ev.PlayerInfo, Nothing)
            Dim player As Players._player = Players.GetPlayer(commands(1))
            Dim price As String

            If IsNothing(player.Info.CrossID) Then
                RATLog("Error looking up player data for player " & commands(1) & ", event: " & ev.Name & ", please check the script syntax.", False, Nothing, False)
                Exit Sub
            End If

            Dim enabled As Boolean = CBool(GetGroupAttr(player.Info.GroupName, "bank_enabled"))

            If enabled = False Then
                Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_disabled_txt"),
                                               ev.PlayerInfo, Nothing), False, Nothing)
                Exit Sub
            End If

            ' get cost value
            price = commands(2)
            Dim message As Boolean = False
            If commands.Length = 4 Then message = CBool(commands(3))

            ' handle multibuy if @ is present in the price, otherwise process as funds transfer
            Dim priceParameter As String = commands(2)
            If priceParameter.Contains("@") Then
                ' parse tokens for the item count
                priceParameter = cev.ParseAllTokens(priceParameter, ev.PlayerInfo, Nothing)
                Dim buyCount As Integer = CInt(priceParameter.Split("@"c)(0))
                Dim itemCost As Integer = CInt(priceParameter.Split("@"c)(1))
                price = "-" & buyCount * itemCost
                cev.SetEventVar("item_count", buyCount)
                cev.SetEventVar("item_cost", itemCost)
                cev.SetEventVar("item_total_cost", price.Replace("-", ""))
            End If

            ' set the event variable
            cev.SetEventVar("bank_funds_amount", price.Replace("-", ""))

            ' adjust the player's balance, write to the db
            player.Info.Currency += CDbl(price)
            Await Players.WritePlayerToDB(player)
            cev.SetEventVar("bank_balance", player.Info.Currency)

            If message = True Then
                Server.Send(cev.ParseAllTokens(GetGroupAttr(player.Info.GroupName, "bank_funds_changed_txt"),
                                               player, Nothing), False, Nothing)
            End If

            Exit Sub

        Catch ex As Exception
            RATLog("Error in ModifyFunds: " & ev.EventContent.ToString, False, ex, False)
        End Try

    End Sub

End Module
End Namespace
