Imports System.Net

Namespace RAT4
''' <summary>
''' Shows this machine's host name, its local IP (Utils.GetMyLocalIP) and its public IP, each with
''' what DNS returns for it (Utils.GetDnsInfo). Looked up again each time the dialog is shown.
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
        Dim externalIP As String = Await Task.Run(Function() CStr(Utils.GetWebData("https://api.ipify.org")))

        Dim lines As New List(Of String) From {"Host name: " & Dns.GetHostName(), ""}
        lines.AddRange(Await DescribeIP("Local IP", localIP))
        lines.Add("")
        lines.AddRange(Await DescribeIP("External IP", externalIP))
        txtInfo.Text = String.Join(vbCrLf, lines)
    End Sub

    Private Async Function DescribeIP(caption As String, ip As String) As Task(Of List(Of String))
        Dim lines As New List(Of String) From {caption & ": " & If(ip = "", "?", ip)}
        ' Only a real address is looked up: DNS of "" would describe this host instead.
        If Not IPAddress.TryParse(ip, Nothing) Then Return lines

        Dim entry As IPHostEntry = Await Utils.GetDnsInfo(ip)
        lines.Add("    DNS name: " & If(entry.HostName, "(not resolvable)"))
        If entry.AddressList IsNot Nothing Then
            For Each address As IPAddress In entry.AddressList
                lines.Add("    Address: " & address.ToString)
            Next
        End If
        Return lines
    End Function
End Class
End Namespace
