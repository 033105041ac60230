Imports System.IO
Imports System.Net
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Namespace RAT4
Partial Public Class frmSettings

	Private Sub menuReloadSettings_Click(sender As Object, e As EventArgs) Handles menuReloadSettings.Click
		Server.GetServerInfo()
		DisplaySettings()
	End Sub

	Private Sub ShowInstalledBuild() Handles MyBase.Load
		lblBuildID.Text = Server.GetCurrentGameVersion(Server.Config.ServerPath)
	End Sub

#Region "Folder pickers"
	''' <summary>Puts the chosen folder in the box; a cancelled pick leaves the box as it was.</summary>
	Private Sub PickFolder(box As RadTextBox)
		Dim folder As String = Utils.GetFolderPath(box.Text)
		If folder IsNot Nothing Then box.Text = folder
	End Sub

	Private Sub btnSetServerPath_Click(sender As Object, e As EventArgs) Handles btnSetServerPath.Click
		PickFolder(txtServerPath)
	End Sub

	Private Sub btnServerSetUserDataFolder_Click(sender As Object, e As EventArgs) Handles btnServerSetUserDataFolder.Click
		PickFolder(txtServerUserDataFolder)
	End Sub

	Private Sub btnServerInstallPath_Click(sender As Object, e As EventArgs) Handles btnServerInstallPath.Click
		PickFolder(txtServerInstallPath)
	End Sub

	Private Sub btnBackupOutputLocation_Click(sender As Object, e As EventArgs) Handles btnBackupOutputLocation.Click
		PickFolder(txtBackupDestinationPath)
	End Sub

	Private Sub btnCSServerPath_Click(sender As Object, e As EventArgs) Handles btnCSServerPath.Click
		PickFolder(txtCSServerPath)
	End Sub

	Private Sub btnSetSteamCMDPath_Click(sender As Object, e As EventArgs) Handles btnSetSteamCMDPath.Click
		PickFolder(txtSteamCMDPath)
	End Sub

	Private Sub btnCreateServerSetSteamCMDPath_Click(sender As Object, e As EventArgs) Handles btnCreateServerSetSteamCMDPath.Click
		PickFolder(txtCreateServerSteamCMDPath)
	End Sub
#End Region

#Region "Passwords"
	''' <summary>Shows a hidden password, or hides a shown one; the button tells which comes next.</summary>
	Private Sub TogglePassword(box As RadTextBox, btn As RadButton)
		box.UseSystemPasswordChar = Not box.UseSystemPasswordChar
		btn.Text = If(box.UseSystemPasswordChar, "Show", "Hide")
	End Sub

	Private Sub btnShowRemotePassword_Click(sender As Object, e As EventArgs) Handles btnShowRemotePassword.Click
		TogglePassword(txtRemotePassword, btnShowRemotePassword)
	End Sub

	Private Sub btnShowTelnetPassword_Click(sender As Object, e As EventArgs) Handles btnShowTelnetPassword.Click
		TogglePassword(txtTelnetPassword, btnShowTelnetPassword)
	End Sub

	Private Sub btnShowServerPassword_Click(sender As Object, e As EventArgs) Handles btnShowServerPassword.Click
		TogglePassword(txtServerPassword, btnShowServerPassword)
	End Sub

	Private Sub btnCreateServerShowPassword_Click(sender As Object, e As EventArgs) Handles btnCreateServerShowPassword.Click
		TogglePassword(txtCSServerPassword, btnCreateServerShowPassword)
		txtCSTelnetPassword.UseSystemPasswordChar = txtCSServerPassword.UseSystemPasswordChar
	End Sub
#End Region

