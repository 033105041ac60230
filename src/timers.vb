' Creates a fixed set of named timers at startup, stores them in RATInternalTimers keyed by their
' tag text, and sends each Tick to a handler that polls the game server process, telnet and
' Discord connections, online players, game time, backups, scheduled events and inventory. Some
' timers start enabled, while others stay off until code elsewhere switches them on by key, for
' example after login or when a shutdown countdown or restart begins. The startup, web token,
' force stop and restart handlers turn their own timer off by key once their work is done, so each
' enable acts as a one-shot run. The handlers share state through frmMain.telCon,
' PlayerGlobals.OnlinePlayers, cev.CurrentGameTime and the global variables. SetGameTime parses
' the bloodmoon JSON into that state, and the tray text and other code read it back.
Imports System.Runtime.CompilerServices
Imports Discord
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace RAT4
Module timers
    ''' <summary>
    ''' Keyed by each timer's Tag string, so handlers and other code find timers through these
    ''' literal keys; renaming a Tag breaks lookups such as RATInternalTimers("WEBTOKENRESET").
    ''' Dictionary.Add throws on a duplicate key, so CreateRATTimers can only run once per process.
    ''' </summary>
    Friend RATInternalTimers As Dictionary(Of String, Timer) = New Dictionary(Of String, Timer)
    'Need an internal scheduled timer for backups
    Friend Sub CreateRATTimers()
        'do not enable the timer until player is logged in... this is called from frmMain_Load()
        Dim rPlayerList As New Timer
        ' Intervals are in milliseconds: 30000 is a 30 second player list poll, left off until
        ' enabled by the "RATPLAYERLIST" key.
        rPlayerList.Interval = 30000
        rPlayerList.Enabled = False
        rPlayerList.Tag = "RATPLAYERLIST"
        AddHandler rPlayerList.Tick, AddressOf RATGetPlayerList
        RATInternalTimers.Add(rPlayerList.Tag, rPlayerList)

        Dim rGameTime As New Timer
        rGameTime.Interval = 10000
        rGameTime.Enabled = False
        rGameTime.Tag = "RATGAMETIME"
        AddHandler rGameTime.Tick, AddressOf RATGetGameTime
        RATInternalTimers.Add(rGameTime.Tag, rGameTime)

        Dim rStartup As New Timer
        ' Two second delay; RATDelayedStartup disables this timer on its first tick, so it fires
        ' once each time it is enabled.
        rStartup.Interval = 2000
        rStartup.Enabled = False
        rStartup.Tag = "RATSTARTUP"
        AddHandler rStartup.Tick, AddressOf RATDelayedStartup
        RATInternalTimers.Add(rStartup.Tag, rStartup)

        Dim rPlayerStats As New Timer
        rPlayerStats.Interval = 60000
        rPlayerStats.Enabled = False
        rPlayerStats.Tag = "RATPLAYERSTATS"
        AddHandler rPlayerStats.Tick, AddressOf RATUpdatePlayerStats
        RATInternalTimers.Add(rPlayerStats.Tag, rPlayerStats)

        Dim rScheduledEventTimer As New Timer
        rScheduledEventTimer.Interval = 60000
        ' Scheduled events and status checks start enabled, so they tick from form load whether or
        ' not a player has logged in.
        rScheduledEventTimer.Enabled = True
        rScheduledEventTimer.Tag = "RATSCHEDULEDEVENTS"
        AddHandler rScheduledEventTimer.Tick, AddressOf RATScheduledEvents
        RATInternalTimers.Add(rScheduledEventTimer.Tag, rScheduledEventTimer)

        Dim rStatusCheckTimer As New Timer
        rStatusCheckTimer.Interval = 10000
        rStatusCheckTimer.Enabled = True
        rStatusCheckTimer.Tag = "RATSTATUSCHECKS"
        AddHandler rStatusCheckTimer.Tick, AddressOf RATStatusChecks
        RATInternalTimers.Add(rStatusCheckTimer.Tag, rStatusCheckTimer)

        Dim rServerShutdownCountdownMinutes As New Timer
        ' The minute and second countdown timers both start off; the countdown state itself lives
        ' in Server.CountDownMinutes and Server.CountDownSeconds.
        rServerShutdownCountdownMinutes.Interval = 60000
        rServerShutdownCountdownMinutes.Enabled = False
        rServerShutdownCountdownMinutes.Tag = "RATSERVERSHUTDOWNMINUTES"
        AddHandler rServerShutdownCountdownMinutes.Tick, AddressOf ServerShutdownCountDownMinutes
        RATInternalTimers.Add(rServerShutdownCountdownMinutes.Tag, rServerShutdownCountdownMinutes)

        Dim rServerShutdownCountdownSeconds As New Timer
        rServerShutdownCountdownSeconds.Interval = 1000
        rServerShutdownCountdownSeconds.Enabled = False
        rServerShutdownCountdownSeconds.Tag = "RATSERVERSHUTDOWNSECONDS"
        AddHandler rServerShutdownCountdownSeconds.Tick, AddressOf ServerShutdownCountDownSeconds
        RATInternalTimers.Add(rServerShutdownCountdownSeconds.Tag, rServerShutdownCountdownSeconds)

        Dim rGameBackupTimer As New Timer
        ' The backup interval is configured in minutes, so 15 becomes 900000 ms; it is read only
        ' here, so a later config change does not retime this timer unless something resets
        ' Interval.
        rGameBackupTimer.Interval = Server.Config.Backup.Interval * 60000
        rGameBackupTimer.Enabled = Server.Config.Backup.Enabled
        rGameBackupTimer.Tag = "RATGAMEBACKUP"
        ' The lambda drops the sender and event arguments and simply starts a backup on each tick.
        AddHandler rGameBackupTimer.Tick, (Sub() modBackups.Start())
        RATInternalTimers.Add(rGameBackupTimer.Tag, rGameBackupTimer)

        Dim rDiscordReconnectTimer As New Timer
        rDiscordReconnectTimer.Interval = 10000
        ' Enabled from AutoConnect at creation, but DiscordReconnect still checks both Discord
        ' flags on every tick.
        rDiscordReconnectTimer.Enabled = Server.Config.Discord.AutoConnect
        rDiscordReconnectTimer.Tag = "RATDISCORDRECONNECT"
        AddHandler rDiscordReconnectTimer.Tick, AddressOf DiscordReconnect
        RATInternalTimers.Add(rDiscordReconnectTimer.Tag, rDiscordReconnectTimer)

        Dim rGeneric1MinTimer As New Timer
        rGeneric1MinTimer.Interval = 60000
        rGeneric1MinTimer.Enabled = True
        rGeneric1MinTimer.Tag = "GENERIC1MINTIMER"
        AddHandler rGeneric1MinTimer.Tick, AddressOf Generic1MinTimer
        RATInternalTimers.Add(rGeneric1MinTimer.Tag, rGeneric1MinTimer)

        Dim rForceStopServer As New Timer
        ' Force stop and restart both poll every 3 seconds once enabled, comparing against
        ' Server.ServerForceStopTime.
        rForceStopServer.Interval = 3000
        rForceStopServer.Enabled = False
        rForceStopServer.Tag = "FORCESTOPSERVER"
        AddHandler rForceStopServer.Tick, AddressOf ForceStopServer
        RATInternalTimers.Add(rForceStopServer.Tag, rForceStopServer)

        Dim rRestartServer As New Timer
        rRestartServer.Interval = 3000
        rRestartServer.Enabled = False
        rRestartServer.Tag = "RESTARTSERVER"
        AddHandler rRestartServer.Tick, AddressOf RestartServer
        RATInternalTimers.Add(rRestartServer.Tag, rRestartServer)

        Dim rWebTokenReset As New Timer
        ' Left off until enabled elsewhere; WebTokenReset keeps ticking once a minute until telnet
        ' is connected.
        rWebTokenReset.Interval = 60000
        rWebTokenReset.Enabled = False
        rWebTokenReset.Tag = "WEBTOKENRESET"
        AddHandler rWebTokenReset.Tick, AddressOf WebTokenReset
        RATInternalTimers.Add(rWebTokenReset.Tag, rWebTokenReset)

        Dim rInvCheck As New Timer
        ' check_inventory_interval is in seconds: 0 turns the check off, any value below 60
        ' (negatives included) is raised to 60 s, and larger values are scaled, e.g. 90 gives
        ' 90000 ms and 30 gives 60000 ms. CDbl throws if the attribute is not numeric.
        If (CDbl(GetGroupAttr("DEFAULT", "check_inventory_interval"))) = 0 Then
            rInvCheck.Interval = 60000
            rInvCheck.Enabled = False
        ElseIf CDbl(GetGroupAttr("DEFAULT", "check_inventory_interval")) < 60 Then
            rInvCheck.Interval = 60000
            rInvCheck.Enabled = True
        Else
            rInvCheck.Interval = CInt(CDbl(GetGroupAttr("DEFAULT", "check_inventory_interval")) * 1000)
            rInvCheck.Enabled = True
        End If

        rInvCheck.Tag = "INVENTORYCHECK"
        AddHandler rInvCheck.Tick, AddressOf InventoryCheck
        RATInternalTimers.Add(rInvCheck.Tag, rInvCheck)

        Dim rInvHistoryCleanup As New Timer
        ' 3600000 ms makes the inventory history cleanup run hourly.
        rInvHistoryCleanup.Interval = 3600000
        rInvHistoryCleanup.Enabled = True
        rInvHistoryCleanup.Tag = "INVHISTORYCLEANUP"
        AddHandler rInvHistoryCleanup.Tick, AddressOf InvHistoryCleanup
        RATInternalTimers.Add(rInvHistoryCleanup.Tag, rInvHistoryCleanup)
    End Sub
    Private Sub InvHistoryCleanup(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper
        CleanupInventoryHistory()

    End Sub
    ''' <summary>
    ''' If telnet is not connected the timer stays on and retries next minute; after one successful
    ''' CreateToken it turns itself off.
    ''' </summary>
    Friend Sub WebTokenReset(sender As Object, e As EventArgs)
        If frmMain.telCon.IsConnected Then
            WD.CreateToken()
            RATInternalTimers("WEBTOKENRESET").Enabled = False
        End If
    End Sub

    Private Sub ForceStopServer(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Each tick checks the server process: if it has stopped, polling ends with a log line; if
        ' it is still running after ServerForceStopTime, polling ends and the stop is forced;
        ' otherwise it waits for the next tick.
        Dim result = Server.IsRunning(Server.Config.ServerExecutableName)
        frmMain.UpdateServerStatusDisplay(result)
        If Not result Then
            RATInternalTimers("FORCESTOPSERVER").Enabled = False
            RATLog("Game server cleanly stopped.")
        ElseIf Now > Server.ServerForceStopTime Then
            RATInternalTimers("FORCESTOPSERVER").Enabled = False
            Server.ForceStopServer()
        End If

    End Sub

    Private Sub RestartServer(sender As Object, e As EventArgs)
        ' With the local server disabled this returns on every tick and leaves the timer running.
        If Not Server.Config.EnableLocalServer Then
            Exit Sub
        End If

        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        Dim result = Server.IsRunning(Server.Config.ServerExecutableName)
        frmMain.UpdateServerStatusDisplay(result)

        ' Same polling as ForceStopServer, but a stopped server is started again and the display
        ' updated with the start result.
        If Not result Then
            RATInternalTimers("RESTARTSERVER").Enabled = False
            RATLog("Server has successfully shutdown, restarting it.")

            frmMain.UpdateServerStatusDisplay(Server.StartServer)
        ElseIf Now > Server.ServerForceStopTime Then
            RATInternalTimers("RESTARTSERVER").Enabled = False
            ' The server is only started again when the forced stop reports success; otherwise the
            ' timer is already off and nothing restarts it here.
            If Server.ForceStopServer Then
                frmMain.UpdateServerStatusDisplay(Server.StartServer)
            End If
        End If

    End Sub
    Private Sub Generic1MinTimer(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Once a minute cooldowns are exported and a "Timer Tick" event is raised with the action
        ' text "GENERIC1MINTIMER".
        cooldown.Export()
        cev.ProcessEvent("Timer Tick", timerAction)
    End Sub
    Private Sub DiscordReconnect(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        Try
            ' Both config flags are checked each tick, so turning Discord off in config stops
            ' reconnects without disabling the timer.
            If Not frmMain.dBot.IsConnected() AndAlso Server.Config.Discord.Enabled AndAlso Server.Config.Discord.AutoConnect Then
                Debug.WriteLine("Discord disconnected, reconnecting")
                frmMain.DiscordConnect()
                frmMain.dBot.SendMessage("", "")
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed so the timer keeps retrying every 10 seconds.
            RATLog("Error in DiscordReconnect: " & ex.Message)
            LogException(ex)
        End Try
    End Sub
    Private Sub RATDelayedStartup(sender As Object, e As EventArgs)
        'initial startup activities that we dont' want to run immediately
        RATInternalTimers("RATSTARTUP").Enabled = False

        If (Server.Config.Discord.Enabled AndAlso Server.Config.Discord.AutoConnect) And 0 Then
            Debug.WriteLine("RAT Discord Startup Delay Auto Connection")
            frmMain.DiscordConnect()
        End If

        ' Server startup work only runs if telnet is already connected at this point.
        If frmMain.telCon.IsConnected Then
            frmMain.ConnectedToServerStartup()
        End If

    End Sub

    'shuts down server after a message countdown minute by minute
    Private Async Sub ServerShutdownCountDownMinutes(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Each one minute tick hands off to the server countdown logic.
        Server.CountDownMinutes()
    End Sub
    'shuts down server after a message countdown seconds by seconds
    Private Async Sub ServerShutdownCountDownSeconds(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Each one second tick hands off to the server countdown logic.
        Server.CountDownSeconds()
    End Sub

    'checks the status of the connections
    Private Async Sub RATStatusChecks(sender As Object, e As EventArgs)
        'main status check
        'see if we are still connected to the game server and to the bot

        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' The telnet check is awaited before the process check updates the status display, so both
        ' run in that order each 10 second tick.
        Await StatusChecks.TelnetConnection(frmMain.telCon)
        frmMain.UpdateServerStatusDisplay(Server.IsRunning(Server.Config.ServerExecutableName))

        'if connected try and get the server state
        If Server.ServerManuallyStopped Then
            'don't do anything
        Else
            ' The running state check is skipped while the server is flagged as manually stopped.
            StatusChecks.ServerRunning(frmMain.telCon)
        End If

    End Sub

    'execute scheduled events triggered on intervals
    Private Async Sub RATScheduledEvents(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Runs once a minute; deciding which events are due is left to CheckForEvent.
        scheduled_events.CheckForEvent()
    End Sub

    'updates player stats based on server uptime
    Private Async Sub RATUpdatePlayerStats(sender As Object, e As EventArgs)
        'update playtimes for all connected players
        If Not frmMain.telCon.IsConnected Then
            ' Stats are only updated while telnet is connected and at least one player is online.
            Exit Sub
        End If

        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        If PlayerGlobals.OnlinePlayers <= 0 Then
            Exit Sub
        End If

        Stats.UpdateStats()

    End Sub

    Private Async Sub RATGetPlayerList(sender As Object, e As EventArgs)
        'main check for which players are online every thirty seconds or so
        If frmMain.telCon.IsConnected Then
            Dim thisTimer As Timer = sender
            Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

            Dim playerList As String
            Try
                ' The player list arrives as JSON text; a top-level value that is not an array
                ' fails the JArray assignment and ends in the Catch below.
                playerList = Await allocs.GetOnlinePlayers()

                Dim playerDataJArray As JArray = JsonConvert.DeserializeObject(playerList)
                ' When parsing yields Nothing, player data is loaded through GetWDPlayers instead.
                If Not IsNothing(playerDataJArray) Then
                    Await Players.UpdatePlayerData_Old(playerDataJArray)
                    ' The group attribute is converted to Boolean here; text that does not convert
                    ' throws and is logged by the Catch.
                    If GetGroupAttr("DEFAULT", "rat_player_positions_csv_enabled") Then
                        WritePlayerPositionsFileCSV()
                    End If
                    If GetGroupAttr("DEFAULT", "rat_player_positions_json_enabled") Then
                        WritePlayerPositionsFileJSON()
                    End If
                Else
                    Await Players.GetWDPlayers()
                End If
            Catch ex As Exception
                RATLog("Unable to retrieve Online Player Data: " & ex.Message)
            End Try
        End If
    End Sub

    Private Async Sub RATGetGameTime(sender As Object, e As EventArgs)
        'main check for gaming time

        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper

        ' Returns only when there are no players and also no telnet connection; either one alone
        ' is enough for the query to run.
        If PlayerGlobals.OnlinePlayers <= 0 And Not frmMain.telCon.IsConnected Then
            'no players online and no telnet connection, do not run this timer!
            Exit Sub
        End If
        Dim getTimeResult As String = Await WD.SendGet("bloodmoon")
        ' SetGameTime fills cev.CurrentGameTime, and the tray text below reads its "FULL" entry.
        SetGameTime(Await WD.GetTimeAndBloodmoon())

        'set the system tray information
        Try
            frmMain.trayIcon.BalloonTipTitle = "RAT 4 Status"
            ' If "FULL" has never been set the lookup throws, and the empty Catch leaves the tray
            ' unchanged.
            frmMain.trayIcon.BalloonTipText = "Game Time: " & cev.CurrentGameTime("FULL") & vbCrLf &
                                              "Players: " & PlayerGlobals.OnlinePlayers & " / " & Server.Config.MaxPlayers
            frmMain.trayIcon.Icon = My.Resources.rat_tray
            If PlayerGlobals.OnlinePlayers <= 0 Or Not frmMain.telCon.IsConnected Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try

    End Sub

    Friend Async Sub SetGameTime(timeResult As String)
        ' Nothing or empty input leaves the previous game time values in place.
        If IsNothing(timeResult) Then
            Exit Sub
        End If

        If timeResult = "" Then
            Exit Sub
        End If

        ' Expects data.gameTime with days, hours and minutes, plus data.bloodmoonActive,
        ' data.nextBloodmoon and data.nextBloodmoonEnd; a missing token gives Nothing and the next
        ' access throws into the Catch.
        Dim GameTimeReturn As JObject = JsonConvert.DeserializeObject(timeResult)

        If IsNothing(GameTimeReturn) Then
            RATLog("Unable to get GameTime, make sure that RAT has access to the bloodmoon WebAPI!")

            Exit Sub
        End If
        Try
            Dim gameTime As JObject = GameTimeReturn.SelectToken("data").SelectToken("gameTime")
            Dim day As String = gameTime("days").ToString
            Dim hour As String = gameTime.SelectToken("hours").ToString
            Dim minute As String = gameTime.SelectToken("minutes").ToString

            ' Pads single digits, so hour 7 and minute 5 on day 12 give "Day 12, 07:05".
            If hour < 10 Then
                hour = "0" & hour
            End If

            If minute < 10 Then
                minute = "0" & minute
            End If

            ' Clearing before Add keeps repeated ticks from hitting duplicate key errors.
            cev.CurrentGameTime.Clear()
            cev.CurrentGameTime.Add("DAY", day)
            cev.CurrentGameTime.Add("HOUR", hour)
            cev.CurrentGameTime.Add("MINUTE", minute)
            cev.CurrentGameTime.Add("FULL", "Day " & day & ", " & hour & ":" & minute)

            frmMain.UpdateGameTime()
            gVars.SetGlobalVar("gametime_full", cev.CurrentGameTime("FULL"))
            gVars.SetGlobalVar("gametime_day", day)
            gVars.SetGlobalVar("gametime_hour", hour)
            gVars.SetGlobalVar("gametime_minute", minute)

            ' The JToken is converted to Boolean; a missing or non-boolean value throws into the
            ' Catch.
            Dim isBloodmoonActive As Boolean = GameTimeReturn.SelectToken("data").SelectToken("bloodmoonActive")
            Dim nextBloodmoon As JObject = GameTimeReturn.SelectToken("data").SelectToken("nextBloodmoon")

            gVars.SetGlobalVar("bloodmoon_now", isBloodmoonActive)
            gVars.SetGlobalVar("bloodmoon_start_days", nextBloodmoon("days").ToString)
            gVars.SetGlobalVar("bloodmoon_start_hours", nextBloodmoon("hours").ToString)
            gVars.SetGlobalVar("bloodmoon_start_minutes", nextBloodmoon("minutes").ToString)

            ' The same variable is reused for the bloodmoon end offsets.
            nextBloodmoon = GameTimeReturn.SelectToken("data").SelectToken("nextBloodmoonEnd")
            gVars.SetGlobalVar("bloodmoon_end_days", nextBloodmoon("days").ToString)
            gVars.SetGlobalVar("bloodmoon_end_hours", nextBloodmoon("hours").ToString)
            gVars.SetGlobalVar("bloodmoon_end_minutes", nextBloodmoon("minutes").ToString)

        Catch ex As Exception
            ' A failure part way through can leave some game time or bloodmoon values already
            ' updated and the rest stale.
            RATLog("(SetGameTime) Error setting ingame time, this is normal if your server is restarting, etc.  You can ignore it but, make sure that RAT has access to the bloodmoon WebAPI!")
            LogException(ex)
            Exit Sub
        End Try


    End Sub

    Private Async Sub InventoryCheck(sender As Object, e As EventArgs)
        Dim thisTimer As Timer = sender
        Dim timerAction As String = thisTimer.Tag.ToString.ToUpper
        ' The inventory check is skipped when no players are online.
        If PlayerGlobals.OnlinePlayers = 0 Then
            Exit Sub
        End If
        Try
            ' RunWorkerAsync throws while the worker is still busy, and the empty Catch turns that
            ' tick into a no-op, so a long check skips intervals.
            frmMain.bgWorker.RunWorkerAsync()
        Catch ex As Exception

        End Try
    End Sub

End Module
End Namespace
