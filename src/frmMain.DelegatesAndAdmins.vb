Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Namespace RAT4
Partial Public Class frmMain
    Inherits Telerik.WinControls.UI.RadForm


    Private Delegate Sub StringDelegate(ByVal [text] As String)
    Friend Delegate Sub DiscordMessageDelegate(ByVal dmessage As Discord.WebSocket.SocketMessage)
    Friend Delegate Sub DiscordGuildAvailableDelegate(ByVal e As Discord.WebSocket.SocketGuild)
    Friend Delegate Sub DiscordGuildUnavailableDelegate(ByVal e As Discord.WebSocket.SocketGuild)
    Friend Delegate Sub DiscordReadyDelegate()
    Friend Delegate Sub DiscordConnectedDelegate()

    Friend Delegate Sub DiscordDisconnectedDelegate(ByVal e As Exception)



    Private Async Sub cbPlayersMenuAdminAdd_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuAdminAdd.Click

        Dim ply As Players._player = GetSelectedPlayer()

        ' The command goes out under the CrossID first, and again under the SteamID when the
        ' player has one.
        Server.Send($"admin add {ply.Info.CrossID} {txtNewAdminLevel.Text}", False, Nothing)

        If Not IsNothing(ply.Info.SteamID) And ply.Info.SteamID <> "" Then
            Server.Send($"admin add {ply.Info.SteamID} {txtNewAdminLevel.Text}", False, Nothing)
        End If

        ' The level is set locally before the write, so the saved record carries the new value.
        ply.Stats.AdminLevel = txtNewAdminLevel.Text

        Await Players.WritePlayerToDB(ply)

    End Sub

    Private Async Sub cbPlayersMenuAdminRemove_Click(sender As Object, e As EventArgs) Handles cbPlayersMenuAdminRemove.Click

        Dim ply As Players._player = GetSelectedPlayer()
        Server.Send($"admin remove {ply.Info.CrossID}", False, Nothing)

        If Not IsNothing(ply.Info.SteamID) And ply.Info.SteamID <> "" Then
            Server.Send($"admin remove {ply.Info.SteamID}", False, Nothing)
        End If

        ' After removal the stored level is 2000 rather than empty.
        ply.Stats.AdminLevel = "2000"

        Await Players.WritePlayerToDB(ply)


    End Sub

    Private Async Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        ' ShowDialog blocks input to this form until the restore dialog closes.
        FrmRestoreFromBackup.ShowDialog()
    End Sub
End Class
End Namespace
