Imports Discord
Imports Newtonsoft.Json
Imports System.Data.SQLite
Imports System.Net.Sockets
Imports SharpCompress
Imports SharpCompress.Common
Imports System.Text.RegularExpressions
Imports System.Reflection

Namespace RAT4
''' <summary>
''' Fills five leaderboards (deaths, zombie kills, player kills, score and level) with up to 25
''' player names and values each, stored as global variables keyed
''' top_&lt;board&gt;_&lt;slot&gt;_name and top_&lt;board&gt;_&lt;slot&gt;_count. UpdateStats first
''' blanks every slot, then runs one players-table query per board through the shared ratDB
''' connection. It copies each result row, in query order, into slots 1, 2, 3 and onward. Every
''' board repeats the same reset-query-read-close steps, so one board's reader is closed before the
''' next query reuses qResult.
''' </summary>
Module Stats

    ''' <summary>
    ''' Read once when the module is first used; a later reassignment of frmMain.ratDB is not seen
    ''' here.
    ''' </summary>
    Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB

    ''' <summary>
    ''' Row values are passed to SetGlobalVar exactly as the reader returns them, with no
    ''' formatting. An empty players table leaves all 125 name/count pairs as "".
    ''' </summary>
    Friend Sub UpdateStats()

        ' Blank all 25 slots of every board first, so a shorter result than last time leaves no
        ' stale names behind.
        For a = 1 To 25
            SetGlobalVar("top_deaths_" & a & "_name", "")
            SetGlobalVar("top_deaths_" & a & "_count", "")

            SetGlobalVar("top_kills_" & a & "_name", "")
            SetGlobalVar("top_kills_" & a & "_count", "")

            SetGlobalVar("top_playerkills_" & a & "_name", "")
            SetGlobalVar("top_playerkills_" & a & "_count", "")

            SetGlobalVar("top_score_" & a & "_name", "")
            SetGlobalVar("top_score_" & a & "_count", "")

            SetGlobalVar("top_level_" & a & "_name", "")
            SetGlobalVar("top_level_" & a & "_count", "")
        Next

        Dim qStr As String
        Dim qResult As DataTableReader
        ' Stays empty and is shared by all five queries, since none of them takes a parameter.
        Dim qParams As New Dictionary(Of String, Object)

        ' GROUP BY gives one row per name. LIMIT 25 must match the slot count above.
        qStr = "SELECT player_name, deaths FROM players GROUP BY player_name ORDER by deaths DESC LIMIT 25"
        ' Slots are 1-based. With 3 rows, top_deaths_1 to 3 are filled and 4 to 25 stay "".
        Dim counter As Integer = 0
        qResult = ratDB.QueryResultsNew(qStr, qParams)
        ' A Nothing result skips this board, leaving all its slots blank.
        If Not qResult Is Nothing Then
            If qResult.HasRows Then
                While qResult.Read
                    ' Incrementing before the writes puts the first row in slot 1, not slot 0.
                    counter += 1
                    SetGlobalVar("top_deaths_" & counter & "_name", qResult("player_name"))
                    SetGlobalVar("top_deaths_" & counter & "_count", qResult("deaths"))
                End While
            End If
            qResult.Close()
        End If

        ' Without this reset the next board would carry on from the last slot, e.g. starting at
        ' slot 4 after three death rows and leaving its slots 1 to 3 blank.
        counter = 0
        qStr = "SELECT player_name, zombie_kills FROM players GROUP by player_name ORDER by zombie_kills DESC LIMIT 25"
        qResult = ratDB.QueryResultsNew(qStr, qParams)
        If Not qResult Is Nothing Then
            If qResult.HasRows Then
                While qResult.Read
                    counter += 1
                    ' The top_kills board is ranked by zombie_kills, while kills of players go to
                    ' the separate top_playerkills board.
                    SetGlobalVar("top_kills_" & counter & "_name", qResult("player_name"))
                    SetGlobalVar("top_kills_" & counter & "_count", qResult("zombie_kills"))
                End While
            End If
            qResult.Close()

        End If

        counter = 0
        qStr = "SELECT player_name, player_kills FROM players GROUP by player_name ORDER by player_kills DESC LIMIT 25"
        qResult = ratDB.QueryResultsNew(qStr, qParams)
        If Not qResult Is Nothing Then
            If qResult.HasRows Then
                While qResult.Read
                    counter += 1
                    SetGlobalVar("top_playerkills_" & counter & "_name", qResult("player_name"))
                    SetGlobalVar("top_playerkills_" & counter & "_count", qResult("player_kills"))
                End While
            End If
            qResult.Close()

        End If

        counter = 0
        qStr = "SELECT player_name, score FROM players GROUP by player_name ORDER by score DESC LIMIT 25"
        qResult = ratDB.QueryResultsNew(qStr, qParams)
        If Not qResult Is Nothing Then
            If qResult.HasRows Then
                While qResult.Read
                    counter += 1
                    SetGlobalVar("top_score_" & counter & "_name", qResult("player_name"))
                    SetGlobalVar("top_score_" & counter & "_count", qResult("score"))
                End While
            End If
            qResult.Close()
        End If

        counter = 0
        qStr = "SELECT player_name, level FROM players GROUP by player_name ORDER by level DESC LIMIT 25"
        qResult = ratDB.QueryResultsNew(qStr, qParams)
        If Not qResult Is Nothing Then
            If qResult.HasRows Then
                While qResult.Read
                    counter += 1
                    SetGlobalVar("top_level_" & counter & "_name", qResult("player_name"))
                    ' The level board keeps the _count suffix so every board uses the same key
                    ' pattern.
                    SetGlobalVar("top_level_" & counter & "_count", qResult("level"))
                End While
            End If
            qResult.Close()
        End If

        ' qResult still points at the level board's reader, the last one assigned. If that query
        ' returned a reader, it was already closed above, and this block adds Dispose.
        If Not IsNothing(qResult) Then
            qResult.Close()
            qResult.Dispose()
        End If


    End Sub

End Module
End Namespace
