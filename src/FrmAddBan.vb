Namespace RAT4
''' <summary>
''' Bans the player selected in the main grid for a set time, with a reason. The ban is added under
''' the CrossID and also under the Steam and Xbox ids when set, the same ids the unban removes.
''' </summary>
Public Class FrmAddBan

    Private player As Players._player

    Private Sub FrmAddBan_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The dialog is reused, so the selected player is read each time it is shown.
        If Not Me.Visible Then Exit Sub
        player = frmMain.GetSelectedPlayer()
        btnBan.Enabled = Not String.IsNullOrEmpty(player.Info.CrossID)
        lblPlayer.Text = "Player: " & If(btnBan.Enabled, player.Info.Name, "(no player selected)")
        If cmbUnit.SelectedIndex < 0 Then cmbUnit.SelectedIndex = 2
        txtReason.Text = ""
    End Sub

    Private Sub btnBan_Click(sender As Object, e As EventArgs) Handles btnBan.Click
        For Each id As String In {player.Info.CrossID, player.Info.SteamID, player.Info.XBLId}
            If String.IsNullOrEmpty(id) OrElse id = "0" Then Continue For
            ' The reason is quoted so that a reason with spaces reaches the server as one argument.
            Server.Send(String.Format("ban add {0} {1} {2} ""{3}""", id, nudDuration.Value, cmbUnit.Text, txtReason.Text), False, Nothing)
        Next
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
