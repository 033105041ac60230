' Stand-in for Discord.Net (namespace Discord.WebSocket): only the types and members that the program
' calls. Instead of the Discord gateway, "connecting" with a bot token opens a stand-in guild kept in a
' folder: the environment variable RAT_DISCORD_STANDIN, or ApplicationData\BeldeLio\RAT4\discord_standin.
'   guild.txt   read each time the program asks for channels, users or roles; one entry a line
'               ("#" starts a note line):
'                   guild|<name>
'                   bot|<name>[|<role>,<role>]          the bot user (its starting name and roles)
'                   channel|<name>[|<id>]
'                   role|<name>|<position>[|<id>]
'                   user|<name>[|<role>,<role>][|<id>]
'               Without the file the guild has one channel, "general", and the bot user.
'   outbox.txt  each message, embed, direct message and status the bot sends, as readable text.
'   inbox.txt   each line appended while connected (<channel>|<user>|<text>) arrives as MessageReceived.
' Ids not given in guild.txt are made from the names, so they stay the same from run to run.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports Discord.Rest

Namespace Discord.WebSocket

    Public Class DiscordSocketClient
        Public ReadOnly Property StandInFolder As String
        Private state As ConnectionState
        Private self As SocketSelfUser
        Private token As String
        Private guild As SocketGuild
        Private wanted As Boolean
        Private worker As Thread
        Private inboxPos As Long
        Private ReadOnly jobs As New Queue(Of Action)
        Private ReadOnly signal As New AutoResetEvent(False)
        Private Shared lastId As Long = DateTime.UtcNow.Ticks

        Public Sub New()
            Dim folder = Environment.GetEnvironmentVariable("RAT_DISCORD_STANDIN")
            If String.IsNullOrWhiteSpace(folder) Then
                folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BeldeLio", "RAT4", "discord_standin")
            End If
            StandInFolder = folder
        End Sub

        Public ReadOnly Property ConnectionState As ConnectionState
            Get
                Return state
            End Get
        End Property

        ''' <summary>The bot's own user, known once the client has logged in.</summary>
        Public ReadOnly Property CurrentUser As SocketSelfUser
            Get
                Return self
            End Get
        End Property

        ''' <summary>The guilds the bot is in: the stand-in guild while connected.</summary>
        Public ReadOnly Property Guilds As IReadOnlyCollection(Of SocketGuild)
            Get
                Return If(state = ConnectionState.Connected, {guild}, New SocketGuild() {})
            End Get
        End Property

        Public Function LoginAsync(tokenType As TokenType, token As String) As Task
            If String.IsNullOrWhiteSpace(token) Then
                Return Task.FromException(New ArgumentException("A token cannot be null, empty or white space.", NameOf(token)))
            End If
            Directory.CreateDirectory(StandInFolder)
            Me.token = token
            If guild Is Nothing Then guild = New SocketGuild(Me)
            If self Is Nothing Then self = New SocketSelfUser(Me, guild.Load().BotName)
            Return Task.CompletedTask
        End Function

        ''' <summary>Starts the connection and returns at once; Connected, GuildAvailable and Ready follow on the client's thread.</summary>
        Public Function StartAsync() As Task
            If token Is Nothing Then Return Task.FromException(New InvalidOperationException("The client must be logged in before it is started."))
            Request(True, AddressOf GoOnline)
            Return Task.CompletedTask
        End Function

        ''' <summary>Stops the connection; GuildUnavailable and Disconnected follow on the client's thread.</summary>
        Public Function StopAsync() As Task
            Request(False, AddressOf GoOffline)
            Return Task.CompletedTask
        End Function

        Public Function GetChannel(id As ULong) As SocketTextChannel
            Return guild?.TextChannels.FirstOrDefault(Function(c) c.Id = id)
        End Function

        Public Function SetGameAsync(name As String, Optional streamUrl As String = Nothing, Optional type As ActivityType = ActivityType.Playing) As Task
            ' As with the gateway, the status only goes out while connected.
            If state = ConnectionState.Connected Then WriteOut("STATUS", type.ToString() & ": " & name & If(streamUrl <> "", " <" & streamUrl & ">", ""))
            Return Task.CompletedTask
        End Function

