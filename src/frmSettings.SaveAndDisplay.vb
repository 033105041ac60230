' Moves settings between the settings form's controls and two stores: the application's
' My.Settings and the shared Server.Config object. DisplaySettings fills the controls when the
' form loads, and SaveSettings copies them back and persists them. SaveSettings also pushes the
' backup and Discord reconnect values into the named RATInternalTimers entries. It then saves the
' config, refreshes server info and the main toolbar, and can rewrite the custom startup file. The
' two protocol helpers convert between the comma-separated stored form and the
' semicolon-terminated form the dropdown shows. Many combos store their SelectedIndex, so a
' combo's item order and the config's numeric values depend on each other.
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Discord
Imports RAT4

Namespace RAT4
Partial Public Class frmSettings
	Inherits Telerik.WinControls.UI.RadForm

	''' <summary>
	''' Set by the caller before the form loads; frmSettings_Load compares it without regard to case
	''' to pick the first tab shown. Nothing or an unmatched value leaves the default page selected.
	''' </summary>
	Public Property ShowSettingsPage As String
	''' <summary>
	''' My.Settings.Reload runs after SaveSettings has already called My.Settings.Save, so it
	''' re-reads the values that were just persisted and throws away no pending edits.
	''' </summary>
	Private Sub menuSettingsSave_Click(sender As Object, e As EventArgs) Handles menuSettingsSave.Click
		SaveSettings()
		My.Settings.Reload()
	End Sub

	''' <summary>
	''' Turns the dropdown's "A;B;" form into the stored "A,B" form. Replacing one character with
	''' another keeps the length, so Substring(0, Length - 1) on the replaced string drops exactly
	''' the final character, the trailing separator.
	''' </summary>
	Private Function SaveDisabledProtocols() As String
		If ddDisabledProtocols.Text = "" Then
			Return ""
		Else
			' Worked example: "A;B;" becomes "A,B,", and cutting to length 3 gives "A,B". A lone
			' ";" (what GetDisabledProtocols makes from an empty value) becomes "" because the
			' substring length is 0.
			Return ddDisabledProtocols.Text.Replace(";", ",").Substring(0, ddDisabledProtocols.Text.Length - 1)
		End If
	End Function
	''' <summary>
	''' Inverse of SaveDisabledProtocols: "A,B" becomes "A;B;", and an empty stored value becomes
	''' ";", which saves back as "", so the value survives a round trip.
	''' </summary>
	Private Function GetDisabledProtocols(tempProtocols As String) As String
		Return tempProtocols.Replace(",", ";") & ";"
	End Function
	''' <summary>
	''' Order matters. Application preferences are saved and the language is applied first. Then
	''' every Server.Config field and the timers are updated, and only then is the config written
	''' and dependent UI refreshed. Passing showPrompt False suppresses the confirmation box for
	''' silent saves.
	''' </summary>
	Private Sub SaveSettings(Optional showPrompt As Boolean = True)
		'RAT Settings
		My.Settings.Language = ddLanguage.Text
		My.Settings.PromptOnRatClose = swPromptOnRatClose.Value
		My.Settings.MinimizeToTray = chkRATMinimizeToTray.Checked
		My.Settings.TrayBalloon = chkRATTrayPopup.Checked
		My.Settings.MinimizeOnClose = chkRATMinimizeOnClose.Checked
		My.Settings.ResetWebTokenOnConnect = swLocalServerResetWebtokenOnConnect.Value
		My.Settings.UseCustomServerStartup = chkUseCustomStartup.Checked
		' My.Settings is persisted before the language switch and before any server-config work,
		' so these preferences are kept even if a later step throws.
		My.Settings.Save()
		SetCurrentLanguage(My.Settings.Language)
		' Every assignment below writes to the shared Server.Config object in memory. Nothing
		' reaches disk until Server.Save runs after the With block.
		With Server.Config
			.DisplayName = txtDisplayName.Text
			.RemoteHost = txtRemoteHost.Text
			.RemotePort = txtRemotePort.Text
			.RemotePassword = txtRemotePassword.Text
			.RemoteConnectionCommands = txtRemoteOnConnectionCommands.Text
			.RemoteAutoConnect = swRemoteAutoReconnect.Value
			.RemoteSettingsOverride = swRemoteOverride.Value
			.RemoteConnectTimeout = nudConnectTimeout.Value
			' The same switch also feeds My.Settings.ResetWebTokenOnConnect above, so both stores
			' always receive the same value on save.
			.ResetWebtokenOnConnect = swLocalServerResetWebtokenOnConnect.Value
			.EnableLocalServer = swLocalServerEnabled.Value
			.StartupTelnetConnectionDelay = txtStartUpConnectionDelay.Text
			.ServerPath = txtServerPath.Text
			.ServerExecutableName = txtServerExecutableName.Text
			.ServerConfigFilename = txtServerConfigFilename.Text
			.UserDataFolder = txtServerUserDataFolder.Text
			.ServerParams = txtServerParams.Text
			.KeepAlive = swLocalServerKeepAlive.Value
			.WriteServerConfigOnStart = swLocalServerWriteServerConfigOnStart.Value
			' Combos assigned by SelectedIndex store a position, not text. Reordering or inserting
			' items in such a combo changes what number is saved, and DisplaySettings restores by
			' that same position.
			.ServerVisibility = cmbServerVisibility.SelectedIndex
			.ServerPort = txtServerPort.Text
			.ServerName = txtServerName.Text
			.ServerPassword = txtServerPassword.Text
			.WebsiteUrl = txtServerWebsiteURL.Text
			.Description = txtServerDescription.Text
			.TelnetEnabled = swTelnetEnabled.Value
			.TelnetPort = txtTelnetPort.Text
			.TelnetPassword = txtTelnetPassword.Text
			.TelnetMaxFailedConnectionAttempts = nudTelnetMaxConnectionAttempts.Value
			.TelnetFailedConnectionsBlockTime = nudTelnetBlockFailedConnectionsFor.Value
			.ShowTerminalWindow = swTelnetShowTerminalWindow.Value
			.WDEnabled = swWDEnabled.Value
			.WDPort = txtWDPort.Text
			.WDUrl = txtWDURL.Text
			.Region = cmbServerRegion.Text
			.GameWorld = cmbGameWorldName.Text
			.GameName = cmbServerGameName.Text
			.WorldGenSeed = txtServerWorldGenSeed.Text
			.WorldGenSize = nudServerWorldGenSize.Value
			.GameMode = cmbServerGameMode.Text
			.GameDifficulty = cmbServerDifficulty.SelectedIndex
			.MaxWorldTransferSpeed = nudServerMaxWorldTranferSpeed.Value
			.MaxAllowedViewDistance = nudServerMaxAllowedViewDistance.Value
			.BuildCreateMode = swServerCreateMode.Value
			.MaxPlayers = nudServerPlayerCount.Value
			.PersistentPlayerProfiles = swServerPersistentPlayerProfiles.Value
			.PlayerSafeZoneLevel = nudServerPlayerSafeZoneLevel.Value
			.PlayerSafeZoneHours = nudServerPlayerSafeZoneHours.Value
			.DayNightLength = nudServerDayLength.Value
			.DaylightLength = nudServerDaylightLength.Value
			.PkMode = cmbServerPKMode.SelectedIndex
			.AdminFilename = txtServerAdminFilename.Text
			.EacEnabled = swServerEACEnabled.Value
			.AirDropHours = nudServerAirDropHours.Value
			.AirDropMarker = swServerAirDropMarker.Value
			.ServerLoginConfirmationText = txtServerLoginConfirmation.Text

			' Converted through SaveDisabledProtocols so the config holds the comma-separated form
			' rather than the dropdown's semicolon-terminated text.
			.ServerDisabledProtocols = SaveDisabledProtocols()

			.DynamicMeshEnabled = swServerDynamicMeshEnabled.Value
			.DynamicMeshLandClaimOnly = swServerDynamicMeshLandClaimOnly.Value
			.DynamicMeshLandClaimBuffer = nudServerDynamicMeshLandClaimBuffer.Value
			.DynamicMeshMaxItemCache = nudServerDynamicMeshMaxItemCache.Value

			.TwitchServerPermission = nudServerTwitchPermission.Value
			.TwitchBloodMoonAllowed = swServerTwitchBloodMoonAllowed.Value

			.IgnoreEOSSanctions = swIgnoreEOSSanctions.Value
			.EnableMapRendering = swServerEnableMapRendering.Value
			.MaxQueuedMeshLayers = swServerMaxQueuedMeshLayers.Value
			.MaxChunkAge = swServerMaxChunkAge.Value
			.SaveDataLimit = swServerSaveDataLimit.Value

			.EnemySpawnMode = swServerEnemySpawn.Value
			.EnemyDifficulty = cmbServerEnemyDifficulty.SelectedIndex
			.DropOnDeath = cmbServerDropOnDeath.SelectedIndex
			.DropOnQuit = cmbServerDropOnQuit.SelectedIndex
			.LootAbundance = nudServerLootAbundance.Value
			.LootRespawnDays = nudServerLootRespawn.Value
			.MaxZombies = nudServerMaxZombies.Value
			.MaxAnimals = nudServerMaxAnimals.Value
			.BloodmoonEnemyCount = nudServerBloodmoonMaxEnemyCount.Value
			.BloodmoonFrequency = nudServerBloodmoonFrequency.Value
			.BloodmoonDeviation = nudServerBloodmoonDeviation.Value
			.BloodmoonWarning = nudServerBloodmoonWarning.Value
			.BedrollExpiryTime = nudServerBedrollExpiryTime.Value
			.BedrollDeadZoneSize = nudServerBedrollDeadZoneSize.Value
			.PartySharedXPRange = nudServerPartyXPRange.Value

			.MaxUncoveredPlayerMapChunks = nudServerMaxUncoveredPlayerMapChunks.Value


			.HideCommandExecutionLog = cmbServerCommandExecutionLogDisplay.SelectedIndex
			.ZombieSpeedNormal = cmbZombieSpeedNormal.SelectedIndex
			.ZombieSpeedNight = cmbZombieSpeedNight.SelectedIndex
			.ZombieSpeedFeral = cmbZombieSpeedFeral.SelectedIndex
			.ZombieSpeedBloodmoon = cmbZombieSpeedBloodmoon.SelectedIndex
			.FeralSense = cmbFeralSense.SelectedIndex
			.BlockDamagePlayer = nudServerBlockDamagePlayer.Value
			.BlockDamageAI = nudServerBlockDamageAI.Value
			.BlockDamageAIBloodmoon = nudServerBlockDamageAIBloodmoon.Value
			.PlayerXPMultiplier = nudServerPlayerXPMultiplier.Value
			.ClaimMaxPerPlayer = nudServerClaimMaxPerPlayer.Value
			.LandClaimSize = nudServerClaimSize.Value
			.LandClaimDeadZone = nudServerClaimDeadZone.Value
			.LandClaimExpiryTime = nudServerClaimExpiryTime.Value
			.LandClaimDecayMode = cmbServerClaimDecayMode.SelectedIndex
			.LandClaimOnlineDurability = nudServerClaimOnlineDurability.Value
			.LandClaimOfflineDurability = nudServerClaimOfflineDurability.Value
			.QuestProgressionDailyLimit = nudServerQuestProgressionDailyLimit.Value

			.SteamCmdPath = txtSteamCMDPath.Text
			.SteamCmdGameVersion = cmbSteamCMDGameVersion.Text
			.SteamCmdCustomGameVersion = txtSteamCMDCustomGameVersion.Text
			' The Discord, Backup and ArchivePlayers groups are nested objects on Server.Config,
			' so their values are saved together with the parent config.
			.Discord.Enabled = tsDiscordEnableBot.Value
			.Discord.AutoConnect = tsDiscordAutoConnect.Value
			.Discord.BotName = txtDiscordBotName.Text
			.Discord.BotToken = txtDiscordBotToken.Text

			.Backup.Enabled = swBackupEnabled.Value
			.Backup.CompressionEnabled = swBackupCompressionEnabled.Value
			.Backup.CompressionType = cmbBackupCompressionType.SelectedIndex
			.Backup.OutputLocation = txtBackupDestinationPath.Text
			.Backup.Interval = nudBackupInterval.Value
			.Backup.DeleteOldEnabled = swBackupDeleteEnabled.Value
			.Backup.KeepLastBackups = nudBackupKeepMax.Value
			.ArchivePlayers.Enabled = swArchiveInactivePlayers.Value
			.ArchivePlayers.Days = nudArchiveInactivePlayerDays.Value

			' The timers are reconfigured right away, so a changed backup or reconnect setting
			' takes effect without restarting.
			RATInternalTimers("RATGAMEBACKUP").Enabled = .Backup.Enabled
			' The stored interval is scaled by 60000, so a value of 15 gives 900000. The form
			' value is therefore treated as minutes when the timer counts milliseconds.
			RATInternalTimers("RATGAMEBACKUP").Interval = .Backup.Interval * 60000
			RATInternalTimers("RATDISCORDRECONNECT").Enabled = .Discord.AutoConnect

		End With
		' Writes the fully updated config. GetServerInfo and SetToolBarItemStatus run after it so
		' they see the new values.
		Server.Save(Server.Config)
		Server.GetServerInfo()
		frmMain.SetToolBarItemStatus()
		' The custom startup text is written only while the local server is enabled. Otherwise
		' edits in txtCustomServerStartup are not persisted by this save.
		If Server.Config.EnableLocalServer = True Then Server.WriteCustomStartFile(txtCustomServerStartup.Text)
		If showPrompt = True Then MsgBox("Settings Saved", vbInformation, "Save Settings")
	End Sub
	''' <summary>
	''' Mirror of SaveSettings that reads from My.Settings and Server.Config into the controls. It
	''' also fills several create-server controls that SaveSettings never reads back, so those are
	''' display-only from this method's point of view.
	''' </summary>
	Private Sub DisplaySettings()
		ddLanguage.Text = My.Settings.Language
		swPromptOnRatClose.Value = My.Settings.PromptOnRatClose
		' The language is applied right after the language field is set, before the rest of the
		' controls are filled.
		SetCurrentLanguage(My.Settings.Language)
		chkRATMinimizeToTray.Checked = My.Settings.MinimizeToTray
		chkRATTrayPopup.Checked = My.Settings.TrayBalloon
		chkRATMinimizeOnClose.Checked = My.Settings.MinimizeOnClose
		' This switch is set again from Server.Config.ResetWebtokenOnConnect further down, so the
		' config value is the one shown when the two stores differ.
		swLocalServerResetWebtokenOnConnect.Value = My.Settings.ResetWebTokenOnConnect
		chkUseCustomStartup.Checked = My.Settings.UseCustomServerStartup
		With Server.Config
			txtDisplayName.Text = .DisplayName
			txtRemoteHost.Text = .RemoteHost
			txtRemotePort.Text = .RemotePort
			txtRemotePassword.Text = .RemotePassword
			txtRemoteOnConnectionCommands.Text = .RemoteConnectionCommands
			swRemoteAutoReconnect.Value = .RemoteAutoConnect
			swRemoteOverride.Value = .RemoteSettingsOverride
			nudConnectTimeout.Value = .RemoteConnectTimeout
			swLocalServerResetWebtokenOnConnect.Value = .ResetWebtokenOnConnect
			swLocalServerEnabled.Value = .EnableLocalServer
			txtStartUpConnectionDelay.Text = .StartupTelnetConnectionDelay
			txtServerPath.Text = .ServerPath
			txtServerExecutableName.Text = .ServerExecutableName
			txtServerConfigFilename.Text = .ServerConfigFilename
			txtServerUserDataFolder.Text = .UserDataFolder
			txtServerParams.Text = .ServerParams
			swLocalServerKeepAlive.Value = .KeepAlive
			swLocalServerWriteServerConfigOnStart.Value = .WriteServerConfigOnStart
			' Restored by index, so the stored number must fall within the combo's item range for
			' the intended item to be selected.
			cmbServerVisibility.SelectedIndex = .ServerVisibility
			txtServerPort.Text = .ServerPort
			txtServerName.Text = .ServerName
			txtServerPassword.Text = .ServerPassword
			txtServerWebsiteURL.Text = .WebsiteUrl
			txtServerDescription.Text = .Description
			swTelnetEnabled.Value = .TelnetEnabled
			txtTelnetPort.Text = .TelnetPort
			txtTelnetPassword.Text = .TelnetPassword
			nudTelnetMaxConnectionAttempts.Value = .TelnetMaxFailedConnectionAttempts
			nudTelnetBlockFailedConnectionsFor.Value = .TelnetFailedConnectionsBlockTime
			swTelnetShowTerminalWindow.Value = .ShowTerminalWindow
			swWDEnabled.Value = .WDEnabled
			txtWDPort.Text = .WDPort
			txtWDURL.Text = .WDUrl
			cmbServerRegion.Text = .Region
			cmbGameWorldName.Text = .GameWorld
			cmbServerGameName.Text = .GameName
			txtServerWorldGenSeed.Text = .WorldGenSeed
			nudServerWorldGenSize.Value = .WorldGenSize
			cmbServerGameMode.Text = .GameMode
			cmbServerDifficulty.SelectedIndex = .GameDifficulty
			nudServerMaxWorldTranferSpeed.Value = .MaxWorldTransferSpeed
			nudServerMaxAllowedViewDistance.Value = .MaxAllowedViewDistance
			swServerCreateMode.Value = .BuildCreateMode
			nudServerPlayerCount.Value = .MaxPlayers
			swServerPersistentPlayerProfiles.Value = .PersistentPlayerProfiles
			nudServerPlayerSafeZoneLevel.Value = .PlayerSafeZoneLevel
			nudServerPlayerSafeZoneHours.Value = .PlayerSafeZoneHours
			nudServerDayLength.Value = .DayNightLength
			nudServerDaylightLength.Value = .DaylightLength
			cmbServerPKMode.SelectedIndex = .PkMode
			txtServerAdminFilename.Text = .AdminFilename
			swServerEACEnabled.Value = .EacEnabled
			nudServerAirDropHours.Value = .AirDropHours
			swServerAirDropMarker.Value = .AirDropMarker
			txtServerLoginConfirmation.Text = .ServerLoginConfirmationText
			' Converted back to the semicolon-terminated form that SaveDisabledProtocols expects
			' to trim.
			ddDisabledProtocols.Text = GetDisabledProtocols(Server.Config.ServerDisabledProtocols)
			swServerDynamicMeshEnabled.Value = .DynamicMeshEnabled
			swServerDynamicMeshLandClaimOnly.Value = .DynamicMeshLandClaimOnly
			nudServerDynamicMeshLandClaimBuffer.Value = .DynamicMeshLandClaimBuffer
			nudServerDynamicMeshMaxItemCache.Value = .DynamicMeshMaxItemCache

			nudServerTwitchPermission.Value = .TwitchServerPermission
			swServerTwitchBloodMoonAllowed.Value = .TwitchBloodMoonAllowed

			swIgnoreEOSSanctions.Value = .IgnoreEOSSanctions
			swServerEnableMapRendering.Value = .EnableMapRendering
			swServerMaxQueuedMeshLayers.Value = .MaxQueuedMeshLayers
			swServerMaxChunkAge.Value = .MaxChunkAge
			swServerSaveDataLimit.Value = .SaveDataLimit

			swServerEnemySpawn.Value = .EnemySpawnMode
			cmbServerEnemyDifficulty.SelectedIndex = .EnemyDifficulty
			cmbServerDropOnDeath.SelectedIndex = .DropOnDeath
			cmbServerDropOnQuit.SelectedIndex = .DropOnQuit
			nudServerLootAbundance.Value = .LootAbundance
			nudServerLootRespawn.Value = .LootRespawnDays
			nudServerMaxZombies.Value = .MaxZombies
			nudServerMaxAnimals.Value = .MaxAnimals
			nudServerBloodmoonMaxEnemyCount.Value = .BloodmoonEnemyCount
			nudServerBloodmoonFrequency.Value = .BloodmoonFrequency
			nudServerBloodmoonDeviation.Value = .BloodmoonDeviation
			nudServerBloodmoonWarning.Value = .BloodmoonWarning
			nudServerBedrollExpiryTime.Value = .BedrollExpiryTime
			nudServerBedrollDeadZoneSize.Value = .BedrollDeadZoneSize
			nudServerPartyXPRange.Value = .PartySharedXPRange
			nudServerMaxUncoveredPlayerMapChunks.Value = .MaxUncoveredPlayerMapChunks
			cmbServerCommandExecutionLogDisplay.SelectedIndex = .HideCommandExecutionLog
			cmbZombieSpeedNormal.SelectedIndex = .ZombieSpeedNormal
			cmbZombieSpeedNight.SelectedIndex = .ZombieSpeedNight
			cmbZombieSpeedFeral.SelectedIndex = .ZombieSpeedFeral
			cmbFeralSense.SelectedIndex = .FeralSense
			cmbZombieSpeedBloodmoon.SelectedIndex = .ZombieSpeedBloodmoon
			nudServerBlockDamagePlayer.Value = .BlockDamagePlayer
			nudServerBlockDamageAI.Value = .BlockDamageAI
			nudServerBlockDamageAIBloodmoon.Value = .BlockDamageAIBloodmoon
			nudServerPlayerXPMultiplier.Value = .PlayerXPMultiplier
			nudServerClaimMaxPerPlayer.Value = .ClaimMaxPerPlayer
			nudServerClaimSize.Value = .LandClaimSize
			nudServerClaimDeadZone.Value = .LandClaimDeadZone
			nudServerClaimExpiryTime.Value = .LandClaimExpiryTime
			cmbServerClaimDecayMode.SelectedIndex = .LandClaimDecayMode
			nudServerClaimOnlineDurability.Value = .LandClaimOnlineDurability
			nudServerClaimOfflineDurability.Value = .LandClaimOfflineDurability
			nudServerQuestProgressionDailyLimit.Value = .QuestProgressionDailyLimit

			' The SteamCMD fields are set here, and txtServerInstallPath shows the same ServerPath
			' as txtServerPath. SaveSettings reads txtServerPath, not txtServerInstallPath.
			txtSteamCMDCustomGameVersion.Text = .SteamCmdCustomGameVersion

			txtServerInstallPath.Text = .ServerPath
			cmbSteamCMDGameVersion.Text = .SteamCmdGameVersion
			txtSteamCMDPath.Text = .SteamCmdPath


			tsDiscordEnableBot.Value = .Discord.Enabled
			tsDiscordAutoConnect.Value = .Discord.AutoConnect
			txtDiscordBotName.Text = .Discord.BotName
			txtDiscordBotToken.Text = .Discord.BotToken

			swBackupEnabled.Value = .Backup.Enabled
			swBackupCompressionEnabled.Value = .Backup.CompressionEnabled
			cmbBackupCompressionType.SelectedIndex = .Backup.CompressionType
			txtBackupDestinationPath.Text = .Backup.OutputLocation
			nudBackupInterval.Value = .Backup.Interval
			swBackupDeleteEnabled.Value = .Backup.DeleteOldEnabled
			nudBackupKeepMax.Value = .Backup.KeepLastBackups
			swArchiveInactivePlayers.Value = .ArchivePlayers.Enabled
			nudArchiveInactivePlayerDays.Value = .ArchivePlayers.Days

			' The CS-prefixed controls copy values already shown on other tabs (server path,
			' visibility, ports, passwords, game name, seed, size). They are filled but not saved
			' by this file.
			txtCSServerPath.Text = .ServerPath
			cmbCSServerVisibility.SelectedIndex = .ServerVisibility
			txtCreateServerSteamCMDPath.Text = .SteamCmdPath

			txtCSServerPort.Text = .ServerPort
			txtCSServerName.Text = .ServerName
			txtCSServerPassword.Text = .ServerPassword

			txtCSTelnetPort.Text = .RemotePort
			txtCSTelnetPassword.Text = .RemotePassword
			txtCSSaveGameName.Text = .GameName
			txtCSWorldGenSeed.Text = .WorldGenSeed
			spnCSWorldGenSize.Value = .WorldGenSize

		End With


		' The world, game-name and backup lists are refreshed after the With block, once the
		' config-driven text values are already in place. getBackupFiles receives the compression
		' flag from the config.
		GetGameWorlds(cmbGameWorldName)
		GetGameNames()
		getBackupFiles(Server.Config.Backup.CompressionEnabled)
		' Loads the current startup text. SaveSettings writes it back only when the local server
		' is enabled.
		txtCustomServerStartup.Text = Server.ReadCustomStartFile()

	End Sub
	''' <summary>
	''' Returns white for the dark themes and RGB(30, 30, 30) otherwise. The value passes through
	''' Discord.Color before it is assigned to a WinForms ForeColor.
	''' </summary>
	Friend Function getForeColor() As Discord.Color
		' The theme name is compared exactly, including case, against the two dark theme names.
		' Any other name, including an empty one, takes the dark-text branch.
		If My.Settings.DefaultTheme = "RAT4_dark" OrElse My.Settings.DefaultTheme = "VisualStudio2022Dark" Then
			Return System.Drawing.Color.White
		Else
			Return System.Drawing.Color.FromArgb(30, 30, 30)
		End If
	End Function
	''' <summary>
	''' The four path and name text boxes get their colour before DisplaySettings fills them, so the
	''' colour matches the active theme from the first paint.
	''' </summary>
	Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		txtSteamCMDPath.ForeColor = getForeColor()
		txtServerExecutableName.ForeColor = getForeColor()
		txtServerUserDataFolder.ForeColor = getForeColor()
		txtServerPath.ForeColor = getForeColor()
		DisplaySettings()
		' The IsNothing check guards the ToUpper call. ToUpper makes "discord" and "DISCORD"
		' select the same tab.
		If Not IsNothing(ShowSettingsPage) Then
			Select Case ShowSettingsPage.ToUpper
				Case "LOCALSERVER"
					pvSettingsTopNav.SelectedPage = settingsLocalServerTab
				Case "SERVERCONNECTION"
					pvSettingsTopNav.SelectedPage = settingsServerConnectionTab
				Case "DISCORD"
					pvSettingsTopNav.SelectedPage = settingsDiscordTab
				Case "RAT"
					pvSettingsTopNav.SelectedPage = settingsRATTab
			End Select
		End If
		' Runs after DisplaySettings, so a seed loaded from the config is kept. Only an empty
		' create-server seed gets a fresh 12-character random string, and that value is not saved
		' here.
		If txtCSWorldGenSeed.Text = "" Then txtCSWorldGenSeed.Text = Utils.GetRandomString(12, False)
	End Sub


End Class
End Namespace
