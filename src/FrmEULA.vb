Namespace RAT4
''' <summary>
''' The licence agreement, shown at start until it has been agreed. Agree stores AgreedEULA and
''' returns OK. Decline, or closing the window, returns Cancel and ends the program, because the
''' caller (FrmMain_Load) goes on with the start whatever the result.
''' </summary>
Public Class FrmEULA

    Private Sub btnAgree_Click(sender As Object, e As EventArgs) Handles btnAgree.Click
        My.Settings.AgreedEULA = True
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnDecline_Click(sender As Object, e As EventArgs) Handles btnDecline.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub FrmEULA_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Without an agreement the program does not run. The open windows (the main window, still
        ' loading) are disposed first, so that nothing of theirs is left to finalize at the end.
        If Not My.Settings.AgreedEULA Then
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f IsNot Me Then f.Dispose()
            Next
            End
        End If
    End Sub
End Class
End Namespace
