' Shows the current game day, hour and minute as a 12-hour time with an AM/PM choice, then
' converts the edited values back to 24-hour form, logs them and sends a settime command. If
' reading the time fails, it warns and closes the form.
Namespace RAT4
Public Class FrmGameTime
    Private Sub FrmGameTime_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim strDay As String = cev.CurrentGameTime("DAY")
            Dim strHour As String = cev.CurrentGameTime("HOUR")
            Dim strMinute As String = cev.CurrentGameTime("MINUTE")
            ' Strips one leading zero, so "07" becomes "7" before the numeric conversions below.
            If strHour.StartsWith("0") = True Then strHour = strHour.Substring(1)

            nudDay.Value = strDay
            ' Hours above 12 show as PM, e.g. 15 becomes 3 PM; 12 and below show as AM.
            If strHour > 12 Then
                strHour = strHour - 12
                rdoPM.IsChecked = True
            Else
                rdoAM.IsChecked = True
            End If
            nudHour.Value = strHour
            nudMinute.Value = strMinute
        Catch ex As Exception
            MsgBox("Unable to get the current game time, please make sure you are connected to the game server via Telnet first.",
                   MsgBoxStyle.Exclamation, "Unable to retrieve game time")
            Me.Close()
        End Try
    End Sub

    Private Sub btnSetTime_Click(sender As Object, e As EventArgs) Handles btnSetTime.Click
        Dim Hour As Integer = Convert.ToInt32(nudHour.Value)
        ' Reverses the load conversion: 3 with PM becomes 15, while 12 is sent unchanged.
        If rdoPM.IsChecked = True AndAlso Hour < 12 Then Hour = Hour + 12

        Utils.RATLog("Manually reset game time to: " & nudDay.Value & " " & Hour & " " & nudMinute.Value, False, Nothing, False)

        Server.Send("settime " & nudDay.Value & " " & Hour & " " & nudMinute.Value, False, Nothing)
        Me.Close()
    End Sub
End Class
End Namespace
