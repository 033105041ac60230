Imports System.IO
Imports System.Net.Sockets

Namespace RAT4
    ''' <summary>
    ''' The telnet link to the game server: it logs in with Config.RemotePassword, calls
    ''' Server.Connected(), then raises OnTelnetMessageReceived once for each line the server sends.
    ''' Reconnecting is done by the status-check timer (StatusChecks.TelnetConnection).
    ''' </summary>
    Public Class telnet
        Friend Host As String
        Friend Port As String
        Friend AutoReconnect As String

        Private client As TcpClient
        Private reader As StreamReader
        Private writer As StreamWriter

        Public Event OnTelnetMessageReceived(text As String)

        Friend ReadOnly Property IsConnected As Boolean
            Get
                Return client IsNot Nothing AndAlso client.Connected AndAlso writer IsNot Nothing
            End Get
        End Property

        Private loggingIn As Task(Of Boolean)

        ''' <summary>
        ''' Connects and logs in; True once the server accepts the password. A call while a login
        ''' is under way (the status check's and the user's) shares it, so neither closes the other's.
        ''' </summary>
        Friend Function connect() As Task(Of Boolean)
            If loggingIn Is Nothing OrElse loggingIn.IsCompleted Then loggingIn = LogOn()
            Return loggingIn
        End Function

        Private Async Function LogOn() As Task(Of Boolean)
            If IsConnected Then Return True
            disconnect()
            Try
                client = New TcpClient
                Dim connecting As Task = client.ConnectAsync(Host, CInt(Port))
                Dim timeout As Integer = If(IsNumeric(Server.Config.RemoteConnectTimeout), CInt(Server.Config.RemoteConnectTimeout), 10)
                If Await Task.WhenAny(connecting, Task.Delay(timeout * 1000)) IsNot connecting OrElse Not client.Connected Then
                    Throw New TimeoutException($"No answer from {Host}:{Port}")
                End If
                Dim stream = client.GetStream()
                reader = New StreamReader(stream)
                Dim login As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}

                ' The server asks for the password, then answers with a logon line or a refusal.
                Dim prompt As String = Await ReadUntilAsync(reader, {"password"})
                If prompt Is Nothing Then Throw New IOException("The server sent no password prompt")
                Await login.WriteLineAsync(Server.Config.RemotePassword)
                Dim answer As String = Await ReadUntilAsync(reader, {"logon successful", "incorrect", "password"})
                If answer Is Nothing OrElse Not answer.ToLower.Contains("logon successful") Then
                    RATLog($"Telnet login to {Host}:{Port} failed: {If(answer, "connection closed")}", True)
                    disconnect()
                    Return False
                End If

                writer = login
                RATLog($"Connected to {Host}:{Port}")
                Dim unused = Task.Run(AddressOf ReadLines)
                Server.Connected()
                Return True
            Catch ex As Exception
                RATLog($"Unable to connect to {Host}:{Port}: {ex.Message}")
                disconnect()
                Return False
            End Try
        End Function

        Private Shared Async Function ReadUntilAsync(source As StreamReader, words As String()) As Task(Of String)
            Dim line As New Text.StringBuilder
            Dim buffer(0) As Char
            While Await source.ReadAsync(buffer, 0, 1) > 0
                If buffer(0) = vbLf Then line.Clear() Else line.Append(buffer(0))
                Dim text As String = line.ToString.ToLower
                If words.Any(Function(w) text.Contains(w)) AndAlso (buffer(0) = ":"c OrElse buffer(0) = "."c OrElse buffer(0) = vbCr) Then
                    Return line.ToString.Trim
                End If
            End While
            Return Nothing
        End Function

        Private Sub ReadLines()
            Dim lineReader As StreamReader = reader
            Try
                Dim line As String = lineReader.ReadLine()
                While line IsNot Nothing
                    RaiseEvent OnTelnetMessageReceived(line)
                    line = lineReader.ReadLine()
                End While
            Catch ex As Exception
                ' The link was closed here or by the server.
            End Try
            If reader Is lineReader Then
                disconnect()
                Log("Telnet connection closed")
            End If
        End Sub

        ''' <summary>
        ''' RATLog writes to the main window, so from the reader's or another worker thread the line
        ''' is handed to the window's own thread (there, the default instance would be a new form).
        ''' </summary>
        Private Shared Sub Log(text As String)
            Try
                Dim main As frmMain = Application.OpenForms.OfType(Of frmMain).FirstOrDefault()
                If main Is Nothing Then Return
                If main.InvokeRequired Then main.BeginInvoke(Sub() RATLog(text)) Else RATLog(text)
            Catch ex As InvalidOperationException
                ' The window is closing.
            End Try
        End Sub

        ''' <summary>Sends text as it is; nothing happens while disconnected.</summary>
        Friend Sub SendMessage(text As String)
            Try
                If IsConnected Then writer.Write(text)
            Catch ex As Exception
                Log("Telnet send failed: " & ex.Message)
                disconnect()
            End Try
        End Sub

        Friend Sub disconnect()
            writer = Nothing
            reader = Nothing
            If client IsNot Nothing Then client.Close()
            client = Nothing
        End Sub
    End Class
End Namespace
