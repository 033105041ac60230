Imports System.IO

''' <summary>The settings window: save and reload, and the server config file it imports and exports.</summary>
Public Class SettingsTests
	Implements IDisposable

	Private ReadOnly Saved As Server._config

	Public Sub New()
		StartProgram()
		Saved = Server.GetServerInfo()
		Server.GetServerInfo() ' the test changes this copy; Saved puts the stored settings back
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		Server.Save(Saved)
	End Sub

	<Fact>
	Public Sub SaveKeepsEveryPageAndReloadShowsTheSavedValuesAgain()
		Dim f = Opened(New frmSettings)
		Dim minimizeOnClose As Boolean = My.Settings.MinimizeOnClose
		Try
			f.txtDisplayName.Text = "Shown Name"
			f.txtServerName.Text = "Saved Name"
			f.cmbServerDifficulty.SelectedIndex = 5
			f.swLocalServerKeepAlive.Value = True
			f.txtSteamCMDCustomGameVersion.Text = "mybranch"
			f.nudBackupKeepMax.Value = 7
			f.txtDiscordBotName.Text = "TestBot"
			f.chkRATMinimizeOnClose.Checked = Not minimizeOnClose
			Assert.Contains("Save Settings", Answering(DialogResult.OK, Sub() f.menuSettingsSave.PerformClick()))
			Assert.Equal("Shown Name|Saved Name|5|1|mybranch|7", Scalar("SELECT display_name || '|' || server_name || '|' || game_difficulty || '|' || keep_alive || '|' || steam_cmd_custom_game_version || '|' || backup_keep_last_backups FROM servers"))
			Assert.Equal("TestBot", Scalar("SELECT bot_name FROM discord_settings"))
			f.txtServerName.Text = "Not Saved"
			f.cmbServerDifficulty.SelectedIndex = 0
			f.txtDiscordBotName.Text = "Other"
			f.chkRATMinimizeOnClose.Checked = minimizeOnClose
			f.menuReloadSettings.PerformClick()
			Assert.Equal("Saved Name", f.txtServerName.Text)
			Assert.Equal(5, f.cmbServerDifficulty.SelectedIndex)
			Assert.Equal("TestBot", f.txtDiscordBotName.Text)
			Assert.Equal(Not minimizeOnClose, f.chkRATMinimizeOnClose.Checked)
		Finally
			f.Close()
			My.Settings.MinimizeOnClose = minimizeOnClose
			My.Settings.Save()
		End Try
	End Sub

	<Fact>
	Public Sub ServerConfigIsWrittenIntoACopyOfTheServersFileAndReadBack()
		Dim work As String = Path.Combine(Path.GetTempPath(), "rat_cfg_" & Guid.NewGuid.ToString("N"))
		Directory.CreateDirectory(work)
		Dim template As String = Path.Combine(LocalServerTests.SteamCmdBuild, "depot", "serverconfig.xml")
		Dim exported As String = Path.Combine(work, "serverconfig.xml")
		Dim cfg = Server.GetServerInfo()
		cfg.ServerName = "Exported"
		cfg.GameDifficulty = 4
		cfg.UserDataFolder = Path.Combine(work, "userdata")
		serverConfigFile.WriteServerConfigFile(cfg, template, exported)
		Server.GetServerInfo()
		Dim back = serverConfigFile.ReadServerConfigFile(exported)
		Assert.Equal({"Exported", "4", cfg.UserDataFolder}, {back.ServerName, CStr(back.GameDifficulty), back.UserDataFolder})
		Assert.Null(serverConfigFile.ReadServerConfigFile(Path.Combine(work, "missing.xml")))
		serverConfigFile.WriteServerConfigFile(cfg, Path.Combine(work, "missing.xml"), Path.Combine(work, "none.xml"))
		Assert.False(File.Exists(Path.Combine(work, "none.xml")))
	End Sub

	<Fact>
	Public Sub TheLanguageChosenIsReadPastRowsThatEndBeforeItsColumn()
		Dim work As String = Path.Combine(Path.GetTempPath(), "rat_loc_" & Guid.NewGuid.ToString("N"))
		Directory.CreateDirectory(Path.Combine(work, "Data", "Config"))
		' The chili row ends after the Simplified Chinese column.
		File.WriteAllLines(Path.Combine(work, "Data", "Config", "Localization.txt"), {
			"Key,File,Type,UsedInMainMenu,NoTranslate,english,Context / Alternate Text,german,latam,french,italian,japanese,koreana,polish,brazilian,russian,turkish,schinese,tchinese,spanish",
			"foodCanChili,items,Item,,,Can of Chili,,,,,,,,,,,,",
			"resourceWood,items,Item,,,Wood,,,,,,,,,,,,,,Madera"})
		Server.Config.ServerPath = work
		Try
			SetCurrentLanguage("Spanish")
			Assert.Equal("Can of Chili", GetLocalString("foodCanChili"))
			Assert.Equal("Madera", GetLocalString("resourceWood"))
		Finally
			Server.Config.ServerPath = Saved.ServerPath
			SetCurrentLanguage(My.Settings.Language)
		End Try
	End Sub

	<Fact>
	Public Sub AServerConfigWithARepeatedUnknownEntryOrNoDeclarationIsStillWritten()
		Dim work As String = Path.Combine(Path.GetTempPath(), "rat_cfg_" & Guid.NewGuid.ToString("N"))
		Directory.CreateDirectory(work)
		Dim cfg = Server.GetServerInfo()
		cfg.ServerName = "Exported"
		cfg.UserDataFolder = ""
		Dim sources = {"<?xml version=""1.0""?><ServerSettings><property name=""ServerName"" value="""" /><property name=""ModOption"" value=""1"" /><property name=""ModOption"" value=""2"" /></ServerSettings>",
					   "<ServerSettings><property name=""ServerName"" value="""" /><property name=""UserDataFolder"" value=""old"" /></ServerSettings>"}
		For i = 0 To sources.Length - 1
			Dim source As String = Path.Combine(work, i & ".xml"), exported As String = Path.Combine(work, i & "_out.xml")
			File.WriteAllText(source, sources(i))
			serverConfigFile.WriteServerConfigFile(cfg, source, exported)
			Assert.Contains("value=""Exported""", File.ReadAllText(exported))
			Assert.DoesNotContain("UserDataFolder", File.ReadAllText(exported))
		Next
	End Sub

	<Fact>
	Public Sub GameWorldsAndGamesAreListedFromTheSavesAndTheNewestIsTheCreatedGame()
		Dim work As String = Path.Combine(Path.GetTempPath(), "rat_saves_" & Guid.NewGuid.ToString("N"))
		Directory.CreateDirectory(Path.Combine(work, "Saves", "Navezgane", "OldGame"))
		Threading.Thread.Sleep(20)
		Directory.CreateDirectory(Path.Combine(work, "Saves", "East Nuzo", "NewGame"))
		Server.Config.UserDataFolder = work
		Dim f = Opened(New frmSettings)
		Try
			f.cmbGameWorldName.Text = "Navezgane"
			f.btnRefreshGameWorlds.PerformClick()
			Assert.Equal({"East Nuzo", "Navezgane"}, f.cmbGameWorldName.Items.Select(Function(i) i.Text).OrderBy(Function(t) t))
			Assert.Equal({"OldGame"}, f.cmbServerGameName.Items.Select(Function(i) i.Text))
			Assert.Equal("East Nuzo,NewGame", f.CSGetGameName())
		Finally
			f.Close()
		End Try
	End Sub

	<Fact>
	Public Sub DoubleClickOnABackupSetOpensItsRestoreAndTheAllocsLabelOpensItsPage()
		Dim work As String = Path.Combine(Path.GetTempPath(), "rat_sets_" & Guid.NewGuid.ToString("N"))
		Directory.CreateDirectory(work)
		File.WriteAllText(Path.Combine(work, "World_Game_1.zip"), "")
		File.WriteAllText(Path.Combine(work, "World_Game_2.zip"), "")
		Server.Config.Backup.OutputLocation = work
		Server.Config.Backup.CompressionEnabled = False
		Dim f = Opened(My.MyProject.Forms.frmSettings) ' the window the main menu opens
		Try
			UserDoes(f.swBackupCompressionEnabled, "OnClick")
			Assert.Equal(2, f.lstBackups.Items.Count)
			f.lstBackups.SelectedIndex = 1
			Dim shown As String = Nothing
			Dim user As New Timer With {.Interval = 100}
			AddHandler user.Tick, Sub()
									  For Each r In Application.OpenForms.OfType(Of FrmRestoreFromBackup).ToList
										  shown = r.cmbBackupSet.Text
										  r.Close()
									  Next
								  End Sub
			user.Start()
			UserDoes(f.lstBackups, "OnDoubleClick")
			user.Stop()
			Assert.Equal(f.lstBackups.Items(1).Text, shown)
			' Under Mono, opening a web address throws (see README).
			Dim opening = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() UserDoes(f.lblAllocsDownload, "OnClick"))
			Assert.IsType(Of ComponentModel.Win32Exception)(opening.InnerException)
		Finally
			f.Close()
		End Try
	End Sub

End Class
