' Stand-in for Discord.Net (namespaces Discord and Discord.Rest): only the types and members that the
' program calls. No net48 build of the library is served, so this one talks to a stand-in guild kept in
' a folder (see DiscordSocketClient in WebSocket.vb) instead of the Discord gateway.
Imports System.Text

Namespace Discord

    Public Enum TokenType
        Bot = 2
    End Enum

    Public Enum ConnectionState
        Disconnected = 0
        Connecting = 1
        Connected = 2
        Disconnecting = 3
    End Enum

    Public Enum ActivityType
        Playing = 0
        Streaming = 1
        Listening = 2
        Watching = 3
        Competing = 5
    End Enum

    Public Enum MessageSource
        User = 1
        Bot = 2
    End Enum

    ''' <summary>Per-request options. The stand-in sends nothing over a network, so it carries none.</summary>
    Public Class RequestOptions
    End Class

    Public Interface IMessageChannel
        ReadOnly Property Id As ULong
        ReadOnly Property Name As String
        Function SendMessageAsync(Optional text As String = Nothing, Optional isTTS As Boolean = False, Optional embed As Embed = Nothing) As Task(Of Rest.RestUserMessage)
    End Interface

    Public Interface IGuild
        ReadOnly Property Id As ULong
        ReadOnly Property Name As String
        Function GetUsersAsync() As Task(Of IReadOnlyCollection(Of WebSocket.SocketGuildUser))
    End Interface

    Public Structure Color
        Public ReadOnly R, G, B As Byte

        Public Sub New(r As Integer, g As Integer, b As Integer)
            Me.R = CByte(r And 255) : Me.G = CByte(g And 255) : Me.B = CByte(b And 255)
        End Sub

        ''' <summary>A named colour ("green", "Red", ...); unknown names give black, as System.Drawing does.</summary>
        Public Shared Function FromName(name As String) As Color
            Return System.Drawing.Color.FromName(name)
        End Function

        Public Shared Widening Operator CType(c As System.Drawing.Color) As Color
            Return New Color(c.R, c.G, c.B)
        End Operator

        Public Shared Widening Operator CType(c As Color) As System.Drawing.Color
            Return System.Drawing.Color.FromArgb(c.R, c.G, c.B)
        End Operator

        Public Overrides Function ToString() As String
            Return $"#{R:X2}{G:X2}{B:X2}"
        End Function
    End Structure

    Public Class Embed
        Friend Title, Description, Url, Author, Footer, ImageUrl, ThumbnailUrl As String
        Friend Color As Color?
        Friend Timestamp As DateTimeOffset?
        Friend Fields As New List(Of (Name As String, Value As String, Inline As Boolean))

        Friend Function Copy() As Embed
            Dim c = DirectCast(MemberwiseClone(), Embed)
            c.Fields = New List(Of (Name As String, Value As String, Inline As Boolean))(Fields)
            Return c
        End Function

        ''' <summary>The embed as readable lines, as the outbox shows it.</summary>
        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder("[embed" & If(Color.HasValue, " " & Color.Value.ToString(), "") & "]")
            If Author <> "" Then sb.AppendLine().Append("Author: " & Author)
            If Title <> "" Then sb.AppendLine().Append("Title: " & Title)
            If Url <> "" Then sb.AppendLine().Append("Url: " & Url)
            If Description <> "" Then sb.AppendLine().Append(Description)
            For Each f In Fields
                sb.AppendLine().Append(f.Name & ": " & f.Value)
            Next
            If ImageUrl <> "" Then sb.AppendLine().Append("Image: " & ImageUrl)
            If ThumbnailUrl <> "" Then sb.AppendLine().Append("Thumbnail: " & ThumbnailUrl)
            If Footer <> "" Then sb.AppendLine().Append("Footer: " & Footer)
            If Timestamp.HasValue Then sb.AppendLine().Append("Time: " & Timestamp.Value.ToString("yyyy-MM-dd HH:mm:ss zzz"))
            Return sb.ToString()
        End Function
    End Class

    Public Class EmbedBuilder
        Private ReadOnly e As New Embed

        Public Function WithTitle(title As String) As EmbedBuilder
            e.Title = title : Return Me
        End Function

        Public Function WithDescription(description As String) As EmbedBuilder
            e.Description = description : Return Me
        End Function

        Public Function WithUrl(url As String) As EmbedBuilder
            e.Url = url : Return Me
        End Function

        Public Function WithAuthor(name As String, Optional iconUrl As String = Nothing, Optional url As String = Nothing) As EmbedBuilder
            e.Author = name & If(url <> "", " <" & url & ">", "") : Return Me
        End Function

        Public Function WithFooter(text As String, Optional iconUrl As String = Nothing) As EmbedBuilder
            e.Footer = text : Return Me
        End Function

        Public Function WithImageUrl(url As String) As EmbedBuilder
            e.ImageUrl = url : Return Me
        End Function

        Public Function WithThumbnailUrl(url As String) As EmbedBuilder
            e.ThumbnailUrl = url : Return Me
        End Function

        Public Function WithColor(r As Integer, g As Integer, b As Integer) As EmbedBuilder
            e.Color = New Color(r, g, b) : Return Me
        End Function

        Public Function WithTimestamp(timestamp As DateTimeOffset) As EmbedBuilder
            e.Timestamp = timestamp : Return Me
        End Function

        Public Function WithCurrentTimestamp() As EmbedBuilder
            Return WithTimestamp(DateTimeOffset.Now)
        End Function

        Public Function AddField(name As String, value As Object, Optional inline As Boolean = False) As EmbedBuilder
            e.Fields.Add((name, If(value Is Nothing OrElse IsDBNull(value), "", value.ToString()), inline))
            Return Me
        End Function

        ''' <summary>A copy of what was built so far; later changes to the builder do not touch it.</summary>
        Public Function Build() As Embed
            Return e.Copy()
        End Function
    End Class

End Namespace

Namespace Discord.Rest

    ''' <summary>A message the bot has sent, as the send calls answer it.</summary>
    Public Class RestUserMessage
        Inherits WebSocket.SocketMessage

        Public ReadOnly Property Embed As Embed

        Friend Sub New(author As WebSocket.SocketUser, channel As IMessageChannel, content As String, embed As Embed)
            MyBase.New(author, channel, content, MessageSource.Bot)
            Me.Embed = embed
        End Sub
    End Class

End Namespace
