Imports System.Collections.Generic
Imports Newtonsoft.Json

Namespace RAT4
Module modTracking
    ''' <summary>
    ''' These property names are the keys in the daily JSON file. Renaming one stops older files
    ''' from mapping onto it.
    ''' </summary>
    Private Structure _playerPosition
        Public Property TimeStamp As String
        Public Property GameTime As String
        Public Property CrossId As String
        Public Property Name As String
        Public Property Position As String
    End Structure

    ''' <summary>
    ''' Inserts one inv_history row for a single item of an online player. Returns False when the
    ''' player has no usable CrossID or when the insert affects no rows.
    ''' </summary>
    Friend Function WritePlayerInventoryItem(player As Players._player, invItem As Players._invItem, ts As Integer)
        Dim ratDB = frmMain.ratDB
        Dim dataArgs As New Dictionary(Of String, Object)
        Dim bWriteEntry As Boolean
        Dim playerPos() As String
        Dim sqlQuery As String
        Dim sqlRows As Integer

        bWriteEntry = False
        ' A CrossID that is Nothing, empty or "0" counts as no identity, and nothing is written
        ' for it.
        If Not IsNothing(player.Info.CrossID) AndAlso player.Info.CrossID <> "0" AndAlso player.Info.CrossID <> "" Then
            bWriteEntry = True
        End If


        If bWriteEntry = False Then
            ' Nothing to write
            Return False
        End If

        ' X, Y and Z are read by index below from three space-separated parts, for example
        ' "12.5 3.0 -40". Missing parts are stored as 0.
        playerPos = Split(player.Info.Position, " ")
        If playerPos.Length < 3 Then ReDim Preserve playerPos(2)

        dataArgs.Add("cross_id", SetVarOrDefault(player.Info.CrossID, "unknown"))
        ' CleanupInventoryHistory reads date_time as Unix epoch seconds, so ts must be in that
        ' unit or rows are never purged correctly.
        dataArgs.Add("date_time", SetVarOrDefault(ts, ""))
        dataArgs.Add("player_pos", SetVarOrDefault(player.Info.Position, ""))
        dataArgs.Add("player_pos_x", SetVarOrDefault(playerPos(0), "0"))
        dataArgs.Add("player_pos_y", SetVarOrDefault(playerPos(1), "0"))
        dataArgs.Add("player_pos_z", SetVarOrDefault(playerPos(2), "0"))
        dataArgs.Add("item_name", SetVarOrDefault(invItem.Name, ""))
        dataArgs.Add("item_location", SetVarOrDefault(invItem.Location, ""))
        dataArgs.Add("item_count", SetVarOrDefault(invItem.Count, 1))
        dataArgs.Add("item_quality", SetVarOrDefault(invItem.Quality, 0))

        ' The same dataArgs supplies both the column list of the statement and its parameter
        ' values.
        sqlQuery = ratDB.SqlCommandTextBuilder("INSERT", "inv_history", dataArgs, "")
        sqlRows = ratDB.SqlCommand(sqlQuery, dataArgs)
        If sqlRows <= 0 Then
            RATLog("ERROR: WritePlayerInventoryItem - Update of player inventory for " & player.Info.Name & " failed.", False, Nothing, False)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Deletes inv_history rows older than the configured number of days. Returns False only when
    ''' the delete throws.
    ''' </summary>
    Friend Function CleanupInventoryHistory() As Boolean
        Dim ratDB = frmMain.ratDB

        Dim DaysToKeepInventory As Integer = GetGroupAttr("DEFAULT", "inventory_tracker_days")
        ' A zero or negative setting falls back to seven days.
        If Not IsNumeric(DaysToKeepInventory) OrElse DaysToKeepInventory <= 0 Then
            DaysToKeepInventory = 7
        End If

        Try
            ' Both sides use the 'YYYY-MM-DD HH:MM:SS' form, so the text comparison orders by
            ' time. SQLite's 'now' and 'unixepoch' are both UTC. With 7, a row stamped eight days
            ' ago is deleted.
            Dim sqlCommand As String = $"DELETE FROM inv_history WHERE strftime('%Y-%m-%d %H:%M:%S', datetime(date_time, 'unixepoch')) < datetime('now', '-{DaysToKeepInventory} days')"
            Dim sqlRows = ratDB.SqlCommand(sqlCommand, Nothing)
        Catch ex As Exception
            RATLog("Error cleaning up inventory history: " & ex.Message, False, Nothing, False)
            LogException(ex)
            Return False
        End Try

        Return True
    End Function


    Private Function CsvField(value As String) As String
        If value Is Nothing Then Return ""
        If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function

    ''' <summary>
    ''' Appends one line per online player to a per-server CSV named by today's local date as
    ''' yyyyMMdd, so a new file starts each day.
    ''' </summary>
    Friend Sub WritePlayerPositionsFileCSV()
        Try
            Dim FileName = $"{GetRATDataFolder()}\logs\{CleanString(Server.Config.DisplayName)}_playerpositions_{DateTime.Today.ToString("yyyyMMdd")}.csv"

            Dim PlayerPositions As String = ""
            For Each Player In Players.PlayerList.Values.Where(Function(p) p.Info.Status = "Online")
                ' The field order must match the header written below.
                PlayerPositions &= $"{Now()},{CsvField(cev.CurrentGameTime("FULL"))},{Player.Info.CrossID},{CsvField(Player.Info.Name)},{Player.Info.Position}" & vbNewLine
            Next

            ' The header is written only when the file is new, so later calls on the same day add
            ' rows only.
            If Not IO.File.Exists(FileName) Then
                Dim fs As IO.FileStream = IO.File.Create(FileName)
                fs.Close()
                IO.File.AppendAllText(FileName, "Timestamp,Game Time,Steam ID,Player Name,Position" & vbNewLine)
            End If

            IO.File.AppendAllText(FileName, PlayerPositions)
        Catch ex As Exception
            RATLog("Error writing player positions file: " & ex.Message, False, Nothing, False)
        End Try

    End Sub

    ''' <summary>
    ''' A JSON array cannot be extended in place. Each call reads back the whole array for the day,
    ''' appends to it and rewrites the file.
    ''' </summary>
    Friend Sub WritePlayerPositionsFileJSON()
        If PlayerGlobals.OnlinePlayers = 0 Then Exit Sub

        Try
            Dim FileName = $"{GetRATDataFolder()}\logs\{CleanString(Server.Config.DisplayName)}_playerpositions_{DateTime.Today.ToString("yyyyMMdd")}.json"

            Dim PlayerPositionsData As List(Of _playerPosition)
            Dim PlayerPositionsJSON As String

            PlayerPositionsData = New List(Of _playerPosition)
            If IO.File.Exists(FileName) Then
                Dim jsonData As String = IO.File.ReadAllText(FileName)
                ' If the existing file does not parse, the outer Catch logs the error and the file
                ' is left as it was.
                PlayerPositionsData = JsonConvert.DeserializeObject(Of List(Of _playerPosition))(jsonData)
            End If

            For Each Player In Players.PlayerList.Values.Where(Function(p) p.Info.Status = "Online")
                Dim p As New _playerPosition
                p.TimeStamp = Now()
                p.GameTime = cev.CurrentGameTime("FULL")
                p.CrossId = Player.Info.CrossID
                p.Name = Player.Info.Name
                p.Position = Player.Info.Position
                PlayerPositionsData.Add(p)
            Next

            PlayerPositionsJSON = JsonConvert.SerializeObject(PlayerPositionsData, Formatting.Indented)
            Try
                IO.File.WriteAllText(FileName, PlayerPositionsJSON)
            Catch ex As Exception
                RATLog("Error writing player positions file: " & ex.Message, False, Nothing, False)
            End Try
        Catch ex As Exception
            RATLog("Error writing player positions file: " & ex.Message, False, Nothing, False)
        End Try

    End Sub

End Module
End Namespace
