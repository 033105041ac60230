Imports System.IO
Imports SharpCompress.Archives
Imports SharpCompress.Archives.Zip

''' <summary>Backups now and on schedule, restoring them, and archiving inactive players, on a temporary server folder.</summary>
Public Class BackupTests
	Implements IDisposable

	' The program's settings and events as the other tests left them, put back after each test.
	Private ReadOnly Before As Server._config = Server.Config, BeforeCoolDowns As List(Of cooldown._cooldown) = cooldown.CoolDowns

	Public Sub Dispose() Implements IDisposable.Dispose
		Server.Config = Before : cooldown.CoolDowns = BeforeCoolDowns
		If Directory.Exists(Root) Then Directory.Delete(Root, True)
		For Each type In {"BACKUP STARTED", "BACKUP COMPLETED", "BACKUP FAILED"}
			cev.EventList.Remove(type)
		Next
	End Sub

	' The game name has an underscore, as a user may type it: set names are World_Game_Stamp.
	Private Const World As String = "Old Town", Game As String = "My_Game"
	Private Shared Root As String

	''' <summary>A server folder as the game leaves it, with the program's settings pointing at it.</summary>
	Private Shared Function NewServer(Optional gameWorld As String = World) As String
		StartProgram()
		' The program starts backups on its UI thread, whose awaits come back to that thread.
		Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
		Dim root = Path.Combine(Path.GetTempPath, "rat_bk_" & Guid.NewGuid.ToString("N").Substring(0, 8))
		BackupTests.Root = root
		Dim save = root & "/user/Saves/" & gameWorld & "/" & Game
		For Each f In {"server/serverconfig.xml", "server/rat_server_start.bat", "user/GeneratedWorlds/" & gameWorld & "/map_info.xml", "user/Saves/serveradmin.xml", "a/", "b/"}
			Directory.CreateDirectory(Path.GetDirectoryName(root & "/" & f))
			If Not f.EndsWith("/") Then File.WriteAllText(root & "/" & f, f)
		Next
		For Each f In {"Region/r.0.0.7rg", "Player/EOS_1.ttp", "Player/EOS_1.map"}
			Directory.CreateDirectory(Path.GetDirectoryName(save & "/" & f))
			File.WriteAllText(save & "/" & f, f)
		Next
		Server.Config = Server.GetServerInfo()
		With Config
			.DisplayName = "Backup test"
			.ServerPath = root & "/server" : .UserDataFolder = root & "/user" : .GameWorld = gameWorld : .GameName = Game
			.ServerConfigFilename = "serverconfig.xml"
			.Backup.OutputLocation = root & "/a"
			.Backup.CompressionEnabled = True : .Backup.DeleteOldEnabled = True : .Backup.KeepLastBackups = 3
			.ArchivePlayers.Enabled = False
		End With
		File.WriteAllText(GetRATDataFolder() & "/Backup test_schedule.dat", "schedule")
		File.WriteAllText(GetRATDataFolder() & "/Backup test_cooldowns.dat", "[{""CrossId"":""EOS_1"",""Command"":""1"",""ExpireTime"":1}]")
		RATInternalTimers("RATGAMEBACKUP").Enabled = False ' no scheduled backup runs beside the test's
		For Each type In {"BACKUP STARTED", "BACKUP COMPLETED", "BACKUP FAILED"}
			cev.EventList(type) = New cev._event With {.ID = type, .Name = type, .Type = type, .Enabled = True, .Script = ".SVAR:seen:" & type}
		Next
		cev.RemoveEventVar("seen")
		Return root
	End Function

	Private Shared Function BackUp() As Boolean
		Return Done(modBackups.Start()).Result
	End Function

	Private Shared Function SetsIn(folder As String) As String()
		Return Directory.GetFiles(folder, World & "_*.zip").Select(Function(f) Path.GetFileNameWithoutExtension(f)).OrderBy(Function(n) n).ToArray
	End Function

	<Fact>
	Public Sub BackupNowWritesTheArchivesAndSideFilesToEachFolderAndTheDBReopens()
		Dim root = NewServer()
		Config.Backup.OutputLocation = root & "/a," & root & "/b"
		Dim main = StartProgram()
		main.lblLastBackup.Text = "Last Backup"
		Dim settings As New frmSettings
		settings.Show()
		settings.pvSettingsTopNav.SelectedPage = settings.settingsLocalServerTab
		settings.pvSettingsLeftNav.SelectedPage = settings.RadPageViewPage6 ' Backups
		' A staging folder left behind by a backup that failed part way.
		Directory.CreateDirectory(GetRATDataFolder() & "/tempbackup") : File.WriteAllText(GetRATDataFolder() & "/tempbackup/stale.txt", "")

		settings.btnBackupNow.PerformClick()
		WaitFor(Function() settings.btnBackupNow.Enabled, 30)
		settings.Close()

		For Each folder In {root & "/a", root & "/b"}
			Dim setName = SetsIn(folder).Single
			Using zip = ZipArchive.Open(folder & "/" & World & ".zip")
				Assert.Equal({"map_info.xml"}, zip.Entries.Select(Function(e) e.Key))
			End Using
			For Each side In {"_serverconfig.xml", "_serveradmin.xml", "rat_server_start.bat", "_7d2d_rat4.db", "_schedule.dat", "_cooldowns.dat"}
				Assert.True(File.Exists(folder & "/" & setName & side), setName & side)
			Next
			Using zip = ZipArchive.Open(folder & "/" & setName & ".zip")
				Assert.Contains("Player/EOS_1.ttp", zip.Entries.Select(Function(e) e.Key))
			End Using
		Next
		Assert.Equal("BACKUP COMPLETED", cev.GetEventVar("seen"))
		Assert.StartsWith("Last Backup" & vbCrLf & Now.ToString("yyyy-MM-dd @ "), main.lblLastBackup.Text)
		Assert.Equal("1", Scalar("SELECT rat_version FROM rat"))
	End Sub

	<Fact>
	Public Sub WithoutCompressionTheWorldAndSaveAreCopiedAsFoldersAndTheOldFolderGoes()
		Dim root = NewServer()
		Config.Backup.CompressionEnabled = False : Config.Backup.KeepLastBackups = 1
		Dim old = root & "/a/" & World & "_" & Game & "_2020-01-01 000000"
		Directory.CreateDirectory(old) : File.WriteAllText(old & "_serverconfig.xml", "")

		Assert.True(BackUp())

		Assert.True(File.Exists(root & "/a/" & World & "/map_info.xml"))
		Dim setFolder = Directory.GetDirectories(root & "/a", World & "_*").Single
		Assert.Equal("Player/EOS_1.ttp", File.ReadAllText(setFolder & "/Player/EOS_1.ttp"))
		Assert.False(File.Exists(old & "_serverconfig.xml"))
	End Sub

	<Fact>
	Public Sub OldSetsPastTheCountKeptGoWithTheirSideFilesAndTheNewestStay()
		Dim root = NewServer()
		For day = 1 To 4
			Dim name = root & "/a/" & World & "_" & Game & "_2020-01-0" & day & " 000000"
			File.WriteAllText(name & ".zip", "") : File.WriteAllText(name & "_serverconfig.xml", "")
			File.SetLastWriteTime(name & ".zip", New Date(2020, 1, day))
		Next

		Assert.True(BackUp())

		Dim sets = SetsIn(root & "/a")
		Assert.Equal(3, sets.Length)
		Assert.Equal({"_2020-01-03 000000", "_2020-01-04 000000"}, sets.Take(2).Select(Function(s) s.Substring((World & "_" & Game).Length)))
		Assert.Equal(3, Directory.GetFiles(root & "/a", "*_serverconfig.xml").Length)
		Assert.True(File.Exists(root & "/a/" & World & ".zip"))
	End Sub

	<Fact>
	Public Sub TheBackupTimerAndTheBackupScriptCommandEachMakeASet()
		Dim root = NewServer()
		Dim timer = RATInternalTimers("RATGAMEBACKUP")
		timer.Interval = 300 : timer.Enabled = True
		WaitFor(Function() cev.GetEventVar("seen") IsNot Nothing, 10)
		timer.Enabled = False
		WaitFor(Function() "BACKUP COMPLETED".Equals(cev.GetEventVar("seen")), 30)
		Assert.Single(SetsIn(root & "/a"))

		Threading.Thread.Sleep(1000) ' the next set gets the next second's stamp
		cev.RemoveEventVar("seen")
		script.ProcessEventScript(New cev._event With {.Script = ".BACKUP"})
		WaitFor(Function() "BACKUP COMPLETED".Equals(cev.GetEventVar("seen")), 30)
		Assert.Equal(2, SetsIn(root & "/a").Length)
	End Sub

	<Fact>
	Public Sub AMissingWorldFailsTheBackupAndRaisesBackupFailed()
		Dim root = NewServer()
		Config.GameWorld = "Nowhere"

		Assert.False(BackUp())

		Assert.Equal("BACKUP FAILED", cev.GetEventVar("seen"))
		Assert.Empty(Directory.GetFiles(root & "/a"))
	End Sub

	<Fact>
	Public Sub AWorldFileThatCannotBeReadFailsTheBackupAndRaisesBackupFailed()
		Dim root = NewServer()
		' Listed in the world folder but not readable: a link to nothing.
		Process.Start("ln", $"-s nowhere ""{root}/user/GeneratedWorlds/{World}/biomes.png""").WaitForExit()

		Assert.False(BackUp())

		Assert.Equal("BACKUP FAILED", cev.GetEventVar("seen"))
		Assert.False(File.Exists(root & "/a/" & World & ".zip"))
	End Sub

	<Fact>
	Public Sub RestoringASetPutsBackTheWorldSaveSideFilesAndTheDB()
		' The world name has an underscore too: the set's name is read past "World_Game_".
		Const World As String = "Old_Town"
		Dim root = NewServer(World)
		Config.Backup.OutputLocation = root & "/a," & root & "/b"
		Assert.True(BackUp())
		Dim save = GetSavedGamesFolder()
		File.AppendAllText(save & "/Player/EOS_1.ttp", " and more")
		File.WriteAllText(save & "/Player/EOS_2.ttp", "new")
		File.Delete(root & "/user/GeneratedWorlds/" & World & "/map_info.xml")
		For Each f In {Config.ServerPath & "/serverconfig.xml", CustomStartFile, GetRATDataFolder() & "/" & Config.DisplayName & "_schedule.dat"}
			File.WriteAllText(f, "changed")
		Next
		cooldown.CoolDowns = New List(Of cooldown._cooldown)
		frmMain.ratDB.SqlCommand("INSERT INTO buffs (command, description) VALUES (@c, '')", New Dictionary(Of String, Object) From {{"c", "after backup"}})

		Dim form As New FrmRestoreFromBackup
		form.Show()
		form.cmbBackupSet.SelectedIndex = form.cmbBackupSet.Items.ToList.FindIndex(Function(i) i.Text.StartsWith(World & "_"))
		For Each box In {form.chkRestoreGameWorld, form.chkRestoreSaveGame, form.chkRestoreServerConfigFile, form.chkRestoreCustomBatchFile, form.chkRestoreRATDB, form.chkRestoreRATSchedules, form.chkRestoreRATCooldowns}
			box.Checked = True
		Next
		Config.Current.ProcessId = "" ' no server of this folder runs, and the user has disconnected
		If StartProgram().telCon.IsConnected Then StartProgram().telCon.disconnect()
		Answering(DialogResult.Yes, AddressOf form.btnBeginRestore.PerformClick)
		form.Close()

		Assert.EndsWith("Restore complete." & vbNewLine, form.txtRestoreLog.Text)
		Assert.Equal("Player/EOS_1.ttp", File.ReadAllText(save & "/Player/EOS_1.ttp"))
		Assert.False(File.Exists(save & "/Player/EOS_2.ttp"))
		Assert.True(File.Exists(root & "/user/GeneratedWorlds/" & World & "/map_info.xml"))
		Assert.Equal("server/serverconfig.xml", File.ReadAllText(Config.ServerPath & "/serverconfig.xml"))
		Assert.Equal("server/rat_server_start.bat", File.ReadAllText(CustomStartFile))
		Assert.Equal("schedule", File.ReadAllText(GetRATDataFolder() & "/" & Config.DisplayName & "_schedule.dat"))
		Assert.Equal("EOS_1", cooldown.CoolDowns.Single.CrossId)
		Assert.Equal("0", Scalar("SELECT COUNT(*) FROM buffs WHERE command = 'after backup'"))
	End Sub

	<Fact>
	Public Sub RestoreTakesTheSaveToTheWorldAndGameOfTheSetNameAndTellsUnknownArchives()
		Dim root = NewServer()
		Config.Backup.OutputLocation = root & "/a," & root & "/b"
		Assert.True(BackUp())
		Dim setName = SetsIn(root & "/a").Single & ".zip"
		Dim save = GetSavedGamesFolder()
		File.AppendAllText(save & "/Player/EOS_1.ttp", " and more")
		Directory.Delete(root & "/user/GeneratedWorlds", True)
		Using other = ZipArchive.Create()
			other.AddEntry("readme.txt", New MemoryStream({65}), True)
			other.SaveTo(root & "/a/other.zip", New SharpCompress.Writers.WriterOptions(SharpCompress.Common.CompressionType.Deflate))
		End Using

		Assert.Equal("True", Done(modBackups.Restore(setName)).Result("success"))
		Assert.Equal("True", Done(modBackups.Restore(World & ".zip")).Result("success"))
		Assert.Equal("False", Done(modBackups.Restore("other.zip")).Result("success"))

		Assert.Equal("Player/EOS_1.ttp", File.ReadAllText(save & "/Player/EOS_1.ttp"))
		Assert.True(File.Exists(root & "/user/GeneratedWorlds/" & World & "/map_info.xml"))
	End Sub

	<Fact>
	Public Sub ABackupArchivesOnlyThePlayersUnseenForTheDaysSet()
		Dim root = NewServer()
		Config.ArchivePlayers.Enabled = True : Config.ArchivePlayers.Days = 30
		Dim players = GetSavedGamesFolder() & "/Player/"
		File.WriteAllText(players & "EOS_2.ttp", "seen today")
		For Each f In {"EOS_1.ttp", "EOS_1.map"}
			File.SetLastWriteTime(players & f, Now.AddDays(-31))
		Next

		Assert.True(BackUp())

		Dim archive = GetSavedGamesFolder() & "/rat_archives/" & World & "_" & Game & "/"
		Assert.True(File.Exists(archive & "EOS_1.ttp") And File.Exists(archive & "EOS_1.map"))
		Assert.Equal({"EOS_2.ttp"}, Directory.GetFiles(players).Select(Function(f) Path.GetFileName(f)))
	End Sub

End Class
