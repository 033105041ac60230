Imports Discord
Imports Discord.WebSocket
Imports System.Threading

Namespace RAT4
''' <summary>
''' The RAT Discord bot: one client, logged in with the bot token from Server.Config.Discord. frmMain
''' builds one (NewBot) and attaches its handlers to Client's events.
''' </summary>
Public Class _discord3

    Friend ReadOnly Client As New DiscordSocketClient
    ''' <summary>The guild's members, as fetched when the bot is ready (frmMain.DiscordReady).</summary>
    Friend users As Task(Of IReadOnlyCollection(Of SocketGuildUser))
    ''' <summary>Role name -> position, filled by QueryDiscordRoles when the guild comes up.</summary>
    Private ReadOnly roles As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    ' The bot is built on the UI thread; log lines from other threads are sent back to it.
    Private ReadOnly ui As SynchronizationContext = SynchronizationContext.Current

    Friend Async Function Connect() As Task
        Try
            Await Client.LoginAsync(TokenType.Bot, Server.Config.Discord.BotToken)
            Await Client.StartAsync()
        Catch ex As Exception
            Log("Discord: unable to connect: " & ex.Message)
        End Try
    End Function

    Friend Async Function Disconnect() As Task
        Try
            Await Client.StopAsync()
        Catch ex As Exception
            Log("Discord: error while disconnecting: " & ex.Message)
        End Try
    End Function

    Friend Function IsConnected() As Boolean
        Return Client.ConnectionState = ConnectionState.Connected
    End Function

    ''' <summary>
    ''' Sends text to a channel given by id or name. Nothing is sent, and nothing thrown, for an empty
    ''' text, an unknown channel or while disconnected.
    ''' </summary>
    Friend Async Function SendMessage(message As String, channel As String) As Task
        If String.IsNullOrEmpty(message) OrElse Not IsConnected() Then Return
        Try
            Dim id As ULong
            If Not ULong.TryParse(channel, id) Then id = GetChannelIdFromName(channel)
            Dim target As IMessageChannel = Client.GetChannel(id)
            If target Is Nothing Then
                Log("Discord: no channel """ & channel & """ to send the message to.")
                Return
            End If
            Await target.SendMessageAsync(message)
        Catch ex As Exception
            Log("Discord: unable to send a message to " & channel & ": " & ex.Message)
        End Try
    End Function

    ''' <summary>Sends a direct message to a guild member given by id, name or name#discriminator.</summary>
    Friend Async Function SendUserPM(message As String, user As String) As Task
        If String.IsNullOrEmpty(message) OrElse Not IsConnected() Then Return
        Try
            Dim id As ULong
            Dim isId = ULong.TryParse(user, id)
            Dim name = If(user.Contains("#"), user.Substring(0, user.LastIndexOf("#"c)), user)
            Dim members = Await Client.Guilds.First().GetUsersAsync()
            Dim target = members.FirstOrDefault(Function(u) If(isId, u.Id = id, String.Equals(u.Username, name, StringComparison.OrdinalIgnoreCase)))
            If target Is Nothing Then
                Log("Discord: no user """ & user & """ to send the message to.")
                Return
            End If
            Await target.SendMessageAsync(message)
        Catch ex As Exception
            Log("Discord: unable to send a message to " & user & ": " & ex.Message)
        End Try
    End Function

    ''' <summary>Renames the bot user when its name differs from the configured one.</summary>
    Friend Async Function SetBotName(botName As String) As Task
        If botName <> "" AndAlso Client.CurrentUser.Username <> botName Then
            Await Client.CurrentUser.ModifyAsync(botName)
        End If
    End Function

    ''' <summary>The text channels of the guild, id -> name, for lstDiscordChannels (Key/Value).</summary>
    Friend Function GetChannels() As Task(Of Dictionary(Of ULong, String))
        Dim channels As New Dictionary(Of ULong, String)
        Dim guild = Client.Guilds.FirstOrDefault()
        If guild IsNot Nothing Then
            For Each ch In guild.TextChannels
                channels(ch.Id) = ch.Name
            Next
        End If
        Return Task.FromResult(channels)
    End Function

    ''' <summary>The id of the channel with this name (a leading "#" is ignored), or 0 when there is none.</summary>
    Friend Function GetChannelIdFromName(channelName As String) As ULong
        Dim guild = Client.Guilds.FirstOrDefault()
        If guild Is Nothing OrElse channelName Is Nothing Then Return 0
        Dim name = channelName.Trim().TrimStart("#"c)
        Dim ch = guild.TextChannels.FirstOrDefault(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) OrElse c.Id.ToString() = name)
        Return If(ch Is Nothing, 0UL, ch.Id)
    End Function

    ''' <summary>Reads the guild's roles and their positions.</summary>
    Friend Sub QueryDiscordRoles()
        Dim guild = Client.Guilds.FirstOrDefault()
        If guild Is Nothing Then Return
        SyncLock roles
            roles.Clear()
            For Each r In guild.Roles
                roles(r.Name) = r.Position
            Next
        End SyncLock
    End Sub

    ''' <summary>The position of the named role, or -1 when the guild has no such role.</summary>
    Friend Function GetRolePosition(roleName As String) As Integer
        If roles.Count = 0 Then QueryDiscordRoles()
        Dim position As Integer
        SyncLock roles
            Return If(roles.TryGetValue(If(roleName, "").Trim(), position), position, -1)
        End SyncLock
    End Function

    ''' <summary>The highest position among the member's roles: 0 with no role, -1 when not a member.</summary>
    Friend Function GetUserHighestRole(userId As ULong) As Task(Of Integer)
        Dim member = Client.Guilds.FirstOrDefault()?.GetUser(userId)
        If member Is Nothing Then Return Task.FromResult(-1)
        Return Task.FromResult(member.Roles.Select(Function(r) r.Position).DefaultIfEmpty(0).Max())
    End Function

    Friend Function UserHasRole(roleName As String, userId As ULong) As Task(Of Boolean)
        Dim member = Client.Guilds.FirstOrDefault()?.GetUser(userId)
        Dim name = If(roleName, "").Trim()
        Return Task.FromResult(member IsNot Nothing AndAlso member.Roles.Any(Function(r) String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase)))
    End Function

    Private Sub Log(text As String)
        If ui IsNot Nothing AndAlso SynchronizationContext.Current IsNot ui Then
            ui.Post(Sub(s) RATLog(text, False, Nothing, False), Nothing)
        Else
            RATLog(text, False, Nothing, False)
        End If
    End Sub

End Class
End Namespace
