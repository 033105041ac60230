' Shows the server's voters and votes, fetched as JSON from the 7daystodie-servers.com API, in two
' grids on a Telerik form. On load the stored API key goes into the text box, the period combo is
' set to its first entry, and both lists are fetched. GetVoters and getVotes follow the same path:
' they skip work when no key is set, get a response through GetVotingResponse, fill their grid on
' HTTP 200, and otherwise show the status in a message box. The key is saved back to the server
' config whenever the box loses focus or the form closes.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports System.Security.Policy
Imports Telerik.WinControls.Commands
Imports System.Data.SQLite

Namespace RAT4
Public Class FrmServerVoting

    ''' <summary>
    ''' One voter row. The fields are Object so Newtonsoft keeps whatever JSON token type arrives,
    ''' and the values go straight into the grid cells.
    ''' </summary>
    Private Class _votersItems
        Public nickname As Object
        Public votes As Object
    End Class
    ''' <summary>
    ''' Mirrors the voters response. Only the voters list is read.
    ''' </summary>
    Private Class _voters
        Public name As String
        Public address As String
        Public port As String
        Public month As String
        Public voters As List(Of _votersItems)
    End Class

    ''' <summary>
    ''' One vote row. The claimed flag is turned into a Boolean through CInt when the grid is
    ''' filled.
    ''' </summary>
    Private Class _voteItems
        Public [date] As Object
        Public timestamp As Object
        Public nickname As Object
        Public steamid As Object
        Public claimed As Object
    End Class

    Private Class _vote
        Public name As String
        Public address As String
        Public port As String
        Public month As String
        Public votes As List(Of _voteItems)
    End Class
    Private BagList As New List(Of _GrabBag)
    Private RATDb As _dbSQLite = frmMain.ratDB

    Private Sub frmServerVote_Load(sender As Object, e As EventArgs) Handles Me.Load
        DisplayServerVoteSettings()
        ' This must come before GetVoters, which reads the selected item's text for the period.
        cmbVoterTimePeriod.SelectedIndex = 0


        GetVoters()
        getVotes()
    End Sub

    Private Sub DisplayServerVoteSettings()
        txtServerVoteAPIKey.Text = Server.Config.ServerVoting.APIKey

    End Sub

    ''' <summary>
    ''' The site's response, also for an error status such as an invalid key; Nothing, logged, when
    ''' no response came.
    ''' </summary>
    Private Function GetVotingResponse(request As WebRequest, caller As String) As WebResponse
        Try
            Return request.GetResponse()
        Catch WEX As WebException
            ' An HTTP error status still returns a response and is not logged here, because the
            ' callers report it in a message box.
            If WEX.Response Is Nothing Then RATLog("Error requesting voting data, " & caller & ": " & WEX.Message, False, Nothing, False)
            Return WEX.Response
        End Try
    End Function

    Private Sub GetVoters()
        ' The lower-cased combo text is sent as the API's month parameter.
        Dim timePeriod As String = cmbVoterTimePeriod.SelectedItem.Text.ToLower
        ' With no key, nothing is requested and the grid keeps its current rows.
        If IsNothing(Server.Config.ServerVoting.APIKey) OrElse Server.Config.ServerVoting.APIKey = "" Then
            Exit Sub
        End If

        Dim request As WebRequest = WebRequest.Create("https://7daystodie-servers.com/api/?object=servers&element=voters&key=" & Server.Config.ServerVoting.APIKey & "&month=" & timePeriod & "&format=json&limit=1000")
        Dim response As WebResponse = GetVotingResponse(request, "GetVoters")
        If response Is Nothing Then Exit Sub
        Dim dataStream As Stream = response.GetResponseStream()
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd()

        ' Any status other than 200 skips parsing and shows the raw response body to the user.
        If CType(response, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
            Dim data As New _voters
            Try
                data = JsonConvert.DeserializeObject(Of _voters)(responseFromServer)
            Catch EX As Exception
                ' If parsing fails, the reader and response are closed before the early exit, and
                ' the grid is left unchanged.
                RATLog("Error parsing voting data, GetVoters: " & EX.Message, False, Nothing, False)
                reader.Close()
                response.Close()
                Exit Sub
            End Try
            ' The grid is cleared first so that a refresh replaces the rows instead of adding to
            ' them.
            dgVoters.Rows.Clear()
            For Each voter As _votersItems In data.voters
                dgVoters.Rows.Add(voter.nickname, voter.votes)
                Debug.WriteLine("Name: " & voter.nickname & ", " & voter.votes)
            Next


        Else
            MsgBox("Invalid response from 7daystodie-servers.com, Error Code: " & CType(response, HttpWebResponse).StatusCode & ", Message: " & responseFromServer, MsgBoxStyle.Exclamation, "7daystodie-servers.com Error")
        End If
        reader.Close()
        response.Close()


    End Sub
    Private Sub getVotes()
        If IsNothing(Server.Config.ServerVoting.APIKey) OrElse Server.Config.ServerVoting.APIKey = "" Then
            Exit Sub
        End If
        ' This request sends no month parameter, so changing the period combo has no effect on
        ' this list.
        Dim request As WebRequest = WebRequest.Create("https://7daystodie-servers.com/api/?object=servers&element=votes&key=" & Server.Config.ServerVoting.APIKey & "&format=json&limit=1000")
        Dim response As WebResponse = GetVotingResponse(request, "GetVotes")
        If response Is Nothing Then Exit Sub
        Dim dataStream As Stream = response.GetResponseStream()
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd()

        If CType(response, HttpWebResponse).StatusCode = HttpStatusCode.OK Then
            Dim data As New _vote
            Try
                data = JsonConvert.DeserializeObject(Of _vote)(responseFromServer)
            Catch EX As Exception
                RATLog("Error parsing voting data, GetVotes: " & EX.Message, False, Nothing, False)
                reader.Close()
                response.Close()
                Exit Sub
            End Try
            dgVoteList.Rows.Clear()
            For Each vote As _voteItems In data.votes
                ' A claimed value of "1" becomes 1 and then True. A value of "0" gives False. A
                ' value that is not numeric makes CInt throw.
                dgVoteList.Rows.Add(vote.date, vote.nickname, vote.steamid, Convert.ToBoolean(CInt(vote.claimed)))
                Debug.WriteLine("Date: " & vote.date & ", Name: " & vote.nickname & ", Claimed: " & Convert.ToBoolean(CInt(vote.claimed)))
            Next
        Else
            MsgBox("Invalid response from 7daystodie-servers.com, Error Code: " & CType(response, HttpWebResponse).StatusCode & ", Message: " & responseFromServer, MsgBoxStyle.Exclamation, "7daystodie-servers.com Error")
        End If
        reader.Close()
        response.Close()

    End Sub

    Private Sub llServerVote_Click(sender As Object, e As EventArgs) Handles llServerVote.Click
        ' Opens the voting site with the system's default handler.
        Process.Start("http://7daystodie-servers.com")
    End Sub

    ''' <summary>
    ''' Runs both on LostFocus and on form Closing, so a key that was typed but never left the box
    ''' is still saved.
    ''' </summary>
    Private Sub SaveAPIKey(sender As Object, e As EventArgs) Handles txtServerVoteAPIKey.LostFocus, Me.Closing
        Server.Config.ServerVoting.APIKey = txtServerVoteAPIKey.Text
        Server.Save(Nothing)
    End Sub

    Private Sub btnRefreshVoters_Click(sender As Object, e As EventArgs) Handles btnRefreshVoters.Click
        GetVoters()
    End Sub

    Private Sub btnRefreshVotes_Click(sender As Object, e As EventArgs) Handles btnRefreshVotes.Click
        getVotes()
    End Sub

    ''' <summary>
    ''' Only the voters list depends on the period, so only that list is fetched again.
    ''' </summary>
    Private Sub cmbVoterTimePeriod_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles cmbVoterTimePeriod.SelectedIndexChanged
        GetVoters()
    End Sub
End Class
End Namespace
