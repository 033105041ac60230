Imports System.CodeDom
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports SharpCompress.Compressors
Imports Telerik.WinControls.Data

Namespace RAT4
Module Server
    ''' <summary>
    ''' Captured once when the module initializes. Save uses this copy, while GetServerInfo reads
    ''' frmMain.ratDB again on every call.
    ''' </summary>
    Dim ratDB As DBSQLite._dbSQLite = frmMain.ratDB


    Friend Config As _config = GetServerInfo()
    Friend ServerGlobals As _serverGlobals = New _serverGlobals
    Friend ServerManuallyStopped As Boolean = False
    Friend ManualDisconnect As Boolean = False

    Friend ServerStartup As Boolean = False
    Friend ServerCountDownMinutes As Integer
    Friend ServerCountDownSeconds As Integer
    Friend ServerCountDownSecondsStartAt As Integer
    Friend ServerForceStopTime As DateTime
    Friend ServerCountDownInProgress = False
    Friend ServerShutdownRestart As Boolean = True
    ''' <summary>
    ''' The custom start file in the current server path.
    ''' </summary>
    Friend ReadOnly Property CustomStartFile As String
        Get
            Return Config.ServerPath & "\rat_server_start.bat"
        End Get
    End Property

    ''' <summary>
    ''' Runtime state of the running server. ProcessId is kept as text and compared with numbers
    ''' through implicit conversion.
    ''' </summary>
    Friend Class _CurrentServerInformation
        Public ProcessId As String
        Public Ip As String
        Public Status As String
        Public CurrentPlayers As String
    End Class

    ''' <summary>
    ''' One server's settings as stored in the database, with the Discord, backup, archive and
    ''' voting settings nested. Current holds runtime state only and is never saved.
    ''' </summary>
    Friend Class _config
        Public Current As _CurrentServerInformation = New _CurrentServerInformation
        Public Id As Integer
        Public ProcessId As String
        Public DisplayName As String
        Public RemoteHost As String
        Public RemotePort As String
        Public RemotePassword As String
        Public RemoteConnectionCommands As String
        Public RemoteSettingsOverride As Boolean
        Public RemoteAutoConnect As String
        Public RemoteConnectTimeout As String
        Public ResetWebtokenOnConnect As Boolean
        Public EnableLocalServer As Boolean
        Public KeepAlive As Boolean
        Public ServerPingCheckEnabled As Boolean
        Public RestartType As String
        Public RestartRam As String
        Public ServerPath As String
        Public UserDataFolder As String
        Public ServerParams As String
        Public ServerExecutableName As String
        Public ServerConfigFilename As String
        Public PlayerListRefresh As String
        Public SteamCmdPath As String
        Public SteamCmdGameVersion As String
        Public SteamCmdCustomGameVersion As String
        Public CurrentGameVersion As String
        Public StartupTelnetConnectionDelay As String
        Public ServerVisibility As Integer
        Public ServerPort As String
        Public ServerName As String
        Public ServerPassword As String
        Public WebsiteUrl As String
        Public Description As String
        Public TelnetEnabled As Boolean
        Public TelnetPort As String
        Public TelnetPassword As String
        Public TelnetMaxFailedConnectionAttempts As Integer
        Public TelnetFailedConnectionsBlockTime As Integer
        Public ShowTerminalWindow As Boolean
        Public WDEnabled As Boolean
        Public WDPort As String
        Public WDUrl As String
        Public Region As String
        Public GameWorld As String
        Public WorldGenSeed As String
        Public WorldGenSize As Integer
        Public GameName As String
        Public GameMode As String
        Public GameDifficulty As Integer
        Public BuildCreateMode As Boolean
        Public MaxPlayers As String
        Public PersistentPlayerProfiles As Boolean
        Public PlayerSafeZoneLevel As String
        Public PlayerSafeZoneHours As String
        Public DayNightLength As Integer
        Public DaylightLength As Integer
        Public PkMode As String
        Public AdminFilename As String
        Public EacEnabled As Boolean
        Public AirDropHours As Integer
        Public AirDropMarker As Boolean
        Public ServerLoginConfirmationText As String
        Public ServerDisabledProtocols As String
        Public MaxAllowedViewDistance As Integer
        Public MaxWorldTransferSpeed As Integer
        Public DynamicMeshEnabled As Boolean
        Public DynamicMeshLandClaimOnly As Boolean
        Public DynamicMeshLandClaimBuffer As Integer
        Public DynamicMeshMaxItemCache As Integer
        Public TwitchServerPermission As Integer
        Public TwitchBloodMoonAllowed As Boolean
        Public EnableMapRendering As Boolean
        Public MaxQueuedMeshLayers As Integer
        Public MaxChunkAge As Integer
        Public SaveDataLimit As Integer
        Public IgnoreEOSSanctions As Boolean
        Public EnemySpawnMode As Boolean
        Public EnemyDifficulty As Integer
        Public DropOnDeath As Integer
        Public DropOnQuit As Integer
        Public LootAbundance As Integer
        Public LootRespawnDays As Integer
        Public MaxZombies As Integer
        Public MaxAnimals As Integer
        Public LandClaimSize As Integer
        Public LandClaimDeadZone As Integer
        Public LandClaimExpiryTime As Integer
        Public LandClaimDecayMode As Integer
        Public LandClaimOnlineDurability As Integer
        Public LandClaimOfflineDurability As Integer
        Public BloodmoonEnemyCount As Integer
        Public BedrollDeadZoneSize As Integer
        Public BedrollExpiryTime As Integer
        Public HideCommandExecutionLog As Integer
        Public MaxUncoveredPlayerMapChunks As Integer
        Public PartySharedXPRange As Integer
        Public ZombieSpeedNormal As Integer
        Public ZombieSpeedNight As Integer
        Public ZombieSpeedFeral As Integer
        Public ZombieSpeedBloodmoon As Integer
        Public FeralSense As Integer
        Public ClaimMaxPerPlayer As Integer
        Public PlayerXPMultiplier As Integer
        Public BloodmoonFrequency As Integer
        Public BloodmoonDeviation As Integer
        Public BloodmoonWarning As Integer
        Public BlockDamagePlayer As Integer
        Public BlockDamageAI As Integer
        Public BlockDamageAIBloodmoon As Integer
        Public QuestProgressionDailyLimit As Integer

        Public SaveworldEnabled As Boolean
        Public SaveworldMinutes As String

        Public ServerMessageDisplayType As String
        Public ServerMessageInterval As String

        Public ServerShutdownWaitTime As Integer

        Public WriteServerConfigOnStart As Boolean

        Public Discord As New _discord
        Public Backup As New _backup
        Public ArchivePlayers As New _archive_players
        Public ServerVoting As New _server_voting
    End Class

    Friend Class _server_voting
        Public APIKey As String
    End Class

    Friend Class _discord
        Public Enabled As Boolean
        Public AutoConnect As Boolean
        Public BotName As String
        Public BotToken As String
    End Class

    Friend Class _archive_players
        Public Enabled As Boolean
        Public Days As Integer
    End Class

    Friend Class _backup
        Public Enabled As Boolean
        Public CompressionEnabled As Boolean
        Public CompressionType As Integer
        Public OutputLocation As String
        Public Interval As Integer
        Public DeleteOldEnabled As Boolean
        Public KeepLastBackups As Integer
    End Class

    Friend Class _serverGlobals
        Public CurrentGameTime As String
        Public LastAirdropCoords As String
    End Class

    ''' <summary>
    ''' Loads the first row of the servers, discord_settings and server_voting tables into a new
    ''' _config, filling NULL columns with the defaults shown, and also assigns it to Config. Under
    ''' On Error Resume Next, a failing read leaves that field at its type default and reading
    ''' continues. A missing reader skips that whole table.
    ''' </summary>
    Public Function GetServerInfo() As _config

        On Error Resume Next
        Dim ratDB As DBSQLite._dbSQLite = frmMain.ratDB

        Dim TempConfig As _config = New _config

        Dim sql As String
        Dim dtrTmp As DataTableReader

        sql = "SELECT * from servers"

        dtrTmp = ratDB.QueryResultsNew(sql)

        If Not dtrTmp Is Nothing Then
            If dtrTmp.HasRows Then
                dtrTmp.Read()
                With TempConfig
                    .DisplayName = NULLCheck(dtrTmp("display_name"), "")
                    .RemoteHost = NULLCheck(dtrTmp("remote_host"), "")
                    .RemotePort = NULLCheck(dtrTmp("remote_port"), "")
                    .RemotePassword = NULLCheck(dtrTmp("remote_password"), "")
                    .RemoteConnectionCommands = NULLCheck(dtrTmp("remote_on_connection_commands"), "")
                    .RemoteSettingsOverride = NULLCheck(dtrTmp("remote_settings_override"), False)
                    .RemoteAutoConnect = NULLCheck(dtrTmp("remote_auto_connect"), False)
                    .RemoteConnectTimeout = NULLCheck(dtrTmp("remote_connect_timeout"), "")
                    ' Comes from application settings rather than the database; Save does not
                    ' write it.
                    .ResetWebtokenOnConnect = NULLCheck(My.Settings.ResetWebTokenOnConnect, True)

                    .EnableLocalServer = NULLCheck(dtrTmp("enable_local_server"), False)
                    .KeepAlive = NULLCheck(dtrTmp("keep_alive"), False)
                    .ServerPingCheckEnabled = NULLCheck(dtrTmp("server_ping_check_enabled"), False)
                    .RestartType = NULLCheck(dtrTmp("health_check_restart_type"), "Never")
                    .RestartRam = NULLCheck(dtrTmp("health_check_max_ram"), 2500)
                    .UserDataFolder = NULLCheck(dtrTmp("user_data_folder"), "")
                    .ServerPath = NULLCheck(dtrTmp("server_path"), "")
                    .ServerParams = NULLCheck(dtrTmp("server_params"), "")
                    .ServerExecutableName = NULLCheck(dtrTmp("server_executable_name"), "7DaysToDieServer.exe")
                    .ServerConfigFilename = NULLCheck(dtrTmp("server_config_filename"), "serverconfig.xml")
                    .PlayerListRefresh = NULLCheck(dtrTmp("player_list_refresh"), 1)
                    .SteamCmdPath = NULLCheck(dtrTmp("steam_cmd_path"), "")
                    .SteamCmdGameVersion = NULLCheck(dtrTmp("steam_cmd_game_version"), "Release")
                    .SteamCmdCustomGameVersion = NULLCheck(dtrTmp("steam_cmd_custom_game_version"), "")
                    .CurrentGameVersion = NULLCheck(dtrTmp("current_game_version"), "")
                    .StartupTelnetConnectionDelay = NULLCheck(dtrTmp("startup_telnet_connection_delay"), "0")


                    .ServerVisibility = NULLCheck(dtrTmp("server_visibility"), 2)

                    .ServerPort = NULLCheck(dtrTmp("server_port"), "26900")
                    .ServerName = NULLCheck(dtrTmp("server_name"), "A New RAT Server!")
                    .ServerPassword = NULLCheck(dtrTmp("server_password"), "")
                    .WebsiteUrl = NULLCheck(dtrTmp("website_url"), "")
                    .Description = NULLCheck(dtrTmp("description"), "")
                    .TelnetEnabled = NULLCheck(dtrTmp("telnet_enabled"), False)
                    .TelnetPort = NULLCheck(dtrTmp("telnet_port"), "8081")
                    .TelnetPassword = NULLCheck(dtrTmp("telnet_password"), "CHANGEME!")
                    .TelnetMaxFailedConnectionAttempts = NULLCheck(dtrTmp("telnet_max_failed_connection_attempts"), "10")
                    .TelnetFailedConnectionsBlockTime = NULLCheck(dtrTmp("telnet_failed_connections_block_time"), "10")
                    .ShowTerminalWindow = NULLCheck(dtrTmp("show_terminal_window"), False)
                    .WDEnabled = NULLCheck(dtrTmp("wd_enabled"), False)
                    .WDPort = NULLCheck(dtrTmp("wd_port"), "8080")
                    .WDUrl = NULLCheck(dtrTmp("wd_url"), "")

                    .Region = NULLCheck(dtrTmp("region"), "NorthAmericaWest")
                    .GameName = NULLCheck(dtrTmp("game_name"), "")
                    .GameWorld = NULLCheck(dtrTmp("game_world"), "Navezgane")
                    .WorldGenSeed = NULLCheck(dtrTmp("world_gen_seed"), "RWG")
                    .WorldGenSize = NULLCheck(dtrTmp("world_gen_size"), "4096")
                    .GameMode = NULLCheck(dtrTmp("game_mode"), "GameModeSurvivalMP")
                    .GameDifficulty = NULLCheck(dtrTmp("game_difficulty"), 2)
                    .ZombieSpeedNormal = NULLCheck(dtrTmp("zombie_speed_normal"), 0)
                    .ZombieSpeedNight = NULLCheck(dtrTmp("zombie_speed_night"), 3)
                    .ZombieSpeedFeral = NULLCheck(dtrTmp("zombie_speed_feral"), 3)
                    .ZombieSpeedBloodmoon = NULLCheck(dtrTmp("zombie_speed_bloodmoon"), 3)
                    .FeralSense = NULLCheck(dtrTmp("feral_sense"), 0)
                    .BuildCreateMode = NULLCheck(dtrTmp("build_create_mode"), False)
                    .MaxPlayers = NULLCheck(dtrTmp("max_players"), "8")
                    .PersistentPlayerProfiles = NULLCheck(dtrTmp("persistent_player_profiles"), False)
                    .PlayerSafeZoneLevel = NULLCheck(dtrTmp("player_safe_zone_level"), 5)
                    .PlayerSafeZoneHours = NULLCheck(dtrTmp("player_safe_zone_hours"), 5)
                    .DayNightLength = NULLCheck(dtrTmp("day_night_length"), 50)
                    .DaylightLength = NULLCheck(dtrTmp("day_light_length"), 18)
                    .PkMode = NULLCheck(dtrTmp("pk_mode"), 0)
                    .AdminFilename = NULLCheck(dtrTmp("admin_filename"), "")
                    .EacEnabled = NULLCheck(dtrTmp("eac_enabled"), True)
                    .AirDropHours = NULLCheck(dtrTmp("air_drop_hours"), 72)
                    .AirDropMarker = NULLCheck(dtrTmp("air_drop_marker"), True)
                    .ServerLoginConfirmationText = NULLCheck(dtrTmp("login_confirmation_text"), "")
                    .ServerDisabledProtocols = NULLCheck(dtrTmp("disabled_protocols"), "")
                    .MaxAllowedViewDistance = NULLCheck(dtrTmp("server_max_allowed_view_distance"), "12")

                    .MaxWorldTransferSpeed = NULLCheck(dtrTmp("server_max_world_transfer_speed"), "512")
                    .DynamicMeshEnabled = NULLCheck(dtrTmp("dynamic_mesh_enabled"), True)
                    .DynamicMeshLandClaimOnly = NULLCheck(dtrTmp("dynamic_mesh_landclaim_only"), True)

                    .DynamicMeshLandClaimBuffer = NULLCheck(dtrTmp("dynamic_mesh_landclaim_buffer"), 3)
                    .DynamicMeshMaxItemCache = NULLCheck(dtrTmp("dynamic_mesh_max_item_cache"), 3)
                    .TwitchServerPermission = NULLCheck(dtrTmp("twitch_server_permission"), 90)
                    .TwitchBloodMoonAllowed = NULLCheck(dtrTmp("twitch_bloodmoon_allowed"), False)

                    .IgnoreEOSSanctions = NULLCheck(dtrTmp("ignore_eos_sanctions"), False)
                    .EnableMapRendering = NULLCheck(dtrTmp("enable_map_rendering"), False)
                    .MaxQueuedMeshLayers = NULLCheck(dtrTmp("max_queued_mesh_layers"), "1000")
                    .MaxChunkAge = NULLCheck(dtrTmp("max_chunk_age"), "-1")
                    .SaveDataLimit = NULLCheck(dtrTmp("save_data_limit"), "-1")

                    .EnemySpawnMode = NULLCheck(dtrTmp("enemy_spawn_mode"), 1)
                    .EnemyDifficulty = NULLCheck(dtrTmp("enemy_difficulty"), 2)
                    .DropOnDeath = NULLCheck(dtrTmp("drop_on_death"), 0)
                    .DropOnQuit = NULLCheck(dtrTmp("drop_on_quit"), 0)

                    .LootAbundance = NULLCheck(dtrTmp("loot_abundance"), 100)
                    .LootRespawnDays = NULLCheck(dtrTmp("loot_respawn_days"), 30)
                    .MaxZombies = NULLCheck(dtrTmp("max_zombies"), 60)
                    .MaxAnimals = NULLCheck(dtrTmp("max_animals"), 50)
                    .LandClaimSize = NULLCheck(dtrTmp("land_claim_size"), 7)
                    .LandClaimDeadZone = NULLCheck(dtrTmp("land_claim_dead_zone"), 30)
                    .LandClaimExpiryTime = NULLCheck(dtrTmp("land_claim_expiry_time"), 3)
                    .LandClaimDecayMode = NULLCheck(dtrTmp("land_claim_decay_mode"), 0)
                    .LandClaimOnlineDurability = NULLCheck(dtrTmp("land_claim_online_durability"), 4)
                    .LandClaimOfflineDurability = NULLCheck(dtrTmp("land_claim_offline_durability"), 4)

                    .BloodmoonEnemyCount = NULLCheck(dtrTmp("blood_moon_enemy_count"), "8")
                    .BedrollDeadZoneSize = NULLCheck(dtrTmp("bedroll_dead_zone_size"), "15")
                    .BedrollExpiryTime = NULLCheck(dtrTmp("bedroll_expiry_time"), "45")
                    .HideCommandExecutionLog = NULLCheck(dtrTmp("hide_command_execution_log"), "0")

                    .MaxUncoveredPlayerMapChunks = NULLCheck(dtrTmp("max_uncovered_map_chunks_per_player"), "132072")
                    .PartySharedXPRange = NULLCheck(dtrTmp("party_shared_xp_range"), 100)
                    .ClaimMaxPerPlayer = NULLCheck(dtrTmp("landclaim_max_per_player"), 1)
                    .PlayerXPMultiplier = NULLCheck(dtrTmp("player_xp_multiplier"), 100)

                    .BloodmoonFrequency = NULLCheck(dtrTmp("bloodmoon_frequency"), 7)
                    .BloodmoonDeviation = NULLCheck(dtrTmp("bloodmoon_deviation"), 0)
                    .BloodmoonWarning = NULLCheck(dtrTmp("bloodmoon_warning"), 8)

                    .BlockDamagePlayer = NULLCheck(dtrTmp("block_damage_player"), 25)
                    .BlockDamageAI = NULLCheck(dtrTmp("block_damage_ai"), 100)
                    .BlockDamageAIBloodmoon = NULLCheck(dtrTmp("block_damage_ai_bloodmoon"), 100)
                    .QuestProgressionDailyLimit = NULLCheck(dtrTmp("quest_progression_daily_limit"), 3)

                    .Backup.Enabled = NULLCheck(dtrTmp("backup_enabled"), False)
                    .Backup.CompressionEnabled = NULLCheck(dtrTmp("backup_compression_enabled"), True)
                    .Backup.CompressionType = NULLCheck(dtrTmp("backup_compression_type"), 1)
                    .Backup.OutputLocation = NULLCheck(dtrTmp("backup_output_location"), "")
                    .Backup.Interval = NULLCheck(dtrTmp("backup_interval"), 360)
                    .Backup.DeleteOldEnabled = NULLCheck(dtrTmp("backup_delete_old_enabled"), True)
                    .Backup.KeepLastBackups = NULLCheck(dtrTmp("backup_keep_last_backups"), 12)

                    .ArchivePlayers.Enabled = NULLCheck(dtrTmp("archive_inactive_players"), False)
                    .ArchivePlayers.Days = NULLCheck(dtrTmp("archive_inactive_players_days"), 15)

                    .SaveworldEnabled = NULLCheck(dtrTmp("saveworld_enabled"), True)
                    .SaveworldMinutes = NULLCheck(dtrTmp("saveworld_minutes"), 15)

                    .ServerMessageDisplayType = NULLCheck(dtrTmp("server_message_display_type"), "Randomly")
                    .ServerMessageInterval = NULLCheck(dtrTmp("server_message_display_interval"), 15)

                    .ServerShutdownWaitTime = NULLCheck(dtrTmp("server_shutdown_wait_time"), 180000)
                    .WriteServerConfigOnStart = NULLCheck(dtrTmp("write_server_config_on_start"), True)
                End With
            End If
            dtrTmp.Close()
            dtrTmp.Dispose()
        End If

        sql = "SELECT * from discord_settings"
        dtrTmp = ratDB.QueryResultsNew(sql)

        If Not dtrTmp Is Nothing Then
            If dtrTmp.HasRows Then
                dtrTmp.Read()
                With TempConfig.Discord
                    .Enabled = NULLCheck(dtrTmp("enabled"), False)
                    .AutoConnect = NULLCheck(dtrTmp("autoconnect"), False)
                    .BotName = NULLCheck(dtrTmp("bot_name"), "7D2D_RAT_Bot")
                    .BotToken = NULLCheck(dtrTmp("bot_token"), "")
                End With
            End If
            dtrTmp.Close()
            dtrTmp.Dispose()
        End If


        sql = "SELECT * from server_voting"
        dtrTmp = ratDB.QueryResultsNew(sql)
        If Not dtrTmp Is Nothing Then
            If dtrTmp.HasRows Then
                dtrTmp.Read()
                With TempConfig.ServerVoting
                    .APIKey = NULLCheck(dtrTmp("api_key"), "")
                End With
            End If
            dtrTmp.Close()
            dtrTmp.Dispose()
        End If


        ' Code holding the previous Config object keeps the old values.
        Config = TempConfig

        On Error GoTo 0

        Return TempConfig
    End Function

    ''' <summary>
    ''' Host, port and auto-reconnect are copied from Config on every call, so settings saved since
    ''' the last connect take effect.
    ''' </summary>
    Friend Async Function Connect(telCon As telnet) As Task(Of Boolean)
        telCon.Host = Config.RemoteHost
        telCon.Port = Config.RemotePort
        telCon.AutoReconnect = Config.RemoteAutoConnect

        Return Await telCon.connect()
    End Function

    Friend Function Disconnect(telCon As telnet) As Task
        ' Disconnected only runs when a link was actually up, so the server timers are left alone
        ' otherwise.
        If telCon.IsConnected Then
            telCon.disconnect()
            Disconnected()
        End If
    End Function

    Friend Sub Send(textCommand As String, Optional showLocal As Boolean = False, Optional telCon As telnet = Nothing)

        ' Falls back to the main form's connection. With no connection at all, the command is
        ' dropped without notice. The open main form is used, because on a worker thread (the
        ' inventory check) the default instance would be a new, unconnected form.
        If IsNothing(telCon) Then telCon = Application.OpenForms.OfType(Of frmMain).FirstOrDefault()?.telCon

        If Not IsNothing(telCon) Then
            ' Every command is sent with CRLF appended.
            telCon.SendMessage(textCommand & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Starts the local game server when local hosting is enabled. It returns True without starting
    ''' anything when local hosting is off or a server is already running or starting. Otherwise it
    ''' returns whether the process is found after the start.
    ''' </summary>
    Friend Function StartServer() As Boolean

        ' Both timers are switched off before the early returns below, so even a call that starts
        ' nothing cancels a pending FORCESTOPSERVER and RESTARTSERVER.
        timers.RATInternalTimers.Item("FORCESTOPSERVER").Enabled = False
        timers.RATInternalTimers.Item("RESTARTSERVER").Enabled = False

        If Not Config.EnableLocalServer Then Return True
        Dim result As Boolean = False

        ' ServerStartup blocks a second start while this one is still in progress.
        If IsRunning(Config.ServerExecutableName) = True Or ServerStartup = True Then
            Return True
        Else
            ServerStartup = True
        End If


        Dim psInfo As ProcessStartInfo = New ProcessStartInfo
        With psInfo
            .WindowStyle = ProcessWindowStyle.Minimized
            .WorkingDirectory = Config.ServerPath
            .RedirectStandardOutput = False
            .UseShellExecute = False
            .CreateNoWindow = True
        End With


        If My.Settings.UseCustomServerStartup = True Then
            ' The custom batch file gets no log file or config file arguments, and the server
            ' config is not written for it.
            psInfo.FileName = CustomStartFile.Replace("\"c, Path.DirectorySeparatorChar)
        Else
            ' check that logs folder exists before starts
            If Not Directory.Exists(Config.ServerPath & "\logs") Then
                Try
                    Directory.CreateDirectory(Config.ServerPath & "\logs")
                Catch ex As Exception
                    RATLog("ERROR: Unable to create logs folder!", False, Nothing, False)
                    LogException(ex)
                End Try
            End If

            ' The format contains no colons, so the name is valid as a file name; each start
            ' within a new second gets its own log file.
            Dim file_date_format = "yyyy-MM-dd_HHmmss"

            Dim logfile As String = "-logfile """ & Config.ServerPath & "\logs\output_log_" & Now.ToString(file_date_format) & ".txt"""
            Dim configfile As String = "-configfile=" & Config.ServerConfigFilename


            psInfo.FileName = Path.Combine(Config.ServerPath, Config.ServerExecutableName)
            ' The config file is written before the process starts, so the server reads the
            ' freshly written file.
            If Config.WriteServerConfigOnStart = True Then serverConfigFile.WriteServerConfigFile(Nothing, Nothing, Nothing)
            ' Argument order is log file, the user's extra parameters, then the config file.
            psInfo.Arguments = logfile & " " & Config.ServerParams & " " & configfile

        End If

        Dim aProcess As Process = Process.Start(psInfo)
        Try
            ' The id is recorded so IsRunning can look the process up directly. Close only
            ' releases this handle; the server keeps running.
            Config.Current.ProcessId = aProcess.Id
            aProcess.Close()

            ' Gives the new process time to appear before the running check in Finally.
            Thread.Sleep(3000)
        Catch ex As Exception
            MsgBox("Error starting server: " & ex.Message)
            LogException(ex)
        Finally
            ' Runs even after an error, so SERVER UP or SERVER DOWN always reflects whether the
            ' process is actually found.
            If IsRunning(Config.ServerExecutableName) = True Then
                result = True
                ProcessEvent("SERVER UP", "", Nothing, Nothing)
            Else
                ProcessEvent("SERVER DOWN", "", Nothing, Nothing)
            End If
        End Try

        ServerStartup = False

        Return result

    End Function

    ''' <summary>
    ''' Kills the recorded server process. With no recorded id, or an id of 0, nothing is killed,
    ''' but the force stop is still logged and True is returned.
    ''' </summary>
    Friend Function ForceStopServer() As Boolean
        timers.RATInternalTimers.Item("FORCESTOPSERVER").Enabled = False

        If Not IsNothing(Config.Current.ProcessId) AndAlso Config.Current.ProcessId <> 0 And Not KillProcess(Config.Current.ProcessId) Then
            RATLog("ERROR: Unable to stop server process!", False, Nothing, False)
            Return False
        End If

        RATLog("The game server process was force stopped.", False, Nothing, False)

        Return True
    End Function

    ''' <summary>
    ''' Asks the server to stop through telnet when connected. Locally without telnet, it optionally
    ''' kills the process now, then sets a deadline and arms FORCESTOPSERVER. The return value is
    ''' True on every path.
    ''' </summary>
    Friend Function StopServer(telCon As telnet, Optional forceShutdown As Boolean = False) As Boolean

        If Config.EnableLocalServer = True Then ' If the game server is running locally

            If Not IsRunning(Config.ServerExecutableName) Then Return True

            If telCon.IsConnected = True Then ' If telnet is running, begin the shutdown process

                ' The shutdown command itself is issued by whatever handles this event; this
                ' method returns without waiting.
                ProcessEvent("SERVER SHUTDOWN NOW", "", Nothing, Nothing)

                Return True

            Else ' Telnet isn't running, force close the process

                If forceShutdown = True Then
                    RATLog("Force shutting down the game server process...", False, Nothing, False)
                    ForceStopServer() ' Kill the process

                End If

                ' ServerShutdownWaitTime is treated as seconds here. The deadline is armed even
                ' after an immediate kill.
                ServerForceStopTime = Now.AddSeconds(Config.ServerShutdownWaitTime)
                RATLog($"Waiting for the game server process to close cleanly, forcing the game server process to close at {ServerForceStopTime.ToLocalTime}", False, Nothing, False)

                timers.RATInternalTimers.Item("FORCESTOPSERVER").Enabled = True

            End If

        Else ' Game server is running either remotely or on a different server

            If telCon.IsConnected = True Then

                ProcessEvent("SERVER SHUTDOWN NOW", "", Nothing, Nothing)

            Else
                RATLog("Stop server attempted, however it is not running locally and there is no telnet connection to issue a shutdown.  Failed to stop server.", False, Nothing, False)
            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Scans all processes for the one whose id matches the string argument. It returns False when
    ''' no process has that id or when Kill throws.
    ''' </summary>
    Private Function KillProcess(processId As String) As Boolean


        Dim processes = Process.GetProcesses
        Dim result As Boolean = False

        For Each testProcess In processes

            If testProcess.Id = processId Then

                Try
                    testProcess.Kill()
                    testProcess.Close()
                    result = True
                    RATLog("Process id: " & processId & ", killed.", False, Nothing, False)

                Catch ex As Exception
                    LogException(ex)

                End Try

                Exit For
            End If
        Next

        Return result

    End Function

    Private Function GetProcessID(processName As String) As String

        Dim processes = Process.GetProcesses
        ' ProcessName never includes the extension, so ".exe" is stripped before comparing.
        processName = processName.Replace(".exe", "")

        For Each testProcess In processes

            If testProcess.ProcessName = processName Then
                Return testProcess.Id
            End If
        Next

        Return 0

    End Function

    Private Function GetServerProcessInfo() As Process

        Dim psRtn As Process = Nothing
        Dim processes As Process() = Process.GetProcesses()

        For Each psRtn In processes
            If psRtn.ProcessName = Config.ServerExecutableName.Replace(".exe", "") Then
                Return psRtn
            End If
        Next

        Return psRtn
    End Function

    ''' <summary>
    ''' Checks first by the recorded process id, then by the server path's executable, and adopts
    ''' the id of the first process found so. Every call also updates Config.Current.Status and the
    ''' main form's status display.
    ''' </summary>
    Friend Function IsRunning(Optional serverExecutableName As String = Nothing) As Boolean

        ' For strings, VB treats "" as equal to Nothing, so an empty name also falls back to the
        ' configured executable.
        If serverExecutableName = Nothing Then
            serverExecutableName = Config.ServerExecutableName
        End If

        Dim serverIsRunning As Boolean

        Try
            If IsNothing(Config.Current.ProcessId) OrElse Config.Current.ProcessId = "" Then
                serverIsRunning = False
            Else
                Dim aProcess As Process
                ' GetProcessById throws when no process has the id; the Catch turns that into not
                ' running. Under Mono it still returns a child that has exited, hence HasExited.
                aProcess = Process.GetProcessById(Config.Current.ProcessId)
                serverIsRunning = Not IsNothing(aProcess) AndAlso Not aProcess.HasExited
            End If
        Catch
            serverIsRunning = False
        End Try

        If Not serverIsRunning Then

            Dim processes As Process() = Process.GetProcesses()

            serverExecutableName = serverExecutableName.Replace(".exe", "")
            For Each psRtn In processes
                If RunsExecutable(psRtn, serverExecutableName) Then
                    serverIsRunning = True
                    Config.Current.ProcessId = psRtn.Id
                    Exit For
                End If
            Next

            ' Pumps the message loop, so UI handlers can run before this method returns.
            Application.DoEvents()

        End If

        If serverIsRunning Then
            Config.Current.Status = "STARTED"
        Else
            Config.Current.Status = "STOPPED"
        End If

        frmMain.UpdateServerStatusDisplay(serverIsRunning)


        Return serverIsRunning


    End Function

    ''' <summary>
    ''' Whether the process runs the executable (name without ".exe") of the server path. Under Mono
    ''' a managed server's process is named after the runtime; its command line names the .exe it
    ''' runs. A process that ends while the list is read, or whose module can't be read, runs nothing.
    ''' </summary>
    Private Function RunsExecutable(aProcess As Process, executableName As String) As Boolean
        Dim exe As String = Path.Combine(Config.ServerPath, executableName & ".exe").Replace("\"c, Path.DirectorySeparatorChar)
        Try
            If aProcess.ProcessName = executableName Then Return String.Equals(aProcess.MainModule.FileName, exe, StringComparison.OrdinalIgnoreCase)
            Dim cmdLine As String = "/proc/" & aProcess.Id & "/cmdline"
            Return File.Exists(cmdLine) AndAlso File.ReadAllText(cmdLine).Split(ControlChars.NullChar).Any(Function(a) String.Equals(a, exe, StringComparison.OrdinalIgnoreCase))
        Catch ex As InvalidOperationException
            Return False
        Catch ex As Win32Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Installs or updates the game server with the command-line updater. It refuses while the
    ''' server runs and backs up the server config first. It blocks until the updater exits and
    ''' returns True only if the updater exited within the wait.
    ''' </summary>
    Friend Function Install(Optional serverPath As String = Nothing, Optional showPrompts As Boolean = True, Optional mostRecentBuildId As String = "", Optional SteamCMDPath As String = Nothing) As Boolean

        If IsNothing(serverPath) Then serverPath = Config.ServerPath
        If IsNothing(SteamCMDPath) Then SteamCMDPath = Config.SteamCmdPath

        'Make sure server isn't running

        If IsRunning() Then
            If showPrompts = True Then
                MsgBox("The server is currently running, please shut down the server and then attempt the update again.", MsgBoxStyle.Exclamation, "Server already running!")
            Else
                RATLog("The server is currently running and cannot be updated, please shut down the server and attempt the update again.", False, Nothing, False)
            End If
            Return False
        End If

        'Backup existing serverconfig file if it exists
        Dim dtStr As String = DateTime.Now.ToString(My.Settings.DateTimeFormat.Replace(":", "")).Replace("-", "").Replace(" ", "")


        Try
            ' The backup always reads from Config.ServerPath, even when a different serverPath is
            ' passed in.
            Dim configPath As String = Config.ServerPath & "\" & Config.ServerConfigFilename
            Dim configBackupPath As String = configPath & "_" & dtStr

            If System.IO.File.Exists(configPath) Then

                ' File.Copy does not overwrite. A second backup with the same timestamp suffix
                ' throws, and the update stops before anything is changed.
                System.IO.File.Copy(configPath, configBackupPath)
                RATLog("Your current serverconfig file has been backed up, you can find it at: " & configBackupPath, False, Nothing, False)

            Else
                RATLog("Unable to locate serverconfig file for backup.  If this is a new install, you can ignore this message.", False, Nothing, False)

            End If

        Catch ex As Exception
            RATLog("There was a problem making a backup of your current server config file, server update halted. Error: " & ex.Message, False, Nothing, False)
            Return False
        End Try

        ' KeepAlive is switched off for the duration of the install and put back once the updater
        ' has finished or failed to start.
        Dim lastKeepAlive As Boolean = Config.KeepAlive
        Config.KeepAlive = False

        FrmWait.lblWaitText.Text = $"Performing game server install/updates.  This could take a while depending on the update and your internet connection speed.  {vbCrLf}{vbCrLf}This window will automatically close when the install/update has finished."
        FrmWait.pbWait.Visible = True
        FrmWait.Show()

        Application.DoEvents()


        Dim InstallComplete As Boolean = False

        If Not SteamCMDPath.EndsWith(Path.DirectorySeparatorChar) Then SteamCMDPath = SteamCMDPath & Path.DirectorySeparatorChar

        Dim aProcess As Process = New Process

        FrmWait.IncPB(10, False)
        Application.DoEvents()

        ' Removed before the update. GetCurrentGameVersion reads the build number from this file
        ' afterwards and returns "0" when its contents are empty.
        If File.Exists(serverPath & "\steamapps\appmanifest_294420.acf") Then
            File.Delete(serverPath & "\steamapps\appmanifest_294420.acf")
        End If

        ' This initial value is replaced on every path below. Any setting other than Release or
        ' Latest Experimental, including a custom one, installs without a -beta switch.
        Dim steamCmdGameVerType As String = Config.SteamCmdCustomGameVersion

        If Config.SteamCmdGameVersion = "Release" Then
            steamCmdGameVerType = "294420 -beta public"
        ElseIf Config.SteamCmdGameVersion = "Latest Experimental" Then
            steamCmdGameVerType = "294420 -beta latest_experimental"
        Else
            steamCmdGameVerType = "294420"
        End If

        FrmWait.IncPB(20, False)
        Application.DoEvents()

        ' Example with path D:\Server and Release: +force_install_dir "D:\Server" +login anonymous
        ' +app_update 294420 -beta public validate +quit. The path is quoted so spaces in it
        ' survive.
        Dim steamCMDArgs As String = "+force_install_dir """ & serverPath & """ +login anonymous +app_update " & steamCmdGameVerType & " validate +quit"

        aProcess.StartInfo.FileName = SteamCMDPath & "SteamCMD.exe"
        aProcess.StartInfo.WindowStyle = ProcessWindowStyle.Minimized
        aProcess.StartInfo.WorkingDirectory = SteamCMDPath
        aProcess.StartInfo.Arguments = steamCMDArgs
        aProcess.StartInfo.RedirectStandardOutput = False
        aProcess.StartInfo.RedirectStandardError = False
        aProcess.StartInfo.UseShellExecute = False
        aProcess.StartInfo.CreateNoWindow = False

        Try
            FrmWait.IncPB(20, False)
            Application.DoEvents()
            RATLog("Beginning 7 Days to Die Install/Update", False, Nothing, False)
            aProcess.Start()

            ' The timeout is 999,999,999 ms, about 11.6 days (999,999,999 / 86,400,000). In
            ' practice this blocks the UI thread until the updater exits. A False result leaves
            ' InstallComplete False.
            If aProcess.WaitForExit(999999999) = True Then
                InstallComplete = True
            Else
                InstallComplete = False
            End If

            aProcess.Close()
            aProcess.Dispose()

            RATLog("Completed 7 Days to Die Install", False, Nothing, False)
        Catch ex As Exception
            RATLog("Error beginning 7 Days to Die Install/Update", False, Nothing, False)
            LogException(ex)
        End Try

        Config.KeepAlive = lastKeepAlive

        FrmWait.Close()

        FrmWait.Dispose()

        Return InstallComplete

    End Function

    Private Sub processOutputHandler(sendingProcess As Object, outLine As DataReceivedEventArgs)


    End Sub

    Friend Function CheckForGameUpdate(Optional serverPath As String = Nothing,
                                       Optional currentGameVersion As String = Nothing,
                                       Optional gameInstallType As String = "Release",
                                       Optional steamCMDPath As String = Nothing,
                                       Optional showPrompts As Boolean = True)

        FrmWait.lblWaitText.Text = "Checking for game server updates, please wait..."
        FrmWait.pbWait.Visible = True
        FrmWait.Show()
        Application.DoEvents()

        If IsNothing((serverPath)) Then serverPath = Config.ServerPath
        If IsNothing((steamCMDPath)) Then steamCMDPath = Config.SteamCmdPath

        Dim result = False

        If Not steamCMDPath.EndsWith(Path.DirectorySeparatorChar) Then steamCMDPath = steamCMDPath & Path.DirectorySeparatorChar

        Dim psInfo As New ProcessStartInfo(steamCMDPath & "SteamCMD.exe")

        If IsNothing((currentGameVersion)) Then currentGameVersion = GetCurrentGameVersion(serverPath)

        If System.IO.File.Exists(steamCMDPath & "\appcache\appinfo.vdf") Then
            System.IO.File.Delete(steamCMDPath & "\appcache\appinfo.vdf")
        End If

        Dim args = "+login anonymous +app_info_update 1 +quit"
        With psInfo
            .WindowStyle = ProcessWindowStyle.Minimized
            .WorkingDirectory = steamCMDPath
            .Arguments = args
            .RedirectStandardOutput = True
            .UseShellExecute = False
            .CreateNoWindow = True
        End With

        FrmWait.IncPB(25, False)

        Try

            Dim aProcess As Process = Process.Start(psInfo)
            aProcess.Close()
            aProcess.Dispose()

            'Get current version info
            args = "+login anonymous +app_info_print 294420 +app_info_print 294420 +quit"
            psInfo.Arguments = args

            FrmWait.IncPB(25, False)

            aProcess = Process.Start(psInfo)

            Dim Message As String = aProcess.StandardOutput.ReadToEnd

            aProcess.Close()
            aProcess.Dispose()

            Dim gameInfoJSON As String
            ' Everything before the first opening brace is updater chatter. If no brace or no end
            ' marker is present, IndexOf returns -1, Substring throws, and the Catch below reports
            ' the failure.
            gameInfoJSON = Message.Substring(Message.IndexOf("{", StringComparison.Ordinal))
            gameInfoJSON = gameInfoJSON.Substring(0, gameInfoJSON.IndexOf("AppID : 294420, change number", StringComparison.Ordinal))

            Dim appInfo As JObject = JsonConvert.DeserializeObject(SteamDataToJSON(gameInfoJSON))

            Dim currentVersionNumber As Integer = 0
            If currentGameVersion <> "" Then currentVersionNumber = CInt(currentGameVersion)
            Dim latestGameVersion As Integer = 0

            ' Only the "branches" entry under depots is examined. The prompt, the install and the
            ' closing of the wait form all happen inside that branch, so without it no update is
            ' offered.
            For Each depotsEntry As Object In appInfo("depots")

                Dim count = 1

                FrmWait.IncPB(5, False)

                If depotsEntry.name = "branches" Then
                    For Each branches In depotsEntry


                        FrmWait.IncPB(5, False)

                        For Each branch As JProperty In branches
                            ' Branch names starting with "test" never count toward the latest
                            ' version.
                            If branch.Name.StartsWith("test") Then
                                Continue For  ' Skip any experimental versions
                            Else
                                ' A custom version name must equal a branch name exactly. When it
                                ' is set, the public and latest_experimental rules below are not
                                ' used at all.
                                If Config.SteamCmdCustomGameVersion <> "" Then

                                    If branch.Name = Config.SteamCmdCustomGameVersion Then
                                        If Not branch.Value("buildid").ToString = "" Then
                                            latestGameVersion = CInt(branch.Value("buildid").ToString)
                                        End If
                                    End If

                                Else
                                    ' The public branch is keyed off the gameInstallType argument,
                                    ' while latest_experimental is keyed off the stored
                                    ' SteamCmdGameVersion setting. If several branches match, the
                                    ' last one read wins.
                                    If branch.Name = "public" And gameInstallType = "Release" Then
                                        If Not branch.Value("buildid").ToString = "" Then
                                            latestGameVersion = CInt(branch.Value("buildid").ToString)
                                        End If

                                    ElseIf branch.Name = "latest_experimental" And Config.SteamCmdGameVersion = "Latest Experimental" Then
                                        If Not branch.Value("buildid").ToString = "" Then
                                            latestGameVersion = CInt(branch.Value("buildid").ToString)
                                        End If

                                    End If
                                End If
                            End If
                        Next
                    Next

                    FrmWait.IncPB(100, True)

                    FrmWait.Close()

                    ' A current version of 0 (what GetCurrentGameVersion returns for an empty or
                    ' unparsable manifest) always takes the update path, even when no newer build
                    ' was found.
                    If latestGameVersion > currentVersionNumber Or currentVersionNumber = "0" Then 'If the game version is old or this is a new install

                        ' Starts as Yes, so with showPrompts False the update runs without asking.
                        Dim updateServer As DialogResult = DialogResult.Yes

                        If showPrompts = True Then
                            updateServer = MsgBox("There is a newer version of the game server available, would you like to update now?",
                                                       MsgBoxStyle.YesNo + MsgBoxStyle.Information, "New Game Server Version Available!")
                        End If

                        RATLog("There is a newer version of the game server available!", False, Nothing, False)

                        If updateServer = DialogResult.Yes Then 'Update the game server

                            RATLog("Updating game server, please wait...", False, Nothing, False)
                            Install(serverPath, True, latestGameVersion, steamCMDPath)
                            RATLog("Game server update complete!", False, Nothing, False)
                        Else
                            RATLog("New version available, but user declined update.  Current version: " & currentVersionNumber & ", New version: " & latestGameVersion, False, Nothing, False)
                        End If

                    Else
                        If showPrompts = True Then
                            MsgBox("You are already running the current version, nothing to update.",
                                   MsgBoxStyle.Information, "Server Up To Date")
                        End If

                        RATLog("You are already running the current version, nothing to update.", False, Nothing, False)
                    End If
                End If
            Next

            ' Runs whether or not an update happened, and reloads Config from the database.
            Save()

        Catch ex As Exception

            ' Closes the wait form only if it is still open, since the success path has already
            ' closed it.
            If Application.OpenForms.OfType(Of FrmWait).Any Then FrmWait.Close()
            RATLog("Error checking for 7 Days to Die updates, message: " & ex.Message, True, Nothing, False)
            LogException(ex)

        End Try

        FrmWait.Dispose()

        Return result

    End Function

    ''' <summary>
    ''' Returns the installed build number as text, or "0" when the manifest is empty or cannot be
    ''' parsed. Callers treat "0" as a new install.
    ''' </summary>
    Friend Function GetCurrentGameVersion(Optional serverPath As String = Nothing) As String

        If IsNothing((serverPath)) Then serverPath = Config.ServerPath

        Dim acf As String = serverPath & "\steamapps\appmanifest_294420.acf"

        Dim acfContents As String = GetFileContents(acf)
        If acfContents = "" Then Return "0" 'New install

        ' Removing the "AppState" label leaves the file's outer braces as the root object, so
        ' buildid becomes a top-level key.
        acfContents = acfContents.Replace("""AppState""", "")

        Dim buildId As String

        Try

            ' Manifest files are LF-terminated, so vbLf is passed as the separator.
            Dim manifest As JObject = JsonConvert.DeserializeObject(SteamDataToJSON(acfContents, vbLf))

            buildId = manifest.Item("buildid").ToString
        Catch ex As Exception
            buildId = "0"
        End Try

        Return buildId

    End Function

    ''' <summary>
    ''' Converts the quoted key/value text printed by the updater into a JSON string by joining
    ''' lines into "key":"value" pairs and patching the commas afterwards. It depends on every key
    ''' and value being quoted and on braces standing on their own lines.
    ''' </summary>
    Private Function SteamDataToJSON(steamData As String, Optional lineTerminator As String = vbCrLf) As String

        ' Only the first character of lineTerminator acts as the separator, so vbCrLf splits on CR
        ' alone, and the Trim below removes the LF left at the start of each piece.
        Dim steamDataLines As String() = steamData.Split(lineTerminator)
        Dim jsonData As String = ""

        For Each line In steamDataLines

            line = line.Trim
            line = line.Replace(vbTab, "")
            line = line.Replace(vbCrLf, "")

            ' Splitting on the double quote gives the part count used below. A key/value line such
            ' as "buildid""1234" (tabs already removed) yields five parts: empty, key, empty,
            ' value, empty. A line holding only a key yields three parts. A value containing a
            ' quote yields more parts and falls to the raw-line branch.
            Dim parts As String() = line.Split(ControlChars.Quote)

            Select Case parts.Count

                Case = 5
                    jsonData = jsonData & ControlChars.Quote & parts(1) & ControlChars.Quote & ":" & ControlChars.Quote & parts(3) & ControlChars.Quote & ","
                Case = 3
                    jsonData = jsonData & ControlChars.Quote & parts(1) & ControlChars.Quote & ":"
                ' Braces and any line not matching the two quoted shapes are appended unchanged.
                Case Else ' For items that are alone on a line  
                    jsonData = jsonData & line
            End Select

        Next

        'Clean up data
        jsonData = jsonData.Replace(vbCrLf, "")
        ' Moves a trailing comma past the closing brace. For example, "a":"1",} becomes "a":"1"},.
        jsonData = jsonData.Replace(",}", "},")
        ' Adds the comma that must separate a closed object from the next quoted key.
        jsonData = jsonData.Replace("}" & ControlChars.Quote, "}," & ControlChars.Quote)
        ' Drops the comma the first replacement leaves between two closing braces.
        jsonData = jsonData.Replace("},}", "}}")

        Return jsonData

    End Function

    ''' <summary>
    ''' Writes the given settings, or the current Config, to the servers, discord_settings and
    ''' server_voting tables, then reloads Config. An empty or zero value is replaced by the
    ''' fallback written here. Fields guarded with &lt;&gt; 0 therefore cannot store 0.
    ''' </summary>
    Friend Sub Save(Optional tempConfig As _config = Nothing)

        If IsNothing(tempConfig) Then
            tempConfig = Config
        End If

        Dim sql As String

        Dim fields2update As New Dictionary(Of String, Object)
        With fields2update
            .Add("display_name", If(tempConfig.DisplayName <> "", tempConfig.DisplayName, "A 7D2D RAT Enabled Server"))
            .Add("remote_host", If(tempConfig.RemoteHost <> "", tempConfig.RemoteHost, ""))
            .Add("remote_port", If(tempConfig.RemotePort <> "", tempConfig.RemotePort, "26900"))
            .Add("remote_password", If(tempConfig.RemotePassword <> "", tempConfig.RemotePassword, ""))
            .Add("remote_on_connection_commands", If(tempConfig.RemoteConnectionCommands <> "", tempConfig.RemoteConnectionCommands, ""))
            .Add("remote_settings_override", GetSQLiteBool(tempConfig.RemoteSettingsOverride))
            .Add("remote_auto_connect", GetSQLiteBool(tempConfig.RemoteAutoConnect))
            .Add("remote_connect_timeout", If(tempConfig.RemoteConnectTimeout <> "", tempConfig.RemoteConnectTimeout, "10"))
            .Add("enable_local_server", GetSQLiteBool(tempConfig.EnableLocalServer))
            .Add("server_ping_check_enabled", GetSQLiteBool(tempConfig.ServerPingCheckEnabled))
            .Add("health_check_restart_type", If(tempConfig.RestartType <> "", tempConfig.RestartType, ""))
            ' Values of 400 or less are stored as 400. For example, 250 is saved as 400.
            .Add("health_check_max_ram", If(tempConfig.RestartRam > 400, tempConfig.RestartRam, 400))
            .Add("user_data_folder", If(tempConfig.UserDataFolder <> "", tempConfig.UserDataFolder, ""))
            .Add("server_params", If(tempConfig.ServerParams <> "", tempConfig.ServerParams, ""))
            .Add("server_executable_name", If(tempConfig.ServerExecutableName <> "", tempConfig.ServerExecutableName, "7DaysToDieServer.exe"))
            .Add("server_config_filename", If(tempConfig.ServerConfigFilename <> "", tempConfig.ServerConfigFilename, "serverconfig.xml"))
            .Add("keep_alive", GetSQLiteBool(tempConfig.KeepAlive))
            .Add("write_server_config_on_start", GetSQLiteBool(tempConfig.WriteServerConfigOnStart))
            .Add("server_path", If(tempConfig.ServerPath <> "", tempConfig.ServerPath, ""))
            .Add("steam_cmd_path", If(tempConfig.SteamCmdPath <> "", tempConfig.SteamCmdPath, ""))
            .Add("steam_cmd_game_version", If(tempConfig.SteamCmdGameVersion <> "", tempConfig.SteamCmdGameVersion, ""))
            .Add("steam_cmd_custom_game_version", If(tempConfig.SteamCmdCustomGameVersion <> "", tempConfig.SteamCmdCustomGameVersion, ""))
            .Add("startup_telnet_connection_delay", If(tempConfig.StartupTelnetConnectionDelay <> "", tempConfig.StartupTelnetConnectionDelay, "0"))
            .Add("server_port", If(tempConfig.ServerPort <> "", tempConfig.ServerPort, "26900"))
            .Add("server_name", If(tempConfig.ServerName <> "", tempConfig.ServerName, "New Server"))
            .Add("server_password", If(tempConfig.ServerPassword <> "", tempConfig.ServerPassword, ""))
            .Add("website_url", If(tempConfig.WebsiteUrl <> "", tempConfig.WebsiteUrl, ""))
            .Add("description", If(tempConfig.Description <> "", tempConfig.Description, ""))
            .Add("telnet_enabled", GetSQLiteBool(tempConfig.TelnetEnabled))
            .Add("telnet_port", If(tempConfig.TelnetPort <> "", tempConfig.TelnetPort, "8081"))
            .Add("telnet_password", If(tempConfig.TelnetPassword <> "", tempConfig.TelnetPassword, ""))
            .Add("wd_enabled", GetSQLiteBool(tempConfig.WDEnabled))
            .Add("wd_port", If(tempConfig.WDPort <> "", tempConfig.WDPort, "8080"))
            .Add("wd_url", If(tempConfig.WDUrl <> "", tempConfig.WDUrl, ""))
            .Add("server_visibility", If(tempConfig.ServerVisibility > -1, tempConfig.ServerVisibility, "2"))
            .Add("telnet_max_failed_connection_attempts", If(tempConfig.TelnetMaxFailedConnectionAttempts > -1, tempConfig.TelnetMaxFailedConnectionAttempts, 10))
            .Add("telnet_failed_connections_block_time", If(tempConfig.TelnetFailedConnectionsBlockTime > -1, tempConfig.TelnetFailedConnectionsBlockTime, 10))
            .Add("show_terminal_window", GetSQLiteBool(tempConfig.ShowTerminalWindow))
            .Add("region", If(tempConfig.Region <> "", tempConfig.Region, "NorthAmericaWest"))
            .Add("game_name", If(tempConfig.GameName <> "", tempConfig.GameName, "7D2DRAT"))
            .Add("game_world", If(tempConfig.GameWorld <> "", tempConfig.GameWorld, "Navezgane"))
            .Add("game_mode", If(tempConfig.GameMode <> "", tempConfig.GameMode, ""))
            .Add("game_difficulty", If(tempConfig.GameDifficulty >= 0, tempConfig.GameDifficulty, 2))
            .Add("build_create_mode", GetSQLiteBool(tempConfig.BuildCreateMode))
            .Add("server_max_allowed_view_distance", If(tempConfig.MaxAllowedViewDistance <> 0, tempConfig.MaxAllowedViewDistance, 12))
            .Add("server_max_world_transfer_speed", If(tempConfig.MaxWorldTransferSpeed <> 0, tempConfig.MaxWorldTransferSpeed, 512))
            .Add("max_players", If(tempConfig.MaxPlayers <> 0, tempConfig.MaxPlayers, 8))
            .Add("persistent_player_profiles", GetSQLiteBool(tempConfig.PersistentPlayerProfiles))
            .Add("player_safe_zone_level", If(tempConfig.PlayerSafeZoneLevel > -1, tempConfig.PlayerSafeZoneLevel, 5))
            .Add("player_safe_zone_hours", If(tempConfig.PlayerSafeZoneHours > -1, tempConfig.PlayerSafeZoneHours, 5))
            .Add("day_night_length", If(tempConfig.DayNightLength <> 0, tempConfig.DayNightLength, 50))
            .Add("day_light_length", If(tempConfig.DaylightLength <> 0, tempConfig.DaylightLength, 18))
            .Add("pk_mode", tempConfig.PkMode)
            .Add("admin_filename", If(tempConfig.AdminFilename <> "", tempConfig.AdminFilename, "serveradmin.xml"))
            .Add("eac_enabled", GetSQLiteBool(tempConfig.EacEnabled))
            .Add("air_drop_hours", If(tempConfig.AirDropHours <> 0, tempConfig.AirDropHours, 72))
            .Add("air_drop_marker", GetSQLiteBool(tempConfig.AirDropMarker))
            .Add("world_gen_seed", If(tempConfig.WorldGenSeed <> "", tempConfig.WorldGenSeed, ""))
            .Add("world_gen_size", If(tempConfig.WorldGenSize > -1, tempConfig.WorldGenSize, 4096))
            .Add("login_confirmation_text", If(tempConfig.ServerLoginConfirmationText <> "", tempConfig.ServerLoginConfirmationText, ""))
            .Add("disabled_protocols", If(tempConfig.ServerDisabledProtocols <> "", tempConfig.ServerDisabledProtocols, ""))
            .Add("ignore_eos_sanctions", GetSQLiteBool(tempConfig.IgnoreEOSSanctions))
            .Add("enable_map_rendering", GetSQLiteBool(tempConfig.EnableMapRendering))
            .Add("max_queued_mesh_layers", If(tempConfig.MaxQueuedMeshLayers <> 0, tempConfig.MaxQueuedMeshLayers, 1000))
            .Add("max_chunk_age", If(tempConfig.MaxChunkAge <> 0, tempConfig.MaxChunkAge, -1))
            .Add("save_data_limit", If(tempConfig.SaveDataLimit <> 0, tempConfig.SaveDataLimit, -1))
            .Add("dynamic_mesh_enabled", GetSQLiteBool(tempConfig.DynamicMeshEnabled))
            .Add("dynamic_mesh_landclaim_only", GetSQLiteBool(tempConfig.DynamicMeshLandClaimOnly))
            .Add("dynamic_mesh_landclaim_buffer", If(tempConfig.DynamicMeshLandClaimBuffer <> 0, tempConfig.DynamicMeshLandClaimBuffer, 3))
            .Add("dynamic_mesh_max_item_cache", If(tempConfig.DynamicMeshMaxItemCache <> 0, tempConfig.DynamicMeshMaxItemCache, 3))
            .Add("twitch_server_permission", If(tempConfig.TwitchServerPermission <> 0, tempConfig.TwitchServerPermission, 90))
            .Add("twitch_bloodmoon_allowed", GetSQLiteBool(tempConfig.TwitchBloodMoonAllowed))
            .Add("enemy_spawn_mode", GetSQLiteBool(tempConfig.EnemySpawnMode))
            .Add("enemy_difficulty", tempConfig.EnemyDifficulty)
            .Add("drop_on_death", tempConfig.DropOnDeath)
            .Add("drop_on_quit", tempConfig.DropOnQuit)
            .Add("loot_abundance", If(tempConfig.LootAbundance <> 0, tempConfig.LootAbundance, 100))
            .Add("loot_respawn_days", If(tempConfig.LootRespawnDays <> 0, tempConfig.LootRespawnDays, 30))
            .Add("max_zombies", If(tempConfig.MaxZombies <> 0, tempConfig.MaxZombies, 60))
            .Add("max_animals", If(tempConfig.MaxAnimals <> 0, tempConfig.MaxAnimals, 50))
            .Add("land_claim_size", If(tempConfig.LandClaimSize <> 0, tempConfig.LandClaimSize, 41))
            .Add("land_claim_dead_zone", If(tempConfig.LandClaimDeadZone <> 0, tempConfig.LandClaimDeadZone, 30))
            .Add("land_claim_expiry_time", If(tempConfig.LandClaimExpiryTime <> 0, tempConfig.LandClaimExpiryTime, 3))
            .Add("land_claim_decay_mode", tempConfig.LandClaimDecayMode)
            .Add("land_claim_online_durability", NULLCheck(tempConfig.LandClaimOnlineDurability, 4))
            .Add("land_claim_offline_durability", NULLCheck(tempConfig.LandClaimOfflineDurability, 4))
            .Add("blood_moon_enemy_count", If(tempConfig.BloodmoonEnemyCount > -1, tempConfig.BloodmoonEnemyCount, 8))
            .Add("bedroll_dead_zone_size", If(tempConfig.BedrollDeadZoneSize <> 0, tempConfig.BedrollDeadZoneSize, 15))
            .Add("bedroll_expiry_time", If(tempConfig.BedrollExpiryTime <> 0, tempConfig.BedrollExpiryTime, 15))
            .Add("hide_command_execution_log", tempConfig.HideCommandExecutionLog)
            .Add("max_uncovered_map_chunks_per_player", If(tempConfig.MaxUncoveredPlayerMapChunks <> 0, tempConfig.MaxUncoveredPlayerMapChunks, 131072))
            .Add("party_shared_xp_range", If(tempConfig.PartySharedXPRange > -1, tempConfig.PartySharedXPRange, 100))
            .Add("zombie_speed_normal", If(tempConfig.ZombieSpeedNormal >= 0, tempConfig.ZombieSpeedNormal, 0))
            .Add("zombie_speed_night", If(tempConfig.ZombieSpeedNight >= 0, tempConfig.ZombieSpeedNight, 3))
            .Add("zombie_speed_feral", If(tempConfig.ZombieSpeedFeral >= 0, tempConfig.ZombieSpeedFeral, 3))
            .Add("zombie_speed_bloodmoon", If(tempConfig.ZombieSpeedBloodmoon >= 0, tempConfig.ZombieSpeedBloodmoon, 3))
            .Add("feral_sense", If(tempConfig.FeralSense >= 0, tempConfig.FeralSense, 0))
            .Add("landclaim_max_per_player", If(tempConfig.ClaimMaxPerPlayer <> 0, tempConfig.ClaimMaxPerPlayer, 1))
            .Add("player_xp_multiplier", If(tempConfig.PlayerXPMultiplier > -1, tempConfig.PlayerXPMultiplier, 100))
            .Add("bloodmoon_frequency", If(tempConfig.BloodmoonFrequency > -1, tempConfig.BloodmoonFrequency, 7))
            .Add("bloodmoon_deviation", If(tempConfig.BloodmoonDeviation > -1, tempConfig.BloodmoonDeviation, 0))
            ' The bound is -2 here rather than -1, so -1 is kept.
            .Add("bloodmoon_warning", If(tempConfig.BloodmoonWarning > -2, tempConfig.BloodmoonWarning, 0))
            .Add("block_damage_player", If(tempConfig.BlockDamagePlayer <> 0, tempConfig.BlockDamagePlayer, 25))
            .Add("block_damage_ai", If(tempConfig.BlockDamageAI <> 0, tempConfig.BlockDamageAI, 100))
            .Add("block_damage_ai_bloodmoon", If(tempConfig.BlockDamageAIBloodmoon <> 0, tempConfig.BlockDamageAIBloodmoon, 100))
            .Add("quest_progression_daily_limit", If(tempConfig.QuestProgressionDailyLimit <> 0, tempConfig.QuestProgressionDailyLimit, 3))
            .Add("backup_enabled", GetSQLiteBool(tempConfig.Backup.Enabled))
            .Add("backup_compression_enabled", GetSQLiteBool(tempConfig.Backup.CompressionEnabled))
            .Add("backup_compression_type", tempConfig.Backup.CompressionType)
            .Add("backup_output_location", tempConfig.Backup.OutputLocation)
            .Add("backup_interval", If(tempConfig.Backup.Interval <> 0, tempConfig.Backup.Interval, 60))
            .Add("backup_delete_old_enabled", GetSQLiteBool(tempConfig.Backup.DeleteOldEnabled))
            .Add("backup_keep_last_backups", If(tempConfig.Backup.KeepLastBackups <> 0, tempConfig.Backup.KeepLastBackups, 8))
            .Add("archive_inactive_players", GetSQLiteBool(tempConfig.ArchivePlayers.Enabled))
            .Add("archive_inactive_players_days", If(tempConfig.ArchivePlayers.Days > -1, tempConfig.ArchivePlayers.Days, 8082))
            .Add("saveworld_enabled", GetSQLiteBool(tempConfig.SaveworldEnabled))
            .Add("saveworld_minutes", If(tempConfig.SaveworldMinutes > -1, tempConfig.SaveworldMinutes, 15))
            .Add("player_list_refresh", tempConfig.PlayerListRefresh)
            .Add("server_message_display_type", tempConfig.ServerMessageDisplayType)
            .Add("server_message_display_interval", If(tempConfig.ServerMessageInterval > -1, tempConfig.ServerMessageInterval, 15))
            .Add("server_shutdown_wait_time", If(tempConfig.ServerShutdownWaitTime > -1, tempConfig.ServerShutdownWaitTime, 180000))
        End With

        'Save the servers table        
        sql = ratDB.SqlCommandTextBuilder("UPDATE", "servers", fields2update, "")
        Dim countTmp As Integer = ratDB.SqlCommand(sql, fields2update)

        ' A failed update is only logged; the remaining tables are still written.
        If countTmp <= 0 Then
            RATLog("ERROR: Update of server data for " & tempConfig.DisplayName & " failed.", False, Nothing, False)
        End If

        fields2update.Clear()
        'Save the discord_settings
        With fields2update
            .Add("enabled", GetSQLiteBool(tempConfig.Discord.Enabled))
            .Add("autoconnect", GetSQLiteBool(tempConfig.Discord.AutoConnect))
            .Add("bot_name", tempConfig.Discord.BotName)
            .Add("bot_token", tempConfig.Discord.BotToken)

        End With

        sql = ratDB.SqlCommandTextBuilder("UPDATE", "discord_settings", fields2update, "")
        countTmp = ratDB.SqlCommand(sql, fields2update)

        If countTmp <= 0 Then
            RATLog("ERROR: Update of Discord data for " & tempConfig.DisplayName & " failed.", False, Nothing, False)
        End If


        fields2update.Clear()
        'Save server_voting stuff
        With fields2update
            .Add("api_key", tempConfig.ServerVoting.APIKey)
        End With

        sql = ratDB.SqlCommandTextBuilder("UPDATE", "server_voting", fields2update, "")
        countTmp = ratDB.SqlCommand(sql, fields2update)

        If countTmp <= 0 Then
            RATLog("ERROR: Update of Server Voting data for " & tempConfig.DisplayName & " failed.", False, Nothing, False)
        End If

        ' Reloading means Config holds the fallbacks applied above. The tempConfig object passed
        ' in is not changed.
        Config = GetServerInfo() 'Refresh the config


    End Sub

    Friend Sub Connected()

        'Delete expired cooldowns
        If Not IsNothing(cooldown.CoolDowns) Then

            ' Iterates over a copy so entries can be removed from the live collection during the
            ' loop.
            For Each i As cooldown._cooldown In cooldown.CoolDowns.ToList

                If GetEpochTime(DateTime.MinValue) > i.ExpireTime Then
                    cooldown.CoolDowns.Remove(i)
                End If

            Next

        End If


        timers.RATInternalTimers.Item("RATPLAYERLIST").Enabled = True
        timers.RATInternalTimers.Item("RATGAMETIME").Enabled = True
        timers.RATInternalTimers.Item("RATSTARTUP").Enabled = True
        timers.RATInternalTimers.Item("RATPLAYERSTATS").Enabled = True

        'Execute startup commands
        If Config.RemoteConnectionCommands <> "" Then

            ' Commands are separated by CR. Each piece is sent as is, so an empty piece goes out
            ' as an empty line.
            Dim commands As String() = Config.RemoteConnectionCommands.Split(vbCr)
            For Each command As String In commands
                Send(command)
            Next

        End If

        frmMain.SetStatusBarImage(frmMain.lblSBTelnet, True)

    End Sub

    ''' <summary>
    ''' Example with the defaults 5 and 10: the minute event fires here for 5, then on the minute
    ''' ticks for 4, 3, 2 and 1. The tick that reaches 0 switches to the seconds timer. Second
    ''' events fire for 10 down to 1, and the next tick raises the shutdown.
    ''' </summary>
    Friend Sub BeginServerShutdownCountDown(Optional CountDownMinutes As Integer = 5, Optional CountDownSeconds As Integer = 10, Optional IsRestart As Boolean = True)

        Server.ServerCountDownMinutes = CountDownMinutes
        Server.ServerCountDownSeconds = CountDownSeconds
        ' Keeps the starting value so the seconds handler can compare the running count against
        ' it.
        Server.ServerCountDownSecondsStartAt = CountDownSeconds
        Server.ServerShutdownRestart = IsRestart
        Server.ServerCountDownInProgress = True

        'Enable countdown minutes
        timers.RATInternalTimers.Item("RATSERVERSHUTDOWNMINUTES").Enabled = True
        ' The event variable is set before the event is raised so handlers read the current count.
        SetEventVar("server_shutdown_minutes", ServerCountDownMinutes)
        ProcessEvent("SERVER SHUTDOWN MINUTE", "", Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Stops the server without a forced kill, raises SERVER DOWN and, for a restart, arms
    ''' RESTARTSERVER. KeepAlive is held off until the event has completed.
    ''' </summary>
    Friend Async Sub ServerShutdown(Optional IsRestart As Boolean = True)

        Dim lastKeepAlive As Boolean = Config.KeepAlive
        Config.KeepAlive = False
        If Server.StopServer(frmMain.telCon, False) Then
            Await ProcessEvent("SERVER DOWN", "", Nothing, Nothing)

            If IsRestart Then
                timers.RATInternalTimers.Item("RESTARTSERVER").Enabled = True
            End If
        End If

        Config.KeepAlive = lastKeepAlive

    End Sub

    Friend Async Sub CountDownMinutes()

        ServerCountDownMinutes = ServerCountDownMinutes - 1
        SetEventVar("server_shutdown_minutes", ServerCountDownMinutes)
        ' No minute event is raised for 0; the seconds phase takes over instead.
        If ServerCountDownMinutes < 1 Then
            timers.RATInternalTimers.Item("RATSERVERSHUTDOWNMINUTES").Enabled = False
            timers.RATInternalTimers.Item("RATSERVERSHUTDOWNSECONDS").Enabled = True
        Else
            Await ProcessEvent("SERVER SHUTDOWN MINUTE", "", Nothing, Nothing)
        End If
    End Sub

    Friend Async Sub CountDownSeconds()
        SetEventVar("server_shutdown_seconds", ServerCountDownSeconds)
        If ServerCountDownSeconds <= 0 Then
            timers.RATInternalTimers.Item("RATSERVERSHUTDOWNSECONDS").Enabled = False
            Await ProcessEvent("SERVER SHUTDOWN NOW", "", Nothing, Nothing)
            ' ServerShutdown is an Async Sub and is not awaited, so the in-progress flag is
            ' cleared while the stop is still running.
            ServerShutdown(ServerShutdownRestart)
            ServerCountDownInProgress = False
        Else
            If ServerCountDownSeconds <= ServerCountDownSecondsStartAt Then
                Await ProcessEvent("SERVER SHUTDOWN SECOND", "", Nothing, Nothing)
            End If
            ServerCountDownSeconds = ServerCountDownSeconds - 1
        End If
    End Sub

    Friend Async Sub CancelServerShutdown()
        ' Both countdown timers are stopped before the cancel event so no further tick raises a
        ' shutdown message after it.
        timers.RATInternalTimers.Item("RATSERVERSHUTDOWNMINUTES").Enabled = False
        timers.RATInternalTimers.Item("RATSERVERSHUTDOWNSECONDS").Enabled = False
        Await ProcessEvent("SERVER SHUTDOWN CANCELED", "", Nothing, Nothing)
        ServerCountDownInProgress = False
    End Sub

    Friend Async Sub Disconnected()

        'Disable server timers
        timers.RATInternalTimers.Item("RATPLAYERLIST").Enabled = False
        timers.RATInternalTimers.Item("RATGAMETIME").Enabled = False
        timers.RATInternalTimers.Item("RATPLAYERSTATS").Enabled = False

        frmMain.SetStatusBarImage(frmMain.lblSBTelnet, False)

    End Sub

    ''' <summary>
    ''' Returns the custom start file. If it is missing, returns the stock startdedicated.bat as a
    ''' starting template. Returns "" when neither exists or reading fails.
    ''' </summary>
    Friend Function ReadCustomStartFile() As String

        Dim result As String = ""

        Try
            If System.IO.File.Exists(CustomStartFile) Then
                result = System.IO.File.ReadAllText(CustomStartFile)
            ElseIf System.IO.File.Exists(Config.ServerPath & "/startdedicated.bat") Then
                result = System.IO.File.ReadAllText(Config.ServerPath & "/startdedicated.bat")
            End If
        Catch ex As Exception
            RATLog("ERROR: Unable to read Custom Server Startup file: " & ex.Message, False, Nothing, False)
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Replaces the custom start file with the given text and returns False only when deleting or
    ''' writing throws.
    ''' </summary>
    Friend Function WriteCustomStartFile(content As String) As Boolean

        Try
            If System.IO.File.Exists(CustomStartFile) Then System.IO.File.Delete(CustomStartFile)
            System.IO.File.WriteAllText(CustomStartFile, content)
        Catch ex As Exception
            RATLog("ERROR: Unable to write Custom Server Startup file: " & ex.Message, False, Nothing, False)
            Return False
        End Try

        Return True

    End Function

End Module

End Namespace
