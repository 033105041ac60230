Imports System.Net

Namespace RAT4
''' <summary>
''' Shows this machine's host name and its local IP (Utils.GetMyLocalIP), with what DNS returns for
''' it (Utils.GetDnsInfo). Looked up again each time the dialog is shown.
''' </summary>
Public Class FrmNetworkInfo

    Private Async Sub FrmNetworkInfo_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        txtInfo.Text = "Looking up network information..."

        Dim localIP As String = "?"
        Try
            localIP = Utils.GetMyLocalIP()
        Catch ex As Exception
            Utils.RATLog("Error getting the local IP: " & ex.Message, False, Nothing, False)
        End Try

        Dim lines As New List(Of String) From {"Host name: " & Dns.GetHostName(), "", "Local IP: " & localIP}
        ' Only a real address is looked up: DNS of "?" would describe nothing.
        If IPAddress.TryParse(localIP, Nothing) Then
            Dim entry As IPHostEntry = Await Utils.GetDnsInfo(localIP)
            lines.Add("    DNS name: " & If(entry.HostName, "(not resolvable)"))
            If entry.AddressList IsNot Nothing Then
                For Each address As IPAddress In entry.AddressList
                    lines.Add("    Address: " & address.ToString)
                Next
            End If
        End If
        txtInfo.Text = String.Join(vbCrLf, lines)
    End Sub
End Class
End Namespace
