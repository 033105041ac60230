Imports Discord
Imports Discord.WebSocket
Imports PeanutButter.INIFile
Imports RAT4.Players
Imports RAT4.SharedData
Imports RAT4.Zombies
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls

Namespace RAT4
Partial Public Class frmMain
    Inherits Telerik.WinControls.UI.RadForm

    Friend Async Function iDiscordConnected() As Task

        ' Events may arrive on a non-UI thread, and controls may only be touched on the UI thread.
        ' Invoke runs the handler there and blocks until it returns.
        If Me.InvokeRequired Then

            Try
                '[Delegate]
                Me.Invoke(New DiscordConnectedDelegate(AddressOf DiscordConnected))

            Catch ex As Exception

                ' Failures to marshal go only to debug output, not to RATLog.
                Debug.WriteLine($"{ex.Source} -- {ex.Message}")
            End Try
        Else

            Await DiscordConnected()

        End If


    End Function


    '[Delegate]
    Friend Async Function DiscordConnected() As Task

        If dBot.IsConnected() Then

            Try
                If dBot.Client.ConnectionState = Discord.ConnectionState.Connected Then

                End If

            Catch ex As Exception

                Utils.RATLog("Error Getting Discord User List: " & ex.Message)

            End Try

            SetStatusBarImage(lblSBDiscord, True)

        Else

            SetStatusBarImage(lblSBDiscord, False)

        End If

        Utils.RATLog("Discord: Connected to server")


    End Function

    Friend Async Function iDiscordGuildAvailable(e As SocketGuild) As Task

        If Me.InvokeRequired Then

            Try
                '[Delegate]
                Me.Invoke(New DiscordGuildAvailableDelegate(AddressOf GuildAvailable), e)

            Catch ex As Exception

                Debug.WriteLine($"{ex.Source} -- {ex.Message}")
            End Try
        Else

            Await GuildAvailable(e)

        End If


    End Function


    Friend Async Function GuildAvailable(e As SocketGuild) As Task

        dBot.QueryDiscordRoles()

        Await ProcessEvent("DISCORD CONNECTED")


    End Function

    Friend Async Function iDiscordGuildUnavailable(e As SocketGuild) As Task

        If Me.InvokeRequired Then

            Try
                '[Delegate]
                Me.Invoke(New DiscordGuildUnavailableDelegate(AddressOf GuildUnavailable), e)

            Catch ex As Exception

                Debug.WriteLine($"{ex.Source} -- {ex.Message}")
            End Try
        Else

            Await GuildUnavailable(e)

        End If


    End Function

    Friend Async Function GuildUnavailable(e As SocketGuild) As Task

        Await ProcessEvent("DISCORD DISCONNECTED")

    End Function


    Friend Async Function iDiscordMessage(dMessage As SocketMessage) As Task

        If Me.InvokeRequired Then

            Try
                '[Delegate]
                Me.Invoke(New DiscordMessageDelegate(AddressOf IncMessage), dMessage)

            Catch ex As Exception

                Debug.WriteLine($"{ex.Source} -- {ex.Message}")
            End Try
        Else

            Await IncMessage(dMessage)

        End If


    End Function

    Friend Async Function IncMessage(dMessage As SocketMessage) As Task

        ' Messages from any bot, this one included, are skipped, so posts the bot itself sends are
        ' not shown or processed again.
        If dMessage.Source <> MessageSource.Bot Then

            Dim sLine = dMessage.Content

            Await AddToDiscordWindow(dMessage.Content, dMessage.Channel.Id, dMessage.Author.Username)

            ' A chat message has no game player, so a new player named "Discord" is passed as the
            ' event's player.
            Dim Player As New _player

            Player.Info.Name = "Discord"

            ProcessEvent("Discord Public Chat", , Player, dMessage)

        End If


    End Function
    Friend Async Function DiscordDisconnect() As Task

        Await dBot.Disconnect()

        ' The bot is disconnected first. Then its task is cancelled, and this thread blocks until
        ' botTask ends.
        Try
            If Not IsNothing(tokenSource) Then tokenSource.Cancel()
            Task.WaitAny(botTask)

        Catch ae As AggregateException

            Dim e = ae

            Dim num As Integer = 1

        End Try

    End Function
    ''' <summary>
    ''' As an Async Sub, callers cannot await this, and exceptions raised after the first Await do
    ''' not reach the caller.
    ''' </summary>
    Friend Async Sub ConnectedToServerStartup()

        'more wd stuff
        ' The server learns the web token over telnet, so it is made again on each connect.
        If Server.Config.ResetWebtokenOnConnect Then WD.CreateToken()
        '--- Note: All game prefs start with a capital letter, except "ServerName".
        Server.Send("getgamepref ServerMaxPlayerCount")

        'reload tele data
        SetGameTime(Await WD.GetTimeAndBloodmoon())

        Await GetWDPlayers()


    End Sub


End Class

End Namespace
