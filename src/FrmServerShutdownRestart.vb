' Shuts down or restarts a managed server, either at once or after a countdown. The radio buttons
' turn the countdown settings on or off, and Load hides the restart and keep-alive options when
' the local server is disabled. The action button announces the reason, sets the manual-stop flag
' and force-stop deadline on Server, awaits a restart event if needed, then starts the chosen
' shutdown path, refreshes the main form's status and closes.
Imports System.ComponentModel
Namespace RAT4
Public Class FrmServerShutdownRestart

    Private Sub rdoShutdownNoCountdown_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rdoShutdownNoCountdown.ToggleStateChanged
        grpCountDownSettings.Enabled = False
    End Sub

    Private Sub rdoShutdownWithCountdown_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rdoShutdownWithCountdown.ToggleStateChanged
        grpCountDownSettings.Enabled = True
    End Sub

    Private Sub FrmServerShutdownRestart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Selects the first reason so one is already chosen when the action button announces it.
        ddShutdownReason.SelectedIndex = 0

        If Server.Config.EnableLocalServer = False Then
            chkOverrideKeepAlive.Visible = False
            chkRestartServer.Visible = False
            ' Hidden is not enough: the action still reads Checked, so it is also cleared to
            ' prevent a restart.
            chkRestartServer.Checked = False
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Async Sub btnPerformAction_Click(sender As Object, e As EventArgs) Handles btnPerformAction.Click
        Server.Send("say """ & ddShutdownReason.Text & """", False, Nothing)

        If chkOverrideKeepAlive.Checked = True Or Server.Config.KeepAlive = False Then
            Server.ServerManuallyStopped = True
        Else
            Server.ServerManuallyStopped = False
        End If

        ' The deadline is set for both paths; a wait time of 30 gives now plus 30 seconds.
        Server.ServerForceStopTime = Now.AddSeconds(Server.Config.ServerShutdownWaitTime)

        If rdoShutdownNoCountdown.IsChecked Then
            If chkRestartServer.Checked = True Then
                ' Awaited so restart event handling finishes before the server is stopped.
                Await cev.ProcessEvent("SERVER RESTART", "", Nothing, Nothing)
            End If
            Server.ServerShutdown(chkRestartServer.Checked)
        ElseIf rdoShutdownWithCountdown.IsChecked Then
            If chkRestartServer.Checked = True Then
                Await cev.ProcessEvent("SERVER RESTART", "", Nothing, Nothing)
            End If
            Server.BeginServerShutdownCountDown(Convert.ToInt32(spnShutdownMinutes.Value), Convert.ToInt32(spnShutdownSeconds.Value), chkRestartServer.Checked)
        End If

        Call frmMain.UpdateServerStatusDisplay(Server.IsRunning(Server.Config.ServerExecutableName))

        Close()
    End Sub
End Class
End Namespace