#Region "Events"
        ' The library's handlers return a Task. Visual Basic cannot declare an event whose delegate
        ' returns a value, so these are Sub events: a Task-returning handler still attaches (its Task
        ' is let go). They are raised on the client's thread, one after another.
        Public Event Connected()
        Public Event Ready()
        Public Event Disconnected(ex As Exception)
        Public Event GuildAvailable(guild As SocketGuild)
        Public Event GuildUnavailable(guild As SocketGuild)
        Public Event MessageReceived(message As SocketMessage)
#End Region

#Region "The client's thread"
        ' Start and stop requests are carried out in the order they were made, on the client's own
        ' thread, which raises the events and reads the inbox while connected.
        Private Sub Request(want As Boolean, job As Action)
            SyncLock jobs
                If wanted = want Then Return
                wanted = want
                If want AndAlso state = ConnectionState.Disconnected Then state = ConnectionState.Connecting
                If Not want AndAlso state <> ConnectionState.Disconnected Then state = ConnectionState.Disconnecting
                jobs.Enqueue(job)
                If worker Is Nothing Then
                    worker = New Thread(AddressOf Run) With {.IsBackground = True, .Name = "Discord stand-in"}
                    worker.Start()
                End If
            End SyncLock
            signal.Set()
        End Sub

        ''' <summary>Queues a job on the client's thread, if it runs.</summary>
        Private Sub Post(job As Action)
            SyncLock jobs
                If worker Is Nothing Then Return
                jobs.Enqueue(job)
            End SyncLock
            signal.Set()
        End Sub

        Private Sub Run()
            Do
                Dim job As Action = Nothing
                SyncLock jobs
                    If jobs.Count > 0 Then
                        job = jobs.Dequeue()
                    ElseIf Not wanted Then
                        worker = Nothing
                        Return
                    End If
                End SyncLock
                Try
                    If job IsNot Nothing Then
                        job()
                    Else
                        If state = ConnectionState.Connected Then ReadInbox()
                        signal.WaitOne(500)
                    End If
                Catch ex As Exception
                    Debug.WriteLine("Discord stand-in: " & ex.ToString())
                End Try
            Loop
        End Sub

        Private Sub GoOnline()
            ' Only lines appended from now on arrive, as messages sent while offline do not.
            Dim inbox = Path.Combine(StandInFolder, "inbox.txt")
            inboxPos = If(File.Exists(inbox), New FileInfo(inbox).Length, 0)
            state = ConnectionState.Connected
            Safe(Sub() RaiseEvent Connected())
            Safe(Sub() RaiseEvent GuildAvailable(guild))
            Safe(Sub() RaiseEvent Ready())
        End Sub

        Private Sub GoOffline()
            Safe(Sub() RaiseEvent GuildUnavailable(guild))
            state = ConnectionState.Disconnected
            Safe(Sub() RaiseEvent Disconnected(New OperationCanceledException("The client was stopped.")))
        End Sub

        Private Sub ReadInbox()
            Dim inbox = Path.Combine(StandInFolder, "inbox.txt")
            If Not File.Exists(inbox) Then inboxPos = 0 : Return
            Dim bytes As Byte()
            Using fs As New FileStream(inbox, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                If fs.Length < inboxPos Then inboxPos = 0 ' emptied or replaced
                If fs.Length = inboxPos Then Return
                fs.Position = inboxPos
                bytes = New BinaryReader(fs).ReadBytes(CInt(fs.Length - inboxPos))
            End Using
            ' A last line without its line end is still being written: it is read next time.
            Dim last = Array.LastIndexOf(bytes, CByte(10))
            If last < 0 Then Return
            inboxPos += last + 1
            For Each line In Encoding.UTF8.GetString(bytes, 0, last + 1).TrimStart(ChrW(&HFEFF)).Split(CChar(vbLf))
                Dim p = line.TrimEnd(CChar(vbCr)).Split({"|"c}, 3)
                If p.Length = 3 Then Safe(Sub() RaiseEvent MessageReceived(guild.Incoming(p(0).Trim(), p(1).Trim(), p(2))))
            Next
        End Sub
#End Region

        ''' <summary>A handler's error is logged and the client goes on, as in the library.</summary>
        Private Shared Sub Safe(raise As Action)
            Try
                raise()
            Catch ex As Exception
                Debug.WriteLine("Discord stand-in: an event handler has thrown: " & ex.ToString())
            End Try
        End Sub

        ''' <summary>Raises MessageReceived for a message the bot itself sent, as the gateway echoes it.</summary>
        Friend Sub Echo(msg As SocketMessage)
            If state = ConnectionState.Connected Then Post(Sub() RaiseEvent MessageReceived(msg))
        End Sub

        ''' <summary>Appends one entry to outbox.txt; lines after the first are indented.</summary>
        Friend Sub WriteOut(target As String, text As String)
            Dim lines = If(text, "").Replace(vbCrLf, vbLf).Split(CChar(vbLf))
            Dim entry = $"[{DateTime.Now:yyyy-MM-dd HH:mm:ss}] {target} {lines(0)}" &
                String.Concat(lines.Skip(1).Select(Function(l) Environment.NewLine & "    " & l)) & Environment.NewLine
            SyncLock signal
                Directory.CreateDirectory(StandInFolder)
                File.AppendAllText(Path.Combine(StandInFolder, "outbox.txt"), entry)
            End SyncLock
        End Sub

        Friend Shared Function StableId(key As String) As ULong
            Using md5 = System.Security.Cryptography.MD5.Create()
                Return (BitConverter.ToUInt64(md5.ComputeHash(Encoding.UTF8.GetBytes(key.ToLowerInvariant())), 0) >> 4) Or &H100000000000000UL
            End Using
        End Function

        Friend Shared Function NextId() As ULong
            Return CULng(Interlocked.Increment(lastId))
        End Function
    End Class

    Public Class SocketGuild
        Implements IGuild
        Private ReadOnly client As DiscordSocketClient

        Friend Class GuildData
            Friend Name As String = "Stand-in guild", BotName As String = "bot", BotRoles As String = ""
            Friend Channels As New List(Of SocketTextChannel), Roles As New List(Of SocketRole), Users As New List(Of SocketGuildUser)
        End Class

        Friend Sub New(client As DiscordSocketClient)
            Me.client = client
            Name = Load().Name
            Id = DiscordSocketClient.StableId("guild:" & Name)
        End Sub

        Public ReadOnly Property Id As ULong Implements IGuild.Id
        Public ReadOnly Property Name As String Implements IGuild.Name

        Public ReadOnly Property TextChannels As IReadOnlyCollection(Of SocketTextChannel)
            Get
                Return Load().Channels
            End Get
        End Property

        Public ReadOnly Property Roles As IReadOnlyCollection(Of SocketRole)
            Get
                Return Load().Roles
            End Get
        End Property

        Public Function GetUser(id As ULong) As SocketGuildUser
            Return Load().Users.FirstOrDefault(Function(u) u.Id = id)
        End Function

        Public Function GetUsersAsync() As Task(Of IReadOnlyCollection(Of SocketGuildUser)) Implements IGuild.GetUsersAsync
            Return Task.FromResult(Of IReadOnlyCollection(Of SocketGuildUser))(Load().Users)
        End Function

        ''' <summary>Reads guild.txt afresh.</summary>
        Friend Function Load() As GuildData
            Dim d As New GuildData
            Dim file = Path.Combine(client.StandInFolder, "guild.txt")
            Dim people As New List(Of String())
            For Each raw In If(IO.File.Exists(file), IO.File.ReadAllLines(file), {})
                Dim p = raw.Trim().Split("|"c).Select(Function(x) x.Trim()).ToArray()
                If p.Length < 2 OrElse p(0).StartsWith("#") OrElse p(1) = "" Then Continue For
                Select Case p(0).ToLowerInvariant()
                    Case "guild" : d.Name = p(1)
                    Case "bot" : d.BotName = p(1) : d.BotRoles = If(p.Length > 2, p(2), "")
                    Case "channel" : d.Channels.Add(New SocketTextChannel(client, p(1).TrimStart("#"c), IdOf(p, 2, "channel:" & p(1).TrimStart("#"c))))
                    Case "role" : d.Roles.Add(New SocketRole(IdOf(p, 3, "role:" & p(1)), p(1), If(p.Length > 2, CInt(Val(p(2))), 0)))
                    Case "user" : people.Add(p)
                End Select
            Next
            If d.Channels.Count = 0 Then d.Channels.Add(New SocketTextChannel(client, "general", DiscordSocketClient.StableId("channel:general")))
            For Each p In people
                d.Users.Add(New SocketGuildUser(client, IdOf(p, 3, "user:" & p(1)), p(1), False, RolesOf(d, If(p.Length > 2, p(2), ""))))
            Next
            d.Users.Add(New SocketGuildUser(client, DiscordSocketClient.StableId("bot"), If(client.CurrentUser?.Username, d.BotName), True, RolesOf(d, d.BotRoles)))
            Return d
        End Function

        Private Shared Function IdOf(p As String(), i As Integer, key As String) As ULong
            Dim id As ULong
            Return If(p.Length > i AndAlso ULong.TryParse(p(i), id), id, DiscordSocketClient.StableId(key))
        End Function

        Private Shared Function RolesOf(d As GuildData, names As String) As List(Of SocketRole)
            Dim wanted = names.Split(","c).Select(Function(n) n.Trim())
            Return d.Roles.Where(Function(r) wanted.Contains(r.Name, StringComparer.OrdinalIgnoreCase)).ToList()
        End Function

        ''' <summary>A message from an inbox line: the channel and user by name or id; ones the guild does not list are taken as named.</summary>
        Friend Function Incoming(channel As String, user As String, text As String) As SocketMessage
            Dim d = Load()
            channel = channel.TrimStart("#"c)
            Dim ch = d.Channels.FirstOrDefault(Function(c) String.Equals(c.Name, channel, StringComparison.OrdinalIgnoreCase) OrElse c.Id.ToString() = channel)
            If ch Is Nothing Then ch = New SocketTextChannel(client, channel, DiscordSocketClient.StableId("channel:" & channel))
            Dim u = d.Users.FirstOrDefault(Function(x) String.Equals(x.Username, user, StringComparison.OrdinalIgnoreCase) OrElse x.Id.ToString() = user)
            If u Is Nothing Then u = New SocketGuildUser(client, DiscordSocketClient.StableId("user:" & user), user, False, New List(Of SocketRole))
            Return New SocketMessage(u, ch, text, If(u.IsBot, MessageSource.Bot, MessageSource.User))
        End Function
    End Class

    Public Class SocketTextChannel
        Implements IMessageChannel
        Private ReadOnly client As DiscordSocketClient

        Friend Sub New(client As DiscordSocketClient, name As String, id As ULong)
            Me.client = client : Me.Name = name : Me.Id = id
        End Sub

        Public ReadOnly Property Id As ULong Implements IMessageChannel.Id
        Public ReadOnly Property Name As String Implements IMessageChannel.Name

        Public Function SendMessageAsync(Optional text As String = Nothing, Optional isTTS As Boolean = False, Optional embed As Embed = Nothing) As Task(Of RestUserMessage) Implements IMessageChannel.SendMessageAsync
            If String.IsNullOrEmpty(text) AndAlso embed Is Nothing Then
                Return Task.FromException(Of RestUserMessage)(New ArgumentException("Cannot send an empty message."))
            End If
            Dim msg As New RestUserMessage(client.CurrentUser, Me, If(text, ""), embed)
            client.WriteOut($"#{Name} <{msg.Author.Username}>", If(text <> "" AndAlso embed IsNot Nothing, text & vbLf, text) & embed?.ToString())
            client.Echo(msg)
            Return Task.FromResult(msg)
        End Function
    End Class

    Public Class SocketRole
        Friend Sub New(id As ULong, name As String, position As Integer)
            Me.Id = id : Me.Name = name : Me.Position = position
        End Sub

        Public ReadOnly Property Id As ULong
        Public ReadOnly Property Name As String
        Public ReadOnly Property Position As Integer
    End Class

    Public Class SocketUser
        Protected ReadOnly Client As DiscordSocketClient
        Protected Name As String

        Friend Sub New(client As DiscordSocketClient, id As ULong, name As String, isBot As Boolean)
            Me.Client = client : Me.Id = id : Me.Name = name : Me.IsBot = isBot
        End Sub

        Public ReadOnly Property Id As ULong
        Public ReadOnly Property IsBot As Boolean

        Public ReadOnly Property Username As String
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property GlobalName As String
            Get
                Return Name
            End Get
        End Property

        ''' <summary>Usernames carry no discriminator any more: it reads "0000".</summary>
        Public ReadOnly Property Discriminator As String
            Get
                Return "0000"
            End Get
        End Property

        ''' <summary>A direct message to this user.</summary>
        Public Function SendMessageAsync(text As String) As Task(Of RestUserMessage)
            If String.IsNullOrEmpty(text) Then Return Task.FromException(Of RestUserMessage)(New ArgumentException("Cannot send an empty message."))
            Dim msg As New RestUserMessage(Client.CurrentUser, Nothing, text, Nothing)
            Client.WriteOut($"DM @{Username} <{msg.Author.Username}>", text)
            Return Task.FromResult(msg)
        End Function
    End Class

    Public Class SocketGuildUser
        Inherits SocketUser

        Friend Sub New(client As DiscordSocketClient, id As ULong, name As String, isBot As Boolean, roles As List(Of SocketRole))
            MyBase.New(client, id, name, isBot)
            Me.Roles = roles
        End Sub

        Public ReadOnly Property Roles As IReadOnlyCollection(Of SocketRole)
    End Class

    Public Class SocketSelfUser
        Inherits SocketUser

        Friend Sub New(client As DiscordSocketClient, name As String)
            MyBase.New(client, DiscordSocketClient.StableId("bot"), name, True)
        End Sub

        ''' <summary>Changes the bot's username.</summary>
        Public Function ModifyAsync(username As String) As Task
            Name = username
            Client.WriteOut("PROFILE", "username: " & username)
            Return Task.CompletedTask
        End Function
    End Class

    Public Class SocketMessage
        Friend Sub New(author As SocketUser, channel As IMessageChannel, content As String, source As MessageSource)
            Id = DiscordSocketClient.NextId()
            Me.Author = author : Me.Channel = channel : Me.Content = content : Me.Source = source
            CreatedAt = DateTimeOffset.Now
        End Sub

        Public ReadOnly Property Id As ULong
        Public ReadOnly Property Author As SocketUser
        Public ReadOnly Property Channel As IMessageChannel
        Public ReadOnly Property Content As String
        Public ReadOnly Property CreatedAt As DateTimeOffset
        Public ReadOnly Property Source As MessageSource

        ''' <summary>The content as shown; the stand-in's text holds no mention codes to resolve.</summary>
        Public ReadOnly Property CleanContent As String
            Get
                Return Content
            End Get
        End Property
    End Class

End Namespace
