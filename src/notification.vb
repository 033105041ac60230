Imports Telerik.WinControls.UI
Imports Telerik

Namespace RAT4
Module notification

    Private TM As Telerik.WinControls.UI.RadToastNotificationManager = frmMain.toastManager
    ''' <summary>
    ''' Copies the template named NotifyName, fills in its placeholders, shows the copy and then
    ''' removes it. The template must exist in the manager.
    ''' </summary>
    Friend Sub Show(Title As String, line1 As String, line2 As String, line3 As String, Optional NotifyName As String = "RATRestart")
        Dim toastNotification = New RadToastNotification()

        ' ShowNotification looks notifications up by name, so the GUID keeps the copy apart from
        ' its template.
        toastNotification.Name = TM.ToastNotifications(NotifyName).Name + Guid.NewGuid.ToString
        toastNotification.Xml = TM.ToastNotifications(NotifyName).Xml.Replace("[title]", Title)
        toastNotification.Xml = toastNotification.Xml.Replace("[line1]", line1)
        toastNotification.Xml = toastNotification.Xml.Replace("[line2]", line2)
        toastNotification.Xml = toastNotification.Xml.Replace("[line3]", line3)

        TM.ToastNotifications.Add(toastNotification)
        TM.ShowNotification(toastNotification.Name)
        ' Removing the copy after showing it keeps only the templates in the collection.
        TM.ToastNotifications.Remove(toastNotification)
    End Sub

    Friend Sub ParseNotify(ev As cev._event)
        Dim cmd_params() As String
        Dim Title As String
        Dim Line1 As String
        Dim Line2 As String
        Dim Line3 As String

        ' Parameters from index 1 onward are the title and three lines. Any that are missing or
        ' empty become "", which blanks their placeholder.
        cmd_params = GetCommandParameters(".NOTIFY", ev.Script)
        Try
            Title = If(cmd_params.Length >= 2 AndAlso cmd_params(1) <> "", cmd_params(1), "")
            Line1 = If(cmd_params.Length >= 3 AndAlso cmd_params(2) <> "", cmd_params(2), "")
            Line2 = If(cmd_params.Length >= 4 AndAlso cmd_params(3) <> "", cmd_params(3), "")
            ' Line3 is taken only when there are exactly five parameters.
            Line3 = If(cmd_params.Length = 5 AndAlso cmd_params(4) <> "", cmd_params(4), "")
            notification.Show(Title, Line1, Line2, Line3)
        Catch ex As Exception
            RATLog("Error displaying notification: " & ex.Message, False, Nothing, False)
        End Try
    End Sub

    Friend Sub ShowPopup()
        Dim notifyIcon As New RadNotifyIcon
        notifyIcon.ShowTrayIcon = True
    End Sub


End Module
End Namespace
