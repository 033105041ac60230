Imports System.Net
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Namespace RAT4
Module WD

    Private Property User As String
    Private Property Token As String
    ''' <summary>
    ''' These initial values are replaced at the start of each request method, so a change to
    ''' Server.Config takes effect on the next request.
    ''' </summary>
    Private Property Host As String = Server.Config.RemoteHost
    Private Property Port As String = Server.Config.WDPort

    ''' <summary>
    ''' When both stored values are present they are reused without contacting the server; if either
    ''' one is empty, a new pair is created and replaces both.
    ''' </summary>
    Friend Sub LoadToken()
        Dim WebTokenUsername = GetGroupAttr("DEFAULT", "WebTokenAdminUser")
        Dim WebTokenToken = GetGroupAttr("DEFAULT", "WebTokenAdminToken")

        If WebTokenUsername = "" Or WebTokenToken = "" Then
            CreateToken()
            Return
        End If

        User = WebTokenUsername
        Token = WebTokenToken
    End Sub

    ''' <summary>
    ''' The removal is sent with the current User, so on later calls it targets the fixed per-game
    ''' user name that was created last time.
    ''' </summary>
    Friend Sub CreateToken()

        'Remove Current Token
        Server.Send("webtokens remove " & User, False, Nothing)

        ' Generate a new token

        ' Generate a random token using Guid
        Dim cleanGameName = Utils.CleanString(Server.Config.GameName)
        ' For example, a cleaned game name of MyGame gives RAT_WEBAPI_TOKEN_MyGame_ followed by a
        ' GUID whose hyphens are replaced by underscores, while the user name stays
        ' RAT_WEBAPI_USER_MyGame.
        Dim newToken As String = "RAT_WEBAPI_TOKEN_" & cleanGameName & "_" & Guid.NewGuid().ToString().Replace("-", "_")
        Dim newUser As String = "RAT_WEBAPI_USER_" & cleanGameName

        Server.Send("webtokens add " & newUser & " " & newToken & " 0", False, Nothing)

        ' Update global variables
        User = newUser
        Token = newToken

        ' The pair is persisted so that the next LoadToken finds both values and skips creation.
        UpdateAttr("DEFAULT", "WebTokenAdminUser", newUser)
        UpdateAttr("DEFAULT", "WebTokenAdminToken", newToken)

        allocs.User = newUser
        allocs.Token = newToken
    End Sub

    Friend Sub ResetToken()

        ' The WebAPI status is shown as down before the credentials are cleared and recreated.
        frmMain.SetStatusBarImage(frmMain.lblSBWebAPI, False)

        Dim SaveReq As _GroupAttrs

        'Wipe creds
        SaveReq = New _GroupAttrs With {.AKey = "WebTokenAdminUser", .AValue = "", .AName = "WebTokenAdminUser", .ADesc = "", .ACategory = "DEFAULT", .AScope = "RAT", .Id = Nothing}
        SaveAttr(SaveReq, True, 1)

        ' The same object is reused, and every field is overwritten so that no value from the user
        ' attribute carries over into the token attribute.
        With SaveReq
            .AKey = "WebTokenAdminToken"
            .AValue = ""
            .AName = "WebTokenAdminToken"
            .ADesc = ""
            .ACategory = "DEFAULT"
            .AScope = "RAT"
            .Id = Nothing
        End With
        SaveAttr(SaveReq, True, 1)

        'Create new token
        CreateToken()
    End Sub

    ''' <summary>
    ''' Returns the raw response text, or Nothing if SendGet failed or requests are suppressed.
    ''' </summary>
    Friend Async Function GetTimeAndBloodmoon() As Task(Of String)
        Return Await SendGet("bloodmoon", "")
    End Function

    ''' <summary>
    ''' Callers can tell the cases apart: Nothing means a token reset is pending, and an empty list
    ''' means the request failed or no players came back.
    ''' </summary>
    Friend Async Function GetPlayers(Optional Filter As String = "ONLINE") As Task(Of List(Of WDStructs.Player))

        If timers.RATInternalTimers("WEBTOKENRESET").Enabled Then Return Nothing

        Dim jsonResponse = Await SendGet("player", "")
        Dim playerList As New List(Of WDStructs.Player)

        If IsNothing(jsonResponse) Then Return playerList

        'Validate
        Filter = Filter.ToUpper

        ' Deserialize
        Dim playerData = JsonConvert.DeserializeObject(Of WDStructs.PlayerData)(jsonResponse)

        If playerData.data.players.Count = 0 Then Return playerList

        ' Filter is upper-cased first, so "offline" keeps only players whose online flag is False.
        ' An empty filter or "ONLINE" keeps only online players, and any other value, such as
        ' "ALL", keeps every player.
        For Each p In playerData.data.players
            If Filter = "ONLINE" OrElse Filter = "" Then
                If p.online = True Then playerList.Add(p)
            ElseIf Filter = "OFFLINE" Then
                If p.online = False Then playerList.Add(p)
            Else
                playerList.Add(p)
            End If
        Next

        Return playerList

    End Function

    ''' <summary>
    ''' Posts a JSON command to /api/command with a 15 second timeout. Only address building and
    ''' deserialization are caught here, so exceptions from the request and response calls reach the
    ''' caller.
    ''' </summary>
    Friend Async Function SendCommand(ByVal command As String) As Task(Of postResult.Content)
        If timers.RATInternalTimers("WEBTOKENRESET").Enabled Then Return Nothing

        Host = Server.Config.RemoteHost
        Port = Server.Config.WDPort

        Dim requestUri As Uri
        Dim ContentType = "application/json"
        Dim Method = "POST"

        Try
            ' The Uri constructor throws on a malformed host or port; that case is logged and
            ' Nothing is returned.
            requestUri = New Uri(String.Format("http://{0}:{1}/api/{2}", Host, Port, "command"))
        Catch ex As Exception
            RATLog("Error in SendCommand: " & ex.Message, False, Nothing, False)
            Return Nothing
        End Try

        Dim textEncoding = Encoding.UTF8
        Dim request As HttpWebRequest = WebRequest.Create(requestUri)

        ' For example, the command "say hi" is serialized as {"command":"say hi"} and sent as
        ' UTF-8 bytes.
        Dim data As New Dictionary(Of String, String) From {
               {"command", command}
           }
        Dim content As String = JsonConvert.SerializeObject(data)

        Dim postBytes() = textEncoding.GetBytes(content)
        request.Timeout = 15000 ' 15 seconds timeout
        request.Headers.Add("X-SDTD-API-TOKENNAME", User)
        request.Headers.Add("X-SDTD-API-SECRET", Token)
        request.Accept = ContentType
        request.Method = Method
        request.UserAgent = "RAT - " & Application.ProductVersion

        Dim strResult As String
        ' The body has to be written and its stream closed before GetResponseAsync, which sends
        ' the request and waits for the reply.
        Using requestStream = Await request.GetRequestStreamAsync()
            Await requestStream.WriteAsync(postBytes, 0, postBytes.Length)
            requestStream.Close()

            Using responseStream = (Await request.GetResponseAsync()).GetResponseStream()
                Using reader As StreamReader = New StreamReader(responseStream)
                    strResult = Await reader.ReadToEndAsync()
                End Using
            End Using
        End Using

        Dim result As New postResult.Content

        Try
            ' If the JSON cannot be parsed, the error is logged and the empty Content created
            ' above is returned instead.
            result = JsonConvert.DeserializeObject(Of postResult.Content)(strResult)
        Catch ex As Exception
            RATLog("Error Deserializing Post Result JSON: " & ex.Message, False, ex, False)
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Sends content unchanged as UTF-8 to any endpoint and returns the raw response text. The
    ''' contentType argument sets the Accept header, not Content-Type.
    ''' </summary>
    Friend Async Function SendRequest(ByVal endPoint As String, ByVal content As String, Optional ByVal contentType As String = "application/json", Optional ByVal method As String = "POST") As Task(Of String)
        If timers.RATInternalTimers("WEBTOKENRESET").Enabled Then Return Nothing
        Host = Server.Config.RemoteHost
        Port = Server.Config.WDPort

        Dim requestUri As Uri
        Try
            requestUri = New Uri(String.Format("http://{0}:{1}/api/{2}", Host, Port, endPoint))
        Catch ex As Exception
            RATLog("Error in SendRequest: " & ex.Message, False, Nothing, False)
            Return Nothing
        End Try

        Dim textEncoding = Encoding.UTF8
        Dim request As HttpWebRequest = WebRequest.Create(requestUri)

        Dim postBytes() = textEncoding.GetBytes(content)
        request.Timeout = 15000 ' 15 seconds timeout
        request.Headers.Add("X-SDTD-API-TOKENNAME", User)
        request.Headers.Add("X-SDTD-API-SECRET", Token)
        request.Accept = contentType
        request.Method = method
        request.UserAgent = "RAT - " & Application.ProductVersion

        Dim strResult As String
        Using requestStream = Await request.GetRequestStreamAsync()
            Await requestStream.WriteAsync(postBytes, 0, postBytes.Length)
            requestStream.Close()

            Using responseStream = (Await request.GetResponseAsync()).GetResponseStream()
                Using reader As StreamReader = New StreamReader(responseStream)
                    strResult = Await reader.ReadToEndAsync()
                End Using
            End Using
        End Using

        Return strResult

    End Function

    ''' <summary>
    ''' Uses a 20 second timeout and sets no proxy. The returned text is Nothing on any
    ''' WebException.
    ''' </summary>
    Friend Async Function SendGet(ByVal endpoint As String, Optional ByVal contentType As String = "application/json") As Task(Of String)
        If timers.RATInternalTimers("WEBTOKENRESET").Enabled Then Return Nothing
        Host = Server.Config.RemoteHost
        Port = Server.Config.WDPort

        Dim url As String
        Try
            url = $"http://{Host}:{Port}/api/{endpoint}"
        Catch ex As Exception
            RATLog($"Error in SendGet: {ex.Message}", False, Nothing, False)
        End Try

        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.ContentType = contentType
        request.Method = "GET"
        request.Timeout = 20000 ' 20 second timeout
        request.Proxy = Nothing
        request.Headers.Add("X-SDTD-API-TOKENNAME", User)
        request.Headers.Add("X-SDTD-API-SECRET", Token)

        Dim responseContent As String = Nothing
        Dim response As WebResponse
        Try
            ' Only WebException is caught, so any other exception from the request reaches the
            ' caller.
            response = Await request.GetResponseAsync()
            ' Regardless of http error (such as 404, 403, 500 etc) GetResponse throws an exception. 
            ' If no exception is thrown then it is HTTP 200.
            Using responseStream = response.GetResponseStream()
                Using reader As StreamReader = New StreamReader(responseStream)
                    responseContent = reader.ReadToEnd()
                End Using
            End Using
        Catch ex As WebException
            ' Something went wrong. 400, 500 http and stuff
            If Not (timers.RATInternalTimers("WEBTOKENRESET").Enabled) Then
                ' Only the first failure enables the reset timer and writes the log entry. After
                ' that, every request method returns Nothing until the timer is disabled again.
                timers.RATInternalTimers("WEBTOKENRESET").Enabled = True
                RATLog("Error getting response from WebAPI, common causes are that the game server has not fully started yet, your telnet connect is not connected, or an invalid webtoken. RAT will retry again in 60 seconds, if this error continues, make sure you have configured the Web Dashboard settings correctly. - " & ex.Message, False, Nothing, False)
            End If
            ' The status bar is set to down on every failure, even when the timer was already
            ' running.
            frmMain.SetStatusBarImage(frmMain.lblSBWebAPI, False)
            Return Nothing
        End Try

        ' Reaching this point means the response was read without an exception, so the WebAPI
        ' status is shown as up.
        frmMain.SetStatusBarImage(frmMain.lblSBWebAPI, True)

        Return responseContent
    End Function


End Module
End Namespace
