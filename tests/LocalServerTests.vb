Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' The local game server, installed by the SteamCMD stand-in: install and update, start from the
''' toolbar, stop over telnet, the shutdown countdown, cancel, restart, force stop, keep-alive, and
''' a new RAT instance.
''' </summary>
Public Class LocalServerTests
	Implements IDisposable

	Private ReadOnly Saved As Server._config
	Private ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "rat_local_" & Guid.NewGuid.ToString("N"))
	Private Steam As String

	Private Shared ReadOnly Property Main As frmMain
		Get
			Return StartProgram()
		End Get
	End Property

	Public Sub New()
		Done(Server.Disconnect(Main.telCon))
		Saved = Server.GetServerInfo()
		Server.GetServerInfo() ' the test changes this copy; Saved puts the stored settings back
		Directory.CreateDirectory(Work)
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		If Server.IsRunning() Then Server.ForceStopServer()
		Done(Server.Disconnect(Main.telCon))
		Server.Save(Saved)
	End Sub

	''' <summary>The built SteamCMD stand-in, with its depot and branches.txt.</summary>
	Friend Shared ReadOnly SteamCmdBuild As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/SteamCMD/bin/Debug/net48"))

	''' <summary>
	''' A server installed through a copy of the SteamCMD stand-in (its branches.txt is the test's to
	''' edit), set up as the local server on free ports.
	''' </summary>
	Private Function NewServer() As String
		Steam = Path.Combine(Work, "steamcmd")
		Utils.CopyDirectory(SteamCmdBuild, Steam)
		Dim srv As String = Path.Combine(Work, "server")
		Server.Config.ServerPath = srv
		Assert.True(Server.Install(srv, False, "", Steam))
		Dim port As Integer = FreePort()
		With Server.Config
			.EnableLocalServer = True
			.ServerPath = srv
			.SteamCmdPath = Steam
			.WriteServerConfigOnStart = True
			.KeepAlive = False
			.TelnetPort = port
			.TelnetPassword = "pw"
			.WDPort = FreePort()
			.RemoteHost = "127.0.0.1"
			.RemotePort = port
			.RemotePassword = "pw"
			.ServerShutdownWaitTime = 20
		End With
		Server.ServerManuallyStopped = False
		Return srv
	End Function

	Private Shared Function ServerLog(srv As String) As String
		Return String.Concat(Directory.GetFiles(Path.Combine(srv, "logs")).Select(Function(f) File.ReadAllText(f)))
	End Function

	Private Shared Sub Connect()
		Assert.True(Done(Server.Connect(Main.telCon)).Result)
	End Sub

	Private Sub StartAndConnect()
		Assert.True(Server.StartServer())
		Connect()
	End Sub

	<Fact>
	Public Sub InstallTakesTheChosenBranchAndCheckForUpdateInstallsOnlyANewerBuild()
		Dim srv = NewServer()
		Assert.True(File.Exists(Path.Combine(srv, "7DaysToDieServer.exe")))
		Assert.Equal("1001", Server.GetCurrentGameVersion(srv))
		' Each install first backs up serverconfig.xml, under a name of its second.
		Dim backups = Function() Directory.GetFiles(srv, "serverconfig.xml_*")
		Server.CheckForGameUpdate(srv, Nothing, "Release", Steam, False)
		Assert.Empty(backups())
		File.WriteAllText(Path.Combine(Steam, "branches.txt"), "public 1005" & vbLf & "latest_experimental 1009" & vbLf)
		Server.CheckForGameUpdate(srv, Nothing, "Release", Steam, False)
		Assert.Equal("1005", Server.GetCurrentGameVersion(srv))
		File.Delete(backups().Single) ' the next install may fall in the same second
		Server.Config.SteamCmdGameVersion = "Latest Experimental"
		Assert.True(Server.Install(srv, False, "", Steam))
		Assert.Equal("1009", Server.GetCurrentGameVersion(srv))
		Assert.Equal("0", Server.GetCurrentGameVersion(Work))
	End Sub

	<Fact>
	Public Sub CreateServerWizardInstallsStartsAndConnectsTheServerAndShowsItsWorldAndGame()
		Steam = Path.Combine(Work, "steamcmd")
		Utils.CopyDirectory(SteamCmdBuild, Steam)
		Dim f As New frmSettings ' as frmMain opens it when the user answers Yes to create a server
		f.pvSettingsTopNav.SelectedPage = f.settingsLocalServerTab
		f.pvSettingsLeftNav.SelectedPage = f.pvCreateServer
		f.Show()
		Try
			f.txtCreateServerSteamCMDPath.Text = Steam
			f.txtCSServerPath.Text = Path.Combine(Work, "server")
			f.txtCSServerPort.Text = FreePort()
			f.txtCSTelnetPort.Text = FreePort()
			f.txtCSTelnetPassword.Text = "wizard"
			f.txtCSSaveGameName.Text = "WizardGame"
			f.txtCSWorldGenSeed.Text = "WizardSeed"
			f.txtWDPort.Text = FreePort()
			f.txtServerUserDataFolder.Text = Path.Combine(Work, "userdata")
			Dim boxes = Answering(DialogResult.OK, Sub()
													   f.btnCSCreateServer.PerformClick()
													   WaitFor(Function() Main.telCon.IsConnected, 60)
												   End Sub)
			Assert.Contains("Completed Server Setup", boxes)
			Assert.True(File.Exists(Path.Combine(Work, "server", "7DaysToDieServer.exe")))
			Assert.True(Server.IsRunning())
			Assert.Equal({"WizardSeed", "WizardGame"}, {f.cmbGameWorldName.Text, f.cmbServerGameName.Text})
			Assert.Equal({"WizardSeed", "WizardGame"}, {Server.Config.GameWorld, Server.Config.GameName})
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub ToolbarStartWritesServerConfigShowsRunningAndStopShutsDownOverTelnet()
		Dim srv = NewServer()
		Server.Config.ServerName = "Started By RAT"
		Main.cbarStartServer.PerformClick()
		Assert.True(Server.IsRunning())
		Assert.Equal("STARTED", Server.Config.Current.Status)
		Assert.Contains("value=""Started By RAT""", File.ReadAllText(Path.Combine(srv, "serverconfig.xml")))
		Server.Config.Current.ProcessId = Nothing
		Assert.True(Server.IsRunning(), "found again by its executable once the recorded id is gone")
		Connect()
		Server.StopServer(Main.telCon)
		WaitFor(Function() Not Server.IsRunning(), 20)
		Assert.Equal("STOPPED", Server.Config.Current.Status)
		Assert.Contains("Shutting down the server", ServerLog(srv))
	End Sub

	<Fact>
	Public Sub TheCustomStartFileStartsTheServerWhenChosen()
		Dim srv = NewServer()
		' The file goes into the server path set in this session; on Linux it is a script.
		Assert.True(Server.WriteCustomStartFile($"#!/bin/sh{vbLf}exec mono 7DaysToDieServer.exe -telnetport={Server.Config.TelnetPort} -webport={Server.Config.WDPort} -password=pw -logfile logs/custom.txt{vbLf}"))
		Process.Start("chmod", "+x " & Path.Combine(srv, "rat_server_start.bat")).WaitForExit()
		My.Settings.UseCustomServerStartup = True
		Try
			Assert.True(Server.StartServer())
			Connect()
			Assert.True(File.Exists(Path.Combine(srv, "logs", "custom.txt")))
		Finally
			My.Settings.UseCustomServerStartup = False
		End Try
	End Sub

	<Fact>
	Public Sub CountdownSaysTheMinutesAndSecondsThenShutsTheServerDown()
		Dim srv = NewServer()
		StartAndConnect()
		Dim minuteTimer = timers.RATInternalTimers("RATSERVERSHUTDOWNMINUTES")
		minuteTimer.Interval = 300
		Try
			Server.BeginServerShutdownCountDown(1, 2, False)
			WaitFor(Function() Not Server.IsRunning(), 30)
		Finally
			minuteTimer.Interval = 60000
		End Try
		Dim log As String = ServerLog(srv)
		Assert.Contains("shuts down in 1 minute(s)", log)
		Assert.Contains("shuts down in 2 second(s)", log)
		Assert.Contains("shuts down in 1 second(s)", log)
		Assert.DoesNotContain("shuts down in 0 ", log)
		Assert.DoesNotContain("shuts down in 3 ", log)
		Assert.False(Server.ServerCountDownInProgress)
		Assert.False(timers.RATInternalTimers("RESTARTSERVER").Enabled)
	End Sub

	<Fact>
	Public Sub CancelStopsTheCountdownAndRestartBringsTheServerBack()
		NewServer()
		StartAndConnect()
		SetEvents({"Server Shutdown Canceled", "", ".SVAR:canceled:yes"})
		Server.BeginServerShutdownCountDown(5, 10, True)
		script.ProcessEventScript(New cev._event With {.Name = "cancel", .Script = ".CANCELSHUTDOWN"})
		WaitFor(Function() Not Server.ServerCountDownInProgress AndAlso CStr(cev.GetEventVar("canceled")) = "yes", 10)
		SetEvents()
		Assert.False(timers.RATInternalTimers("RATSERVERSHUTDOWNMINUTES").Enabled)
		Assert.True(Server.IsRunning())
		Dim firstId As String = Server.Config.Current.ProcessId
		Server.ServerShutdown(True)
		WaitFor(Function() Server.IsRunning() AndAlso Server.Config.Current.ProcessId <> firstId, 40)
	End Sub

	<Fact>
	Public Sub ForceStopKillsTheServerAndKeepAliveStartsItAgain()
		NewServer()
		Assert.True(Server.StartServer())
		Dim firstId As String = Server.Config.Current.ProcessId
		Assert.True(Server.ForceStopServer())
		WaitFor(Function() Not Server.IsRunning(), 10)
		Server.Config.KeepAlive = True
		WaitFor(Function() Server.IsRunning() AndAlso Server.Config.Current.ProcessId <> firstId, 40)
	End Sub

	<Fact>
	Public Sub NewRATInstanceCopiesTheCleanDBAndTheServerAndItsShortcutPassesTheDB()
		Dim srv = NewServer()
		Dim f As New FrmRATInstance
		f.Show()
		Dim newDB As String = Path.Combine(Work, "instance.db")
		Dim name As String = "RAT instance " & Guid.NewGuid.ToString("N")
		f.txtGameServerPath.Text = srv
		f.txtNewDBPath.Text = newDB
		f.txtDesktopShortcutName.Text = name
		' The user first forgets the destination, then gives it and creates again.
		f.txtDestinationGameServerFolder.Text = ""
		Answering(DialogResult.OK, Sub() f.btnCreateInstance.PerformClick())
		f.txtDestinationGameServerFolder.Text = Path.Combine(Work, "instance")
		Answering(DialogResult.OK, Sub() f.btnCreateInstance.PerformClick())
		Assert.Contains("Your new RAT, RAT DB and Game Server are now available", f.txtRATInstanceLog.Text)
		f.Close()
		Assert.Equal(New FileInfo(Path.Combine(Utils.GetRATDataFolder(), "7d2d_rat4_clean.db")).Length, New FileInfo(newDB).Length)
		Assert.True(File.Exists(Path.Combine(Work, "instance", "7DaysToDieServer_" & f.timestamp & " .exe")))
		Dim shortcut As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), name & ".lnk")
		Try
			Assert.Contains("-db=""" & newDB & """", File.ReadAllText(shortcut))
		Finally
			File.Delete(shortcut)
		End Try
	End Sub

	<Fact>
	Public Sub AServerRunningFromAnotherFolderIsNotTakenForThisOne()
		Dim other As New StandIn
		other.Start()
		Try
			Server.Config.ServerPath = Work
			Server.Config.ServerExecutableName = "GameServer.exe"
			Assert.False(Server.IsRunning())
		Finally
			other.Stop()
		End Try
	End Sub

	<Fact>
	Public Sub AScheduledRemoteRestartShutsTheRemoteServerDown()
		Dim remote As New StandIn
		remote.Start()
		With Server.Config
			.EnableLocalServer = False
			.RemoteHost = "127.0.0.1"
			.RemotePort = remote.TelnetPort
			.RemotePassword = "secret"
			.WDPort = remote.WebPort
		End With
		Connect()
		Dim due As New Telerik.WinControls.UI.Appointment(Now, TimeSpan.FromMinutes(1), "Restart", "MINUTES=0") With {.ResourceId = New Telerik.WinControls.UI.EventId("Remote Server Restart")}
		Main.SEvents.Appointments.Add(due)
		Try
			scheduled_events.CheckForEvent()
			WaitFor(Function() remote.Said("Shutting down the server"), 30)
		Finally
			Main.SEvents.Appointments.Remove(due)
			remote.Stop()
		End Try
	End Sub

End Class
