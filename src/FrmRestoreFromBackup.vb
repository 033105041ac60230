' Restores a chosen backup set, a zip listed from the backup folder, into the game, server and
' tool folders. On load the form shows the configured folders, lists the sets, and copies the
' selection from the settings form's backup list when that form exists. The restore button checks
' that a set is chosen, that telnet is disconnected and that the server process is not running,
' then asks for confirmation before calling PerformRestore. PerformRestore works out the
' destination folders from Config, then handles each ticked restore type in turn, writing progress
' and any exception to the restore log.
Imports System.IO
Imports SharpCompress.Archives
Imports SharpCompress.Archives.Zip

Namespace RAT4
Public Class FrmRestoreFromBackup

	Private Sub FrmRestoreFromBackup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		DisplayDefaults()
		PopulateBackupSets()
		If My.Forms.m_frmSettings IsNot Nothing Then
			' Only the index is copied, so the settings list must hold the same sets in the same
			' order for the matching set to be picked.
			If frmSettings.lstBackups.SelectedIndex > -1 Then
				cmbBackupSet.SelectedIndex = frmSettings.lstBackups.SelectedIndex
			End If
		End If
	End Sub

	Private Sub DisplayDefaults()
		txtBackupFolder.Text = Config.Backup.OutputLocation
		txtUserDataFolder.Text = Config.UserDataFolder
	End Sub

	''' <summary>
	''' Only file names of top-level .zip entries are listed, and PerformRestore rebuilds the full
	''' path from the name. When the folder is missing and backups are disabled, the list stays
	''' empty and nothing is logged.
	''' </summary>
	Private Sub PopulateBackupSets()
		Try
			cmbBackupSet.Items.Clear()
			If Directory.Exists(FirstBackupFolder) Then
				Dim backupFiles As String() = Directory.GetFileSystemEntries(FirstBackupFolder, "*.zip", SearchOption.TopDirectoryOnly)
				If backupFiles.Length > 0 Then
					For Each file As String In backupFiles
						cmbBackupSet.Items.Add(Path.GetFileName(file))
					Next
				End If
			Else
				If Config.Backup.Enabled = True Then
					RestoreLog("Backup destination folder not found, unable to list for retrieval.")
				End If
			End If
		Catch ex As Exception
			RestoreLog("PopulateBackupSets - Error retrieving backup sets: " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Each restore step and each error adds one line here, in the order the steps run.
	''' </summary>
	Private Sub RestoreLog(ByVal message As String)
		txtRestoreLog.AppendText(message & vbNewLine)
	End Sub

	Private Sub btnBeginRestore_Click(sender As Object, e As EventArgs) Handles btnBeginRestore.Click
		If cmbBackupSet.SelectedIndex = -1 Then
			MsgBox("Please select a backup set to restore.", vbExclamation)
		Else
			' The checks run in order, and the first one that fails shows its message and stops
			' the restore.
			If frmMain.telCon.IsConnected Then
				MsgBox("Please disconnect the telnet connection before restoring a backup.", vbExclamation)
			Else
				If IsRunning(Config.ServerPath & "\7DaysToDieServer.exe") Then
					MsgBox("Please stop the server before restoring a backup.", vbExclamation)
				Else
					If MsgBox("The restore will overwrite existing files for that restore type, do you want to overwrite the existing data?", vbQuestion + vbYesNo) = vbNo Then
						Exit Sub
					End If
					PerformRestore()
				End If
			End If
		End If
	End Sub

	Private Sub PerformRestore()
		Dim backupName As String = cmbBackupSet.SelectedItem.ToString
		Dim zipFile As String = FirstBackupFolder & "\" & backupName
		Dim userDataFolder As String = Config.UserDataFolder
		' The backup names a set World_Game_Stamp.zip from the configured world and game, either of
		' which may hold "_", so what follows "World_Game_" is the stamp (as modBackups reads it).
		Dim gameWorld As String = Config.GameWorld
		Dim gameName As String = Config.GameName
		' For example, with world "Nav_X", game "My_Game" and set "Nav_X_My_Game_12.zip", the
		' prefix "Nav_X_My_Game_" is 14 characters long, so the substring is "12.zip" and the
		' result is "12".
		Dim backupNumDate As String = backupName.Substring((gameWorld & "_" & gameName & "_").Length).Replace(".zip", "")
		Dim backupSourceLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\GeneratedWorlds\" & Config.GameWorld
		Dim backupVanillaDestination As String = Config.UserDataFolder & "\GeneratedWorlds\" & Config.GameWorld
		Dim backupSaveGameLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\Saves\" & Config.GameWorld & "\" & Config.GameName
		Dim backupSaveDestination As String = Config.UserDataFolder & "\Saves\" & Config.GameWorld & "\" & Config.GameName
		Dim gwBackupDestination As String = ""
		Dim sgBackupDestination As String = ""

		' When a user data folder is set, the world and save go under it; otherwise they go under
		' AppData\7DaysToDie.
		If Config.UserDataFolder <> "" Then
			gwBackupDestination = backupVanillaDestination
			sgBackupDestination = backupSaveDestination
		Else
			gwBackupDestination = backupSourceLocation
			sgBackupDestination = backupSaveGameLocation
		End If
		' A world the backup took from the server's own Data\Worlds goes back there.
		If Not Directory.Exists(gwBackupDestination) AndAlso Directory.Exists(Config.ServerPath & "\Data\Worlds\" & Config.GameWorld) Then gwBackupDestination = Config.ServerPath & "\Data\Worlds\" & Config.GameWorld

		Try
			If chkRestoreGameWorld.Checked = True Then
				RestoreLog("Restoring Game World...")
				Dim gwFileLocation As String = FirstBackupFolder & "\" & gameWorld & ".zip"

				' The folder is deleted first, so files that are not in the archive do not
				' survive. The world zip is named after the world alone, not after the selected
				' set.
				If Directory.Exists(gwBackupDestination) Then Directory.Delete(gwBackupDestination, True)
				Using archive As ZipArchive = ZipArchive.Open(gwFileLocation)
					archive.ExtractToDirectory(gwBackupDestination)
				End Using

			End If

			If chkRestoreSaveGame.Checked = True Then
				RestoreLog("Restoring Save Game...")

				If Directory.Exists(sgBackupDestination) Then Directory.Delete(sgBackupDestination, True)
				' The save game comes from the selected set's own zip.
				Using archive As ZipArchive = ZipArchive.Open(zipFile)
					archive.ExtractToDirectory(sgBackupDestination)
				End Using

			End If

			If chkRestoreServerConfigFile.Checked = True Then
				RestoreLog("Restoring serverconfig.xml...")
				' Side files sit beside the zip, named from the set name without ".zip" plus a
				' suffix. A missing file throws, and the catch logs it, which skips every later
				' step.
				Dim serverConfigBackup As String = FirstBackupFolder & "\" & backupName.Replace(".zip", "") & "_" & Config.ServerConfigFilename
				File.Copy(serverConfigBackup, Config.ServerPath & "\" & Config.ServerConfigFilename, True)
			End If

			If chkRestoreCustomBatchFile.Checked = True Then
				RestoreLog("Restoring custom start batch file...")
				Dim batchBackup As String = FirstBackupFolder & "\" & backupName.Replace(".zip", "") & "rat_server_start.bat"
				File.Copy(batchBackup, CustomStartFile, True)
			End If

			If chkRestoreRATDB.Checked = True Then
				RestoreLog("Restoring RAT Database...")
				' The database connection is closed before its file is overwritten.
				frmMain.ratDB.CloseConnection()
				Dim ratDBBackup As String = FirstBackupFolder & "\" & backupName.Replace(".zip", "") & "_7d2d_rat4.db"
				File.Copy(ratDBBackup, GetRATDataFolder() & "\7d2d_rat4.db", True)
			End If

			If chkRestoreRATSchedules.Checked = True Then
				RestoreLog("Restoring RAT Schedule file...")
				Dim scheduleBackup As String = FirstBackupFolder & "\" & backupName.Replace(".zip", "") & "_schedule.dat"
				File.Copy(scheduleBackup, GetRATDataFolder() & "\" & Config.DisplayName & "_schedule.dat", True)
			End If

			If chkRestoreRATCooldowns.Checked = True Then
				RestoreLog("Restoring RAT Cooldown file...")
				Dim cooldownBackup As String = FirstBackupFolder & "\" & backupName.Replace(".zip", "") & "_cooldowns.dat"
				File.Copy(cooldownBackup, GetRATDataFolder() & "\" & Config.DisplayName & "_cooldowns.dat", True)
				' Import is called after the copy, so it runs on the restored cooldown file.
				cooldown.Import()
			End If

			' This is reached only when every ticked step succeeded. After an exception, the steps
			' already done stay applied.
			RestoreLog("Restore complete.")

		Catch ex As Exception
			RestoreLog("Error restoring backup: " & ex.Message)
		End Try

	End Sub

End Class
End Namespace