#Region "Server config file and start file"
	''' <summary>Reads a serverconfig.xml into the settings shown; Save keeps them.</summary>
	Private Sub btnImportServerConfigFile_Click(sender As Object, e As EventArgs) Handles btnImportServerConfigFile.Click
		ofdMain.Filter = "Server config (*.xml)|*.xml"
		If ofdMain.ShowDialog() <> DialogResult.OK Then Exit Sub
		If serverConfigFile.ReadServerConfigFile(ofdMain.FileName) Is Nothing Then
			RadMessageBox.Show(Me, "Unable to read " & ofdMain.FileName & ", see the RAT log.", "Import Server Config", MessageBoxButtons.OK, RadMessageIcon.Error)
			Exit Sub
		End If
		DisplaySettings()
		RadMessageBox.Show(Me, "Server config imported, click Save to keep it.", "Import Server Config", MessageBoxButtons.OK, RadMessageIcon.Info)
	End Sub

	''' <summary>Writes the saved settings into a copy of the server's own serverconfig.xml.</summary>
	Private Sub btnExportServerConfigFile_Click(sender As Object, e As EventArgs) Handles btnExportServerConfigFile.Click
		sfdMain.Filter = "Server config (*.xml)|*.xml"
		sfdMain.FileName = Server.Config.ServerConfigFilename
		If sfdMain.ShowDialog() <> DialogResult.OK Then Exit Sub
		serverConfigFile.WriteServerConfigFile(Nothing, Nothing, sfdMain.FileName)
	End Sub

	Private Sub btnImportRATStartup_Click(sender As Object, e As EventArgs) Handles btnImportRATStartup.Click
		If ofdMain.ShowDialog() = DialogResult.OK Then txtCustomServerStartup.Text = File.ReadAllText(ofdMain.FileName)
	End Sub

	Private Sub btnExportRATStartup_Click(sender As Object, e As EventArgs) Handles btnExportRATStartup.Click
		sfdMain.FileName = "rat_server_start.bat"
		If sfdMain.ShowDialog() = DialogResult.OK Then File.WriteAllText(sfdMain.FileName, txtCustomServerStartup.Text)
	End Sub
#End Region

#Region "Game worlds, web token, Allocs"
	Private Sub btnRefreshGameWorlds_Click(sender As Object, e As EventArgs) Handles btnRefreshGameWorlds.Click
		GetGameWorlds(cmbGameWorldName)
		GetGameNames()
	End Sub

	Private Sub cmbGameWorldName_SelectedIndexChanged() Handles cmbGameWorldName.SelectedIndexChanged
		GetGameNames()
	End Sub

	Private Sub btnResetWDToken_Click(sender As Object, e As EventArgs) Handles btnResetWDToken.Click
		WD.ResetToken()
	End Sub

	Private Sub btnInstallAllocsMod_Click(sender As Object, e As EventArgs) Handles btnInstallAllocsMod.Click
		allocs.InstallAllocs(Server.Config.ServerPath, True)
	End Sub

	Private Sub lblAllocsDownload_Click(sender As Object, e As EventArgs) Handles lblAllocsDownload.Click
		System.Diagnostics.Process.Start("https://github.com/AllocsFixes/AllocsFixes/")
	End Sub
#End Region

#Region "SteamCMD and game server install"
	''' <summary>
	''' Downloads SteamCMD into a chosen folder and unpacks it there, then shows the folder in the
	''' box.
	''' </summary>
	Private Sub InstallSteamCMD(box As RadTextBox)
		Dim folder As String = Utils.GetFolderPath(box.Text)
		If folder Is Nothing Then Exit Sub
		Dim zip As String = folder & "\steamcmd.zip"
		Try
			Using wc As New WebClient
				wc.DownloadFile("https://steamcdn-a.akamaihd.net/client/installer/steamcmd.zip", zip)
			End Using
		Catch ex As Exception
			RadMessageBox.Show(Me, "Unable to download SteamCMD: " & ex.Message, "Install SteamCMD", MessageBoxButtons.OK, RadMessageIcon.Error)
			Exit Sub
		End Try
		If Utils.unTAR(zip, folder) Then box.Text = folder
	End Sub

	Private Sub btnSteamCMDInstall_Click(sender As Object, e As EventArgs) Handles btnSteamCMDInstall.Click
		InstallSteamCMD(txtSteamCMDPath)
	End Sub

	Private Sub btnCreateServerInstallSteamCMD_Click(sender As Object, e As EventArgs) Handles btnCreateServerInstallSteamCMD.Click
		InstallSteamCMD(txtCreateServerSteamCMDPath)
	End Sub

	Private Sub btnServerForceUpdate_Click(sender As Object, e As EventArgs) Handles btnServerForceUpdate.Click
		If Server.Install(txtServerInstallPath.Text, True, "", txtSteamCMDPath.Text) Then
			RadMessageBox.Show(Me, "The game server files are installed and up to date.", "Force Update", MessageBoxButtons.OK, RadMessageIcon.Info)
		End If
		lblBuildID.Text = Server.GetCurrentGameVersion(txtServerInstallPath.Text)
	End Sub

	Private Sub btnServerCheckForUpdate_Click(sender As Object, e As EventArgs) Handles btnServerCheckForUpdate.Click
		Server.CheckForGameUpdate(txtServerInstallPath.Text, Nothing, Server.Config.SteamCmdGameVersion, txtSteamCMDPath.Text, True)
		lblBuildID.Text = Server.GetCurrentGameVersion(txtServerInstallPath.Text)
	End Sub
