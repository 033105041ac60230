' Keeps an in-memory roster of game-server players and keeps it in step with the RAT SQLite
' database, the game's save files and the WD player feed. UpdatePlayerData pulls the player list
' through WD and marks every database row Offline. It then upserts each reported player with
' WritePlayerToDB and rebuilds PlayerList and the online/offline counters from the database with
' GetPlayers before redrawing the main form. PlayerList, keyed by cross-platform id, and
' PlayerGlobals are module-wide state shared with the lookup functions, which return an empty
' _player instead of Nothing when nothing matches. The other routines delete RAT rows or game
' player files after confirmation dialogs, archive save files of inactive players, look up a
' country code for an IP and change a player's group from a script command.
Imports System.Data.SQLite
Imports RAT4
Imports Telerik.WinControls

Namespace RAT4
Module Players

  ''' <summary>
  ''' Captures frmMain.ratDB once, when the module is first used; several methods below call
  ''' frmMain.ratDB directly instead, so both references are in use.
  ''' </summary>
  Private ratDB As DBSQLite._dbSQLite = frmMain.ratDB

#Region "Lists"
  ''' <summary>
  ''' Rebuilt from the database by GetPlayers and keyed by cross_id. The lookups return these same
  ''' instances, so a change made to a returned player also changes the entry here until the next
  ''' rebuild.
  ''' </summary>
  Friend PlayerList As New Dictionary(Of String, _player)
#End Region

  ''' <summary>
  ''' Counters are reset and recomputed on each GetPlayers call.
  ''' </summary>
  Friend PlayerGlobals As New _playersGlobal

  ''' <summary>
  ''' Info, Stats and Banned are created with the object, so code can read player.Info fields
  ''' without a null check, even on an empty "not found" player.
  ''' </summary>
  Public Class _player
    Public Info As New _playerInfo
    Public Stats As New _playerStats
    Public Banned As New _playerBanned
  End Class
  ''' <summary>
  ''' Filled by UpdatePlayerData from WD data; GetPlayers does not load these values from the
  ''' database.
  ''' </summary>
  Public Class _playerBanned
    Public Property IsBanned As Boolean
    Public Property Reason As String
    Public Property Until As String
  End Class
  ''' <summary>
  ''' TotalPlayers is only the sum of the two other counts, so rows whose status is neither "Online"
  ''' nor "Offline" are counted nowhere.
  ''' </summary>
  Public Class _playersGlobal
    Public Property OnlinePlayers As Integer
    Public Property OfflinePlayers As Integer
    Public Property TotalPlayers As Integer
  End Class
  Public Class _playerInfo
    Public Property Name As String
    Public Property SteamID As String
    Public Property EntityID As String
    Public Property CrossID As String
    Public Property XBLId As String
    Public Property IP As String
    Public Property Ping As Integer
    Public Property Position As String
    Public Property PositionX As String
    Public Property PositionY As String
    Public Property PositionZ As String
    Public Property Rotation As String
    Public Property LastSeen As Date
    Public Property LastTeleport As String
    Public Property Country As String
    Public Property Status As String
    Public Property Currency As Integer
    Public Property GroupName As String
    Public Property DiscordLinkAccount As String
  End Class
  ''' <summary>
  ''' Numeric stats are held as strings; WritePlayerToDB substitutes "0" or "" for the empty ones
  ''' before saving.
  ''' </summary>
  Public Class _playerStats
    Public Property TotalPlayTime As String
    Public Property Health As String
    Public Property Stamina As String
    Public Property AdminLevel As String
    Public Property Level As String
    Public Property Gamestage As String
    Public Property Score As String
    Public Property KilledPlayers As String
    Public Property KilledZombies As String
    Public Property Deaths As String
    Public Property Remote As String
  End Class

  Friend Class _invItem
    Public Property Name As String
    Public Property Count As Integer
    Public Property Quality As Integer
    Public Property Location As String
  End Class

  ''' <summary>
  ''' Reloads PlayerList and PlayerGlobals from the join of players and players_rat, and returns
  ''' True only when the query gave at least one row. Null columns become "" or "0", and a missing
  ''' or empty last_seen becomes a date 96 months before now. An exception is logged and the current
  ''' success flag is returned, so a failure midway can still return True with a partly built list.
  ''' </summary>
  Friend Function GetPlayers() As Boolean

    Dim success As Boolean = False

    ' The left join keeps players with no players_rat row; their bank_balance comes back null and
    ' becomes 0 below.
    Dim sql As String = "SELECT * FROM players as p OUTER LEFT JOIN players_rat as pr on p.cross_id = pr.cross_id"

    Dim ds As System.Data.DataTableReader
    Dim args As New Dictionary(Of String, Object)

    PlayerGlobals.OnlinePlayers = 0
    PlayerGlobals.OfflinePlayers = 0
    PlayerGlobals.TotalPlayers = 0

    'clear playerlist as we are fetching it from the DB.... brand new db query needed for each player list update.
    PlayerList.Clear()
    Try
      ' The method reads from an empty args dictionary, since the query has no parameters.
      ds = ratDB.QueryResultsNew(sql, args)
      'player data not null/empty?
      If ds IsNot Nothing Then
        If ds.HasRows = True Then
          success = True

          'add each player returned in the dataset to our playerlist.
          While ds.Read()
            Dim p As New _player
            p.Info.Name = If(IsDBNull(ds("player_name")), "", ds("player_name"))
            p.Info.SteamID = If(IsDBNull(ds("steam_id")), "", ds("steam_id"))
            ' A missing entity id becomes "0" rather than "", so GetPlayerByEntityId("0") matches
            ' every such row.
            p.Info.EntityID = If(IsDBNull(ds("player_id")), "0", ds("player_id"))
            p.Info.CrossID = If(IsDBNull(ds("cross_id")), "", ds("cross_id"))
            p.Info.XBLId = If(IsDBNull(ds("xbl_id")), "", ds("xbl_id"))
            p.Info.IP = If(IsDBNull(ds("ip")), "", ds("ip"))
            p.Info.Ping = If(IsDBNull(ds("ping")), 0, ds("ping"))
            p.Info.Position = If(IsDBNull(ds("pos")), "", ds("pos"))
            ' Position text is split on single spaces: "12 64 -300" gives X=12, Y=64 and Z=-300,
            ' while any other number of parts leaves X, Y and Z unset.
            If p.Info.Position <> "" Then
              If p.Info.Position.Split(" ").Count = 3 Then
                p.Info.PositionX = p.Info.Position.Split(" ")(0)
                p.Info.PositionY = p.Info.Position.Split(" ")(1)
                p.Info.PositionZ = p.Info.Position.Split(" ")(2)
              End If
            End If

            'Find the last time the player logged in, a minimum date is given if its not set.
            p.Info.LastSeen = If(IsDBNull(ds("last_seen")) OrElse ds("last_seen") = "", Now.AddMonths(-96).ToString, ds("last_seen"))
            p.Info.LastTeleport = If(IsDBNull(ds("last_teleport")), "", ds("last_teleport"))
            p.Info.Country = If(IsDBNull(ds("country")), "", ds("country"))
            p.Info.Status = If(IsDBNull(ds("status")), "", ds("status"))
            p.Info.Currency = If(IsDBNull(ds("bank_balance")), 0, ds("bank_balance"))
            p.Info.GroupName = If(IsDBNull(ds("group_name")), "", ds("group_name"))
            p.Info.DiscordLinkAccount = If(IsDBNull(ds("discord_linked_account")), "", ds("discord_linked_account"))

            p.Stats.TotalPlayTime = If(IsDBNull(ds("total_play_time")), "", ds("total_play_time"))
            p.Stats.Health = If(IsDBNull(ds("health")), "", ds("health"))
            p.Stats.Stamina = If(IsDBNull(ds("stamina")), 0, ds("stamina"))
            p.Stats.Level = If(IsDBNull(ds("level")), "0", ds("level"))
            p.Stats.AdminLevel = If(IsDBNull(ds("admin_level")), "", ds("admin_level"))
            p.Stats.Gamestage = If(IsDBNull(ds("game_stage")), "", ds("game_stage"))
            p.Stats.Score = If(IsDBNull(ds("score")), "", ds("score"))
            p.Stats.KilledPlayers = If(IsDBNull(ds("player_kills")), "", ds("player_kills"))
            p.Stats.KilledZombies = If(IsDBNull(ds("zombie_kills")), "", ds("zombie_kills"))
            p.Stats.Deaths = If(IsDBNull(ds("deaths")), "", ds("deaths"))
            p.Stats.Remote = If(IsDBNull(ds("remote")), "", ds("remote"))

            'add the player to our dictionary
            If p.Info.CrossID <> "" Then
              ' Rows without a cross_id are still counted by status below but are never stored; a
              ' repeated cross_id overwrites the player from the earlier row.
              PlayerList.Item(p.Info.CrossID) = p
            End If

            ' Status checks are exact, case-sensitive text comparisons.
            If p.Info.Status = "Online" Then
              PlayerGlobals.OnlinePlayers += 1
            End If

            If p.Info.Status = "Offline" Then
              PlayerGlobals.OfflinePlayers += 1
            End If
          End While
        End If
      End If

      ' Example: 3 Online rows, 10 Offline rows and 2 rows with an empty status give TotalPlayers
      ' = 13. The player list timer that follows is enabled only while at least one player is
      ' online.
      PlayerGlobals.TotalPlayers = PlayerGlobals.OnlinePlayers + PlayerGlobals.OfflinePlayers

      'if we have online players, turn on the player list updater task, otherwise, turn it off.
      timers.RATInternalTimers("RATPLAYERLIST").Enabled = PlayerGlobals.OnlinePlayers > 0

    Catch ex As Exception
      ' When an exception occurs before the timer line runs, the timer keeps its previous state.
      LogException(ex)
    End Try

    Return success

  End Function

  ''' <summary>
  ''' Replace removes every occurrence, not just a leading prefix, so "EOS_abc" becomes "abc"; empty
  ''' input returns empty.
  ''' </summary>
  Friend Function CleanID(ID As String) As String
    If ID = "" Then Return ""

    If ID <> "" Then
      ID = ID.Replace("Steam_", "")
      ID = ID.Replace("XBL_", "")
      ID = ID.Replace("EOS_", "")
    End If

    Return ID
  End Function

  ''' <summary>
  ''' Case-insensitive linear scan of PlayerList that returns the first match in dictionary
  ''' enumeration order. When nothing matches, it returns a fresh _player whose Info fields are
  ''' Nothing, which VB string comparisons treat as equal to "". The XBL, Steam and entity lookups
  ''' below follow the same pattern.
  ''' </summary>
  Friend Function GetPlayerByName(playerName As String) As _player
    Dim r As New _player
    For Each player In PlayerList.Values
      ' ToLower on a Name that is Nothing would throw; players built by GetPlayers always have
      ' strings in these fields.
      If player.Info.Name.ToLower = playerName.ToLower Then
        Return player
      End If
    Next
    Return r 'could not find.
  End Function

  Friend Function GetPlayerByXBLId(XBLId As String) As _player
    Dim r As New _player
    For Each player In PlayerList.Values
      If player.Info.XBLId.ToLower = XBLId.ToLower Then
        Return player
      End If
    Next
    Return r 'could not find.
  End Function

  Friend Function GetPlayerBySteamId(SteamId As String) As _player
    Dim r As New _player
    For Each player In PlayerList.Values
      If player.Info.SteamID.ToLower = SteamId.ToLower Then
        Return player
      End If
    Next
    Return r 'could not find.
  End Function

  Friend Function GetPlayerByEntityId(EntityId As String) As _player
    Dim r As New _player
    For Each player In PlayerList.Values
      If player.Info.EntityID.ToLower = EntityId.ToLower Then
        Return player
      End If
    Next
    Return r 'could not find.
  End Function

  ''' <summary>
  ''' Exact, case-sensitive key lookup, unlike the scans above; the stored instance itself is
  ''' returned.
  ''' </summary>
  Friend Function GetPlayerByCrossId(crossId As String) As _player
    Dim r As New _player
    If PlayerList.Keys.Contains(crossId) Then
      Return PlayerList(crossId)
    Else
      Return r
    End If
  End Function

  ''' <summary>
  ''' Tries the id as cross id, Steam id, XBL id, entity id and then name, and stops at the first
  ''' lookup that returns a player with that field filled. Each failed lookup yields an empty
  ''' _player, so the final return is the empty player from the name search.
  ''' </summary>
  Friend Function GetPlayer(UnknownId As String) As _player
    Dim r As New _player

    r = GetPlayerByCrossId(UnknownId)
    If r.Info.CrossID <> "" Then
      Return r
    End If

    r = GetPlayerBySteamId(UnknownId)
    If r.Info.SteamID <> "" Then
      Return r
    End If

    r = GetPlayerByXBLId(UnknownId)
    If r.Info.XBLId <> "" Then
      Return r
    End If

    r = GetPlayerByEntityId(UnknownId)
    If r.Info.EntityID <> "" Then
      Return r
    End If

    r = GetPlayerByName(UnknownId)
    If r.Info.Name <> "" Then
      Return r
    End If

    Return r
  End Function

  ''' <summary>
  ''' Because varName is ByRef, the chosen value is written back to the caller's variable; VB also
  ''' copies a property argument back, so WritePlayerToDB's tp receives the defaults. Example: Name
  ''' "" with default "unknown" returns "unknown" and leaves tp.Info.Name = "unknown". Nothing also
  ''' takes the default, and non-string arguments are converted to and from String on the way.
  ''' </summary>
  Friend Function SetVarOrDefault(ByRef varName As String, Optional defaultValue As Object = "0") As Object
    If IsNothing(varName) = False Then
      varName = If(varName <> "", varName, defaultValue)
    Else
      varName = defaultValue
    End If
    Return varName
  End Function

  ''' <summary>
  ''' With no player, deletes every row of players only; with a player, deletes that cross_id's rows
  ''' from players and inv_history. Both paths ask for confirmation first and ignore the
  ''' affected-row count, and PlayerList is not reloaded here.
  ''' </summary>
  Friend Sub DeleteRATPlayerData(Optional ByVal Player As _player = Nothing)
    Dim result As DialogResult
    Dim r As Integer

    If IsNothing(Player) Then
      result = RadMessageBox.Show("Delete ALL players from the RAT DB?" + vbNewLine +
                                  "This will remove all player data for all players (stats, currency, etc) from RAT." + vbNewLine +
                                  "This does not affect the player game data, this only RAT data.",
                                  "Delete all RAT player data",
                                  MessageBoxButtons.YesNo,
                                  Telerik.WinControls.RadMessageIcon.Question)

      If result = DialogResult.Yes Then
        r = frmMain.ratDB.SqlCommand("DELETE from players", Nothing)
      End If
    Else
      result = RadMessageBox.Show("Delete player " + Player.Info.Name + "'s data from the RAT DB?" + vbNewLine +
                                  "This will remove all player data for this player (stats, currency, etc) from RAT." + vbNewLine +
                                  "This does not affect the player game data, this only RAT data.",
                                  "Delete RAT player data",
                                  MessageBoxButtons.YesNo,
                                  Telerik.WinControls.RadMessageIcon.Question)

      If result = DialogResult.Yes Then
        r = frmMain.ratDB.SqlCommand("DELETE FROM players WHERE cross_id = @cross_id", New Dictionary(Of String, Object) From {{"cross_id", Player.Info.CrossID}})
        r = frmMain.ratDB.SqlCommand("DELETE FROM inv_history WHERE cross_id = @cross_id", New Dictionary(Of String, Object) From {{"cross_id", Player.Info.CrossID}})
      End If
    End If

  End Sub

  ''' <summary>
  ''' Same pattern as DeleteRATPlayerData, applied to the teleport_dests table.
  ''' </summary>
  Friend Sub DeleteRATPlayerTeleports(Optional ByVal Player As _player = Nothing)
    Dim result As DialogResult
    Dim r As Integer

    If IsNothing(Player) Then
      result = RadMessageBox.Show("Delete ALL player teleports from the RAT DB?" + vbNewLine +
                                  "This will remove teleports for all players from RAT." + vbNewLine +
                                  "This does not affect the player game data, this only RAT data.",
                                  "Delete all RAT player teleports",
                                  MessageBoxButtons.YesNo,
                                  Telerik.WinControls.RadMessageIcon.Question)

      If result = DialogResult.Yes Then
        r = frmMain.ratDB.SqlCommand("DELETE from teleport_dests", Nothing)
      End If
    Else
      result = RadMessageBox.Show("Delete player " + Player.Info.Name + "'s teleports from the RAT DB?" + vbNewLine +
                                  "This will remove all player data for this player (stats, currency, etc) from RAT." + vbNewLine +
                                  "This does not affect the player game data, this only RAT data.",
                                  "Delete RAT player teleports",
                                  MessageBoxButtons.YesNo,
                                  Telerik.WinControls.RadMessageIcon.Question)

      If result = DialogResult.Yes Then
        r = frmMain.ratDB.SqlCommand("DELETE FROM teleport_dests WHERE cross_id = @cross_id", New Dictionary(Of String, Object) From {{"cross_id", Player.Info.CrossID}})
      End If
    End If

  End Sub

  ''' <summary>
  ''' Deletes game save files: every player's files when Player is Nothing, otherwise one player's
  ''' files. Each path needs two Yes answers. It refuses while the server runs (all players) or
  ''' while the in-memory status is Online (single player). File errors are logged and not rethrown.
  ''' </summary>
  Friend Sub DeleteGamePlayerData(Optional ByVal Player As _player = Nothing)
    Dim result As DialogResult

    If IsNothing(Player) Then
      If Server.IsRunning(Nothing) = True Then
        RadMessageBox.Show("You must stop your server before deleting game files.  Please stop your server and try again.",
                             "Server running, delete player files canceled",
                             MessageBoxButtons.OK,
                             Telerik.WinControls.RadMessageIcon.Exclamation)
      Else
        result = RadMessageBox.Show("Would you like to delete all player data from the game?" + vbNewLine +
                                    "This will start your servers player data over fresh, all player game data will be deleted.",
                                    "Delete all player game data!",
                                    MessageBoxButtons.YesNo,
                                    Telerik.WinControls.RadMessageIcon.Question)
        If result = DialogResult.Yes Then
          result = RadMessageBox.Show("Are you sure?!  You can't undo this and all players will have to start over at level 1...",
                                    "Are you sure?!",
                                    MessageBoxButtons.YesNo,
                                    Telerik.WinControls.RadMessageIcon.Question)
          If result = DialogResult.Yes Then
            Try
              ' An empty folder name leads to the settings hint below rather than to any deletion.
              Dim savegamefolder As String = GetSavedGamesFolder()
              If savegamefolder <> "" Then
                If IO.Directory.Exists(savegamefolder) Then 'player file path
                  ' A missing Player subfolder makes GetFiles throw, and the catch below logs it.
                  Dim pfiles() As String = IO.Directory.GetFiles(savegamefolder & "\Player", "*.*")

                  'delete player files
                  For Each pf In pfiles
                    IO.File.Delete(pf)
                  Next

                  'delete the player folders EOS_0000000000000000000000000000000000000000/backpack.ini etc
                  Dim playerFolders() As String = IO.Directory.GetDirectories(savegamefolder & "\Player")
                  ' Each per-player subfolder is removed together with all of its contents.
                  For Each playerFolder In playerFolders
                    IO.Directory.Delete(playerFolder, True)
                    IO.File.Delete(playerFolder)
                  Next

                  RadMessageBox.Show("All player files have been deleted.",
                                     "Player files deleted",
                                     MessageBoxButtons.OK,
                                     Telerik.WinControls.RadMessageIcon.Info)

                Else
                  RadMessageBox.Show("Player files could not be located.",
                                     "Player files not found!",
                                     MessageBoxButtons.OK,
                                     Telerik.WinControls.RadMessageIcon.Exclamation)

                End If
              Else
                RadMessageBox.Show("Player files could not be located, please check the Game World Name and Save Game name dropdowns in RAT settings.",
                                   "Player files not found!",
                                   MessageBoxButtons.OK,
                                   Telerik.WinControls.RadMessageIcon.Exclamation)

              End If
            Catch ex As Exception
              RATLog("Error deleting player files: " + ex.Message, False, Nothing, False)
              LogException(ex)
            End Try
          End If
        End If
      End If
    Else
      ' Status comes from the last PlayerList load, so it reflects the database rather than a live
      ' check of the server.
      If Player.Info.Status = "Online" Then
        RadMessageBox.Show("Unable to delete player files while the player is online.  Please have the player disconnect and try again.", "Player online, delete player files canceled", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
      Else
        ' rat rows dont change, esp if selected admin runs this.
        result = RadMessageBox.Show("Would you like to delete player " + Player.Info.Name + " from the game?" + vbNewLine +
                                    "",
                                    "This means the player will have to start over at level 1 in the game.",
                                    MessageBoxButtons.YesNo,
                                    Telerik.WinControls.RadMessageIcon.Question)
        If result = DialogResult.Yes Then
          result = RadMessageBox.Show("Are you sure?!  You can't undo this and this player will have to start over at level 1...",
                                      "Are you sure?!",
                                      MessageBoxButtons.YesNo,
                                      Telerik.WinControls.RadMessageIcon.Question)
          If result = DialogResult.Yes Then
            Try

              Dim savegamefolder As String = GetSavedGamesFolder()
              If savegamefolder <> "" Then
                ' Windows accepts both / and \, so this and the "\Player" path name the same folder.
                Dim pfile As String = savegamefolder & "/Player/" & Player.Info.CrossID & ".ttp"
                ' The .ttp file serves as the existence check. When it is present, every file
                ' named <crossid>.* is deleted, then the <crossid> folder is deleted recursively.
                ' If that folder is absent, Directory.Delete throws after the files are already
                ' gone, and the success message is skipped.
                If System.IO.File.Exists(pfile) Then 'player file path
                  Dim playerFiles() As String = System.IO.Directory.GetFiles(savegamefolder & "\Player", Player.Info.CrossID & ".*")
                  For Each playerFile In playerFiles
                    IO.File.Delete(playerFile) 'delete files like player.map or player.ttp
                  Next
                  pfile = savegamefolder + "/Player/" + Player.Info.CrossID
                  IO.Directory.Delete(pfile, True) 'delete folder EOS_0000000000000000000000000000000000000000

                  RadMessageBox.Show(Player.Info.Name + "'s player files have been deleted.",
                                     "Player files deleted",
                                     MessageBoxButtons.OK,
                                     Telerik.WinControls.RadMessageIcon.Info)

                Else
                  RadMessageBox.Show(Player.Info.Name + "'s player files could not be located.",
                                     "Player files not found!",
                                     MessageBoxButtons.OK,
                                     Telerik.WinControls.RadMessageIcon.Exclamation)

                End If
              End If
            Catch ex As Exception
              RATLog("Error deleting player files: " + ex.Message, False, Nothing, False)
              LogException(ex)
            End Try
          End If

        End If
      End If
    End If

  End Sub

  ''' <summary>
  ''' Changes only the database; PlayerList keeps its old statuses until GetPlayers runs. The
  ''' returned row count is discarded.
  ''' </summary>
  Friend Sub SetAllPlayersToOffline()
    Dim result = frmMain.ratDB.SqlCommand("UPDATE players set Status = 'Offline'", New Dictionary(Of String, Object))
  End Sub

  ''' <summary>
  ''' Moves .map, .ttp and .bak files from the save's Player folder into a rat_archives subfolder
  ''' when they were last written more than InactiveDays ago. It returns how many .ttp files moved,
  ''' one per player. Example: with InactiveDays = 30, a file last written 45 days ago is moved and
  ''' one written 10 days ago stays. An exception ends the loop, files already moved stay moved, and
  ''' the count so far is returned.
  ''' </summary>
  Friend Function ArchiveInactivePlayers(InactiveDays As Integer) As Integer 'Returns number of players archived
    Dim savegamefolder As String
    Dim playerfolder As String
    Dim archivefolder As String
    Dim Archived As Integer = 0

    RATLog("Archiving Inactive Players: Begin", False, Nothing, False)
    ' Without a configured user data folder, the save path falls back to the 7DaysToDie\Saves tree
    ' under the roaming application data folder.
    If Server.Config.UserDataFolder <> "" Then
      savegamefolder = Server.Config.UserDataFolder & "\Saves\" & Server.Config.GameWorld & "\" & Server.Config.GameName
    Else
      savegamefolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\7DaysToDie\Saves\" & Server.Config.GameWorld & "\" & Server.Config.GameName
    End If
    playerfolder = savegamefolder + "\Player"
    archivefolder = savegamefolder + "\rat_archives\" & Server.Config.GameWorld & "_" & Server.Config.GameName
    Try
      If Not IO.Directory.Exists(archivefolder) Then
        IO.Directory.CreateDirectory(archivefolder)
      End If
      RATLog("Archive Location: " & archivefolder, False, Nothing, False)

      Dim di As New System.IO.DirectoryInfo(playerfolder)
      Dim aryFi As System.IO.FileInfo() = di.GetFiles()

      Dim fi As System.IO.FileInfo
      For Each fi In aryFi
        ' Extension checks are case-sensitive, so a file ending in ".TTP" is left in place;
        ' subfolders are not visited, because GetFiles lists files only.
        If fi.LastWriteTime < Now.AddDays(-InactiveDays) And (fi.Extension = ".map" Or fi.Extension = ".ttp" Or fi.Extension = ".bak") Then
          ' An earlier archived copy with the same name is deleted first, because File.Move does
          ' not overwrite an existing file.
          If System.IO.File.Exists(archivefolder + "\" + fi.Name) Then
            System.IO.File.Delete(archivefolder + "\" + fi.Name)
          End If
          System.IO.File.Move(fi.FullName, archivefolder + "\" + fi.Name)
          If fi.Extension = ".ttp" Then
            Archived += 1
            RATLog("Archived Player (EOS ID): " & fi.Name.Replace(".ttp", ""), False, Nothing, False)
          End If
        End If
      Next

      RATLog("Total Players Archived: " & Archived, False, Nothing, False)
      RATLog("Archiving Inactive Players: Complete", False, Nothing, False)

    Catch ex As Exception
      RATLog("Error archiving inactive players! Error: " & ex.Message, False, Nothing, False)
    End Try

    Return Archived
  End Function

  ''' <summary>
  ''' Newtonsoft fills countryCode from the response's countryCode property and ignores any others.
  ''' </summary>
  Private Class _ipinfo
    Public countryCode As String
  End Class

  ''' <summary>
  ''' Blocking HTTP lookup of an IP's country code from the ip-api service, which is asked for the
  ''' countryCode field only. Empty input returns "" without a request. Any exception also yields
  ''' "", including the WebException that GetResponse raises for error statuses or network failures.
  ''' </summary>
  Friend Function GetCountryCodeFromIP(ipaddress As String) As String
    If ipaddress = "" Then Return ""
    Dim countryCode As String = ""
    Try

      Dim theUrl As String = "http://ip-api.com/json/" & ipaddress & "?fields=countryCode"
      Dim httpRequest As System.Net.WebRequest = System.Net.WebRequest.Create(theUrl)
      Dim httpResponse As System.Net.WebResponse = httpRequest.GetResponse()
      Dim stream As System.IO.Stream = httpResponse.GetResponseStream()
      Dim streamReader As System.IO.StreamReader = New System.IO.StreamReader(stream)
      Dim theData As String = streamReader.ReadToEnd()

      ' Reached only for responses that GetResponse did not reject; a non-OK status here is logged
      ' along with the body.
      If CType(httpResponse, System.Net.HttpWebResponse).StatusCode = System.Net.HttpStatusCode.OK Then
        Dim ipinfo As New _ipinfo
        ipinfo = Newtonsoft.Json.JsonConvert.DeserializeObject(Of _ipinfo)(theData)
        If ipinfo.countryCode <> "" Then
          countryCode = ipinfo.countryCode
        End If
      Else
        RATLog("Error in GetCountryCodeFromIP, response: " + theData, False, Nothing, False)
      End If

      streamReader.Close()
      httpResponse.Close()

    Catch
      countryCode = ""
    End Try

    Return countryCode

  End Function

  ''' <summary>
  ''' Upserts one player into players and its balance into players_rat, keyed by cross_id. It
  ''' returns False only when the cross id is Nothing, "" or "0". The body contains no Await, so all
  ''' of it, including the blocking HTTP lookups, runs before the task is returned.
  ''' </summary>
  Friend Async Function WritePlayerToDB(tp As _player) As Task(Of Boolean)
    'do not save the player to DB if they have not logon yet (data is 0's in db....)
    ' temporary fix for a 105 crash in alpha 19.1b2
    Dim vars As New Dictionary(Of String, Object)

    ' Nothing and "0" fail the first test and "" fails the second, so only a real cross id gets
    ' past this line.
    If (IsNothing(tp.Info.CrossID) = False AndAlso tp.Info.CrossID <> "0") = False OrElse tp.Info.CrossID = "" Then Return False

    ' Each SetVarOrDefault call also writes its default back into tp, so after this block tp holds
    ' "unknown", "0" and similar values in place of its empty fields.
    vars.Add("player_name", SetVarOrDefault(tp.Info.Name, "unknown"))
    vars.Add("steam_id", SetVarOrDefault(tp.Info.SteamID, ""))
    vars.Add("player_id", SetVarOrDefault(tp.Info.EntityID, "0"))
    vars.Add("cross_id", SetVarOrDefault(tp.Info.CrossID, "0"))
    vars.Add("xbl_id", SetVarOrDefault(tp.Info.XBLId, "0"))
    vars.Add("ip", SetVarOrDefault(tp.Info.IP, "0.0.0.0"))
    vars.Add("ping", SetVarOrDefault(tp.Info.Ping, "0"))
    vars.Add("total_play_time", SetVarOrDefault(tp.Stats.TotalPlayTime, "0"))
    vars.Add("pos", SetVarOrDefault(tp.Info.Position, "0"))
    vars.Add("rot", SetVarOrDefault(tp.Info.Rotation, "0"))
    vars.Add("group_name", SetVarOrDefault(tp.Info.GroupName, ""))
    vars.Add("last_teleport", SetVarOrDefault(tp.Info.LastTeleport, ""))
    vars.Add("health", SetVarOrDefault(tp.Stats.Health, "0"))
    vars.Add("stamina", SetVarOrDefault(tp.Stats.Stamina, "0"))
    vars.Add("level", SetVarOrDefault(tp.Stats.Level, "0"))
    vars.Add("admin_level", SetVarOrDefault(tp.Stats.AdminLevel, ""))
    vars.Add("score", SetVarOrDefault(tp.Stats.Score, "0"))
    vars.Add("player_kills", SetVarOrDefault(tp.Stats.KilledPlayers, "0"))
    vars.Add("zombie_kills", SetVarOrDefault(tp.Stats.KilledZombies, "0"))
    vars.Add("deaths", SetVarOrDefault(tp.Stats.Deaths, "0"))
    vars.Add("remote", SetVarOrDefault(tp.Stats.Remote, "0"))
    vars.Add("game_stage", SetVarOrDefault(tp.Stats.Gamestage, "0"))


    vars.Add("status", SetVarOrDefault(tp.Info.Status, "Offline"))

    vars.Add("last_seen", SetVarOrDefault(tp.Info.LastSeen, Now))

    If IsNothing(tp.Info.IP) Then tp.Info.IP = ""

    ' Strips the IPv4-mapped IPv6 prefix, leaving the plain IPv4 text. vars already holds the
    ' earlier ip value, so this step and the lookup below only affect the country code and the
    ' in-memory player.
    tp.Info.IP = tp.Info.IP.Replace("::ffff:", "")

    ' Loopback and 192.168 addresses have no public location, so the lookup uses this machine's
    ' public address, fetched through GetWebData from ipify, instead.
    If tp.Info.IP.StartsWith("127.") OrElse tp.Info.IP.StartsWith("192.168") Then
      tp.Info.IP = GetWebData("https://api.ipify.org")
    End If

    'grab new countrycode from ip if ip is not empty, retain country code if ip is empty
    Dim newCountryCode As String = GetCountryCodeFromIP(tp.Info.IP)
    ' Country is added to vars only when the lookup succeeds, so after a failed lookup an UPDATE
    ' leaves the stored country unchanged.
    If newCountryCode <> "" Then
      tp.Info.Country = newCountryCode
      vars.Add("Country", If(tp.Info.Country <> "", tp.Info.Country, ""))
      Utils.GetImageFromCountryCode(tp.Info.Country)
    End If

    vars.Add("discord_linked_account", SetVarOrDefault(tp.Info.DiscordLinkAccount, ""))


    'update players table
    Dim sqlCreator As String = ratDB.SqlCommandTextBuilder("UPDATE", "players", vars, "WHERE cross_id = @cross_id")

    ' The UPDATE's affected-row count decides the upsert: 0 means no row had this cross_id, so the
    ' same vars are then inserted. A count still at or below 0 after that is logged.
    Dim r As Integer = ratDB.SqlCommand(sqlCreator, vars)

    'IMPORTANT//CRITICAL FOR NEW PLAYERS/PLAYER LIST/ETC
    'If r = 0 then new player was inserted, r <> 0 then player was already in the db and was just updated.
    If r = 0 Then
      sqlCreator = ratDB.SqlCommandTextBuilder("INSERT", "players", vars, "")
      r = ratDB.SqlCommand(sqlCreator, vars)
    End If

    If r <= 0 Then RATLog("ERROR: WritePlayerToDB - Update of player data for " + tp.Info.Name + " failed.", False, Nothing, False)

    ' players_rat gets a second upsert that carries only cross_id and the bank balance.
    vars.Clear()
    vars.Add("cross_id", SetVarOrDefault(tp.Info.CrossID, ""))
    vars.Add("bank_balance", tp.Info.Currency)

    'update cash
    sqlCreator = ratDB.SqlCommandTextBuilder("UPDATE", "players_rat", vars, "WHERE cross_id = @cross_id")
    r = ratDB.SqlCommand(sqlCreator, vars)

    'IMPORTANT//CRITICAL FOR NEW PLAYERS/PLAYER LIST/ETC
    'If r = 0 then new player was inserted, r <> 0 then player was already in the db and was just updated.
    If r = 0 Then
      sqlCreator = ratDB.SqlCommandTextBuilder("INSERT", "players_rat", vars, "")
      r = ratDB.SqlCommand(sqlCreator, vars)
    End If
    If r <= 0 Then RATLog("ERROR: WritePlayerToDB - Update of player data for " + tp.Info.Name + " failed.", False, Nothing, False)

    ' True is returned even when the write failures above were logged.
    Return True

  End Function

  'get players data to populate the player list for the GUI
  Friend Async Function GetWDPlayers() As Task
    ' Players are refreshed first, so the position files and the RAT PLAYER LIST UPDATE event see
    ' the reloaded PlayerList.
    Await UpdatePlayerData("ONLINE")

    If GetGroupAttr("DEFAULT", "rat_player_positions_csv_enabled") Then
      WritePlayerPositionsFileCSV()
    End If
    If GetGroupAttr("DEFAULT", "rat_player_positions_json_enabled") Then
      WritePlayerPositionsFileJSON()
    End If

    Await cev.ProcessEvent("RAT PLAYER LIST UPDATE", "", Nothing, Nothing)

  End Function

  ''' <summary>
  ''' Fetches players from WD with the given filter and writes each one to the database. It then
  ''' reloads PlayerList, redraws the main form's list and checks pings. A Nothing result returns
  ''' early, before any status is reset.
  ''' </summary>
  Friend Async Function UpdatePlayerData(Optional ByVal Filter As String = "ONLINE") As Task
    Dim Players As List(Of WDStructs.Player) = Await WD.GetPlayers(Filter)

    If IsNothing(Players) Then
      Return
    End If

    ' Every row is set Offline first, so players missing from an ONLINE response end up Offline,
    ' while the returned players get their reported status written back.
    SetAllPlayersToOffline()

    For Each Player In Players
      Dim p As New _player

      ' Returns the existing PlayerList instance when the cross id is known, so fields not set
      ' below, such as currency and group, keep their loaded values; an unknown id gives a fresh
      ' empty player.
      p = GetPlayer(Player.crossplatformId.combinedString)

      p.Info.Name = Player.name
      p.Info.EntityID = Player.entityId
      p.Info.CrossID = Player.crossplatformId.combinedString

      ' Only Steam and XBL platform ids are stored; for any other platform both fields keep their
      ' previous values.
      If Player.platformId.platformId.ToUpper = "STEAM" Then
        p.Info.SteamID = Player.platformId.combinedString
      ElseIf Player.platformId.platformId.ToUpper = "XBL" Then
        p.Info.XBLId = Player.platformId.combinedString
      End If

      p.Info.IP = Player.ip
      p.Info.Ping = If(Not IsNumeric(Player.ping), -1, CInt(Player.ping))
      Try
        ' Coordinates are rounded to whole numbers with banker's rounding, so 12.5 becomes 12 and
        ' 13.5 becomes 14, giving text such as "12 64 -300". On an exception the previous Position
        ' is kept.
        p.Info.Position = String.Format("{0} {1} {2}", Math.Round(Player.position.x, 0, MidpointRounding.ToEven), Math.Round(Player.position.y, 0, MidpointRounding.ToEven), Math.Round(Player.position.z, 0, MidpointRounding.ToEven))
      Catch ex As Exception
        LogException(ex)
      End Try

      p.Stats.TotalPlayTime = Player.totalPlayTimeSeconds
      p.Stats.Health = Player.health
      p.Stats.Stamina = Player.stamina
      p.Stats.Level = Player.level
      p.Stats.Score = Player.score
      p.Stats.Deaths = Player.deaths
      p.Stats.KilledPlayers = Player.kills.players
      p.Stats.KilledZombies = Player.kills.zombies
      p.Info.Status = If(Player.online, "Online", "Offline")
      p.Info.LastSeen = Player.lastOnline
      ' The ban fields are not among the columns WritePlayerToDB writes, and GetPlayers builds new
      ' players, so these values do not survive the reload below.
      p.Banned.IsBanned = Player.banned.banActive
      p.Banned.Reason = Player.banned.reason
      p.Banned.Until = Player.banned.until

      Await WritePlayerToDB(p)
    Next

    ' Reloads from the database, replacing the instances updated above.
    GetPlayers()

    frmMain.DisplayPlayersList()

    Await CheckOnlinePlayerPings()

  End Function

  ''' <summary>
  ''' Variant that takes raw JSON objects. It only updates players already in PlayerList, and it
  ''' marks each of them Online with LastSeen set to Now.
  ''' </summary>
  Friend Async Function UpdatePlayerData_Old(playerData As Newtonsoft.Json.Linq.JArray) As Task
    Dim j As Newtonsoft.Json.Linq.JObject
    Dim p As _player
    Dim SteamId As String

    'Make all players offline, as WD seems to not properly report offline players anymore.
    SetAllPlayersToOffline()

    For Each j In playerData
      p = New _player

      p = GetPlayer(j.SelectToken("crossplatformid").ToString)

      ' The lookup falls back to entity id and then name; an entry that matches none of them is
      ' skipped, so this path never adds new players.
      If p.Info.CrossID = "" Then
        p = GetPlayer(j.SelectToken("entityid").ToString)
        If p.Info.EntityID = "" Then
          p = GetPlayer(j.SelectToken("name").ToString)
          If p.Info.CrossID = "" Then
            'unknown player, skip.
            Continue For
          End If
        End If
      End If

      SteamId = j.SelectToken("steamid").ToString

      If Not IsNothing(j.SelectToken("name")) Then
        p.Info.Name = j.SelectToken("name").ToString
      End If

      If Not IsNothing(SteamId) Then
        p.Info.SteamID = SteamId
      End If

      If Not IsNothing(j.SelectToken("entityid")) Then
        p.Info.EntityID = j.SelectToken("entityid").ToString
      End If

      If Not IsNothing(j.SelectToken("crossplatformid")) Then
        p.Info.CrossID = j.SelectToken("crossplatformid").ToString
      End If

      If Not IsNothing(j.SelectToken("ip")) Then
        p.Info.IP = j.SelectToken("ip").ToString
      End If

      If IsNothing(j.SelectToken("ping")) = False Then
        If Not IsNumeric(j.SelectToken("ping").ToString) Then
          p.Info.Ping = -1
        Else
          p.Info.Ping = j.SelectToken("ping").ToString
        End If
      End If

      If Not IsNothing(j.SelectToken("position")) Then
        p.Info.Position = j.SelectToken("position").SelectToken("x").ToString & " " &
                          j.SelectToken("position").SelectToken("y").ToString & " " &
                          j.SelectToken("position").SelectToken("z").ToString
      End If

      If IsNothing(j.SelectToken("group_name")) = False Then
        p.Info.GroupName = j.SelectToken("group_name").ToString
      End If

      If Not IsNothing(j.SelectToken("totalplaytime")) Then
        p.Stats.TotalPlayTime = j.SelectToken("totalplaytime").ToString
      End If

      If Not IsNothing(j.SelectToken("health")) Then
        ' Health and stamina are converted to Integer first, so the stored text has no decimal
        ' part.
        p.Stats.Health = CType(j.SelectToken("health"), Integer).ToString
      End If

      If Not IsNothing(j.SelectToken("stamina")) Then
        p.Stats.Stamina = CType(j.SelectToken("stamina"), Integer).ToString
      End If

      If Not IsNothing(j.SelectToken("level")) Then
        p.Stats.Level = CType(j.SelectToken("level"), Integer)
      End If

      If Not IsNothing(j.SelectToken("score")) Then
        p.Stats.Score = j.SelectToken("score").ToString
      End If

      If Not IsNothing(j.SelectToken("playerkills")) Then
        p.Stats.KilledPlayers = j.SelectToken("playerkills").ToString
      End If

      If Not IsNothing(j.SelectToken("zombiekills")) Then
        p.Stats.KilledZombies = j.SelectToken("zombiekills").ToString
      End If

      If Not IsNothing(j.SelectToken("playerdeaths")) Then
        p.Stats.Deaths = j.SelectToken("playerdeaths").ToString
      End If

      ' The indexer returns Nothing for a missing key, so Gamestage is read only when it is
      ' present.
      If Not IsNothing(j("Gamestage")) Then
        p.Stats.Gamestage = j.SelectToken("Gamestage").ToString
      End If

      p.Info.Status = "Online"
      p.Info.LastSeen = Now
      Await WritePlayerToDB(p)

    Next

    GetPlayers()

    frmMain.DisplayPlayersList()

    Await CheckOnlinePlayerPings()

  End Function

  ''' <summary>
  ''' Handles a .SETGROUP script command: parameter 1 names the player by any id that GetPlayer
  ''' accepts, and parameter 2 names the group. Too few parameters throw inside the Try, which logs
  ''' the error and returns False.
  ''' </summary>
  Friend Async Function SetGroup(ev As cev._event) As Task(Of Boolean)
    Dim p As New _player

    Dim group As String = ""

    Try
      Dim splits() As String = commands.GetCommandParameters(".SETGROUP", ev.Script)
      Dim plrId As String = splits(1)
      group = splits(2)

      ' An unknown id gives an empty player that WritePlayerToDB declines to save; that False
      ' result is not checked, so the method still returns True.
      p = GetPlayer(plrId)

      p.Info.GroupName = group

      Await WritePlayerToDB(p)
      GetPlayers()
      frmMain.DisplayPlayersList()

    Catch ex As Exception
      RATLog("Error changing players group.  Player: " + p.Info.Name + ", Group Name: " + group, False, Nothing, False)
      Return False
    End Try

    Return True
  End Function
End Module
End Namespace
