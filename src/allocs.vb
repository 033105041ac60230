Imports System.Net
Imports Telerik.WinControls

Namespace RAT4
Module allocs

    ' https://github.com/AllocsFixes/AllocsFixes/

    Friend Property User As String
    Friend Property Token As String
    Private Property Host As String = Server.Config.RemoteHost
    Private Property Port As String = Server.Config.WDPort

    Friend Sub LoadToken()
        User = modGroups.GetGroupAttr("DEFAULT", "WebTokenAdminUser")
        Token = modGroups.GetGroupAttr("DEFAULT", "WebTokenAdminToken")
        Return
    End Sub

    Friend Function InstallAllocs(installFolder As String, Optional showPrompt As Boolean = False) As Boolean
        If IO.Directory.Exists(installFolder) = False Then
            MsgBox("Unable to locate folder: " & installFolder & ", create the folder and please try again.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Using wc As New WebClient
            wc.DownloadFile("https://illy.bz/fi/7dtd/server_fixes.tar.gz", IO.Path.GetTempPath & "\server_fixes.tar.gz")
        End Using

        If IO.File.Exists(IO.Path.GetTempPath & "\server_fixes.tar.gz") = False Then
            MsgBox("Unable to locate server_fixes.tar.gz file, please try downloading it again.", MsgBoxStyle.Critical)
            Exit Function
        End If

        Dim result As Boolean = Utils.unTAR(IO.Path.GetTempPath & "\server_fixes.tar.gz", Server.Config.ServerPath)
        If result = True Then
            If showPrompt = True Then RadMessageBox.Show(frmMain, "Allocs mod installed successfully.", "Install Allocs Mod", MessageBoxButtons.OK, RadMessageIcon.Info)
            Return True
        Else
            If showPrompt = True Then RadMessageBox.Show(frmMain, "Allocs mod failed to install, check the RATLog tab for more information.", "Install Allocs Mod", MessageBoxButtons.OK, RadMessageIcon.Error)
            Return False
        End If
    End Function

    Friend Async Function GetOnlinePlayers() As Task(Of String)
        Return Await WebAPI("http://" & Host & ":" & Port & "/api/getplayersonline")
    End Function

    Friend Async Function GetPlayerInventory(SteamId As String) As Task(Of String)
        Return Await WebAPI("http://" & Host & ":" & Port & "/api/getplayerinventory?userid=" & SteamId)
    End Function

    Private Async Function WebAPI(URL As String) As Task(Of String)
        Dim _Response As String = ""
        Try
            Dim request As System.Net.WebRequest
            request = System.Net.WebRequest.Create(URL)
            request.Headers.Add("X-SDTD-API-TOKENNAME", User)
            request.Headers.Add("X-SDTD-API-SECRET", Token)
            request.Timeout = 15000
            Dim response As System.Net.WebResponse = request.GetResponse()
            Dim responseStream As System.IO.Stream = response.GetResponseStream()
            Dim Reader As New System.IO.StreamReader(responseStream)
            _Response = Reader.ReadToEnd()
        Catch ex As Exception
            RATLog("Error getting response from WebAPI: " & URL & " - " & ex.Message)
        End Try
        Return _Response
    End Function

End Module
End Namespace