#End Region

#Region "Backups"
	Private Sub swBackupCompressionEnabled_Click(sender As Object, e As EventArgs) Handles swBackupCompressionEnabled.Click
		cmbBackupCompressionType.Enabled = swBackupCompressionEnabled.Value
		getBackupFiles(swBackupCompressionEnabled.Value)
	End Sub

	Private Sub RadButton2_Click(sender As Object, e As EventArgs) Handles RadButton2.Click
		getBackupFiles(swBackupCompressionEnabled.Value)
	End Sub

	Private Async Sub btnBackupNow_Click(sender As Object, e As EventArgs) Handles btnBackupNow.Click
		btnBackupNow.Enabled = False
		If Await modBackups.Start() Then lblLastBackupTime.Text = DateTime.Now.ToString("yyyy-MM-dd @ HH:mm:ss")
		btnBackupNow.Enabled = True
		getBackupFiles(Server.Config.Backup.CompressionEnabled)
	End Sub

	Private Sub btnBackupRestore_Click(sender As Object, e As EventArgs) Handles btnBackupRestore.Click
		FrmRestoreFromBackup.ShowDialog(Me)
	End Sub

	Private Sub lstBackups_DoubleClick(sender As Object, e As EventArgs) Handles lstBackups.DoubleClick
		FrmRestoreFromBackup.ShowDialog(Me)
	End Sub

	Private Sub btnArchiveInactivePlayers_Click(sender As Object, e As EventArgs) Handles btnArchiveInactivePlayers.Click
		Dim count As Integer = Players.ArchiveInactivePlayers(nudArchiveInactivePlayerDays.Value)
		RadMessageBox.Show(Me, count & " inactive players archived.", "Archive Inactive Players", MessageBoxButtons.OK, RadMessageIcon.Info)
	End Sub
#End Region

	''' <summary>
	''' Connects a bot of its own with the saved token, with the *_test handlers, and shows what came
	''' up: the gateway and the Discord server lights turn green as each connects.
	''' </summary>
	Private Async Sub btnDiscordTestConnection_Click(sender As Object, e As EventArgs) Handles btnDiscordTestConnection.Click
		DiscordTestComplete = False
		DiscordTestSuccess = False
		lblDiscordGatewayConnection.Image = ilMain.Images("RedLight.png")
		lblDiscordServerConnection.Image = ilMain.Images("RedLight.png")
		dBot = New _discord3
		AddHandler dBot.Client.Connected, AddressOf DiscordConnected_test
		AddHandler dBot.Client.GuildAvailable, AddressOf iDiscordGuildAvailable_test
		AddHandler dBot.Client.GuildUnavailable, AddressOf iDiscordGuildUnavailable_test
		AddHandler dBot.Client.MessageReceived, AddressOf iDiscordMessage_test
		Await dBot.Connect()
		Dim waitUntil As DateTime = Now.AddSeconds(15)
		While Not DiscordTestComplete AndAlso Now < waitUntil
			Await Task.Delay(250)
		End While
		Await dBot.Disconnect()
		RadMessageBox.Show(Me, If(DiscordTestSuccess, "The bot connected to your Discord server.", "The bot could not connect, check the bot token."), "Discord Test Connection", MessageBoxButtons.OK, If(DiscordTestSuccess, RadMessageIcon.Info, RadMessageIcon.Error))
	End Sub

End Class
End Namespace
