' Checks that the local server process is running and that the telnet link is up, restarting or
' reconnecting when the configuration allows. Both functions return True at once while
' frmMain.IsRATStartup is set, and False after a logged exception.
Namespace RAT4
Module StatusChecks
    Friend Function ServerRunning(TelCon As telnet) As Boolean
        If frmMain.IsRATStartup Then Return True

        Try
            frmMain.UpdateServerStatusDisplay(Server.IsRunning(Server.Config.ServerExecutableName))
            ' A start is tried only when the process is down and both KeepAlive and
            ' EnableLocalServer are on. True reports that attempt; every other path, including an
            ' already running server, returns False.
            If Server.IsRunning = False And Server.Config.KeepAlive = True And Server.Config.EnableLocalServer = True Then
                frmMain.UpdateServerStatusDisplay(Server.StartServer())
                RATLog("Server not running, starting server.")
                Return True
            End If
        Catch ex As Exception
            RATLog("Error in ServerRunning")
            LogException(ex)
        End Try

        Return False
    End Function

    Friend Async Function TelnetConnection(TelCon As telnet) As Task(Of Boolean)
        If frmMain.IsRATStartup Then Return True

        Try
            Dim isConnected As Boolean = False
            If Not TelCon.IsConnected Then Server.Disconnected()
            ' Reconnect only when the drop was not manual and RemoteAutoConnect is on. True is
            ' returned whether or not a connection results.
            If Not TelCon.IsConnected And Server.ManualDisconnect = False Then
                If Server.Config.RemoteAutoConnect Then
                    Await Server.Connect(TelCon)
                End If
            End If
            Return True
        Catch ex As Exception
            RATLog("Error in TelnetConnection: " & ex.Message)
            LogException(ex)
        End Try

        Return False
    End Function

End Module
End Namespace
