Imports System.IO
Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.Archives
Imports SharpCompress.Archives.Zip
Imports SharpCompress.Compressors
Imports SharpCompress.Compressors.Deflate
Imports SharpCompress.Writers

Namespace RAT4
Module modBackups

    Dim dirDateFile As String

    Friend Function ZipFiles_sample()

        Using ZipArchive As ZipArchive = ZipArchive.Create()
            ZipArchive.AddAllFromDirectory("D:\\temp", "*.*", SearchOption.AllDirectories)
            ZipArchive.SaveTo("C:\\temp.zip", New WriterOptions(CompressionType.Deflate))
            ZipArchive.SaveTo("path/to/your/new/archive.zip", New WriterOptions(CompressionType.Deflate))
        End Using

    End Function

    Private Function DeleteOldBackups(BackupFolder As String) As Boolean
        Dim result As Boolean = True

        If Directory.Exists(BackupFolder) = False Then
            Directory.CreateDirectory(BackupFolder)
        End If

        If (BackupFolder = "" Or Directory.Exists(BackupFolder) = False) Then
            RATLog("Unable to begin backup, invalid 'Backup Destination Location', on the backup tab.")
            Return False
        End If

        Try
            If Config.Backup.DeleteOldEnabled Then
                If Config.Backup.CompressionEnabled Then
                    ' The world archive is named World.zip with no "_Game" part, so this pattern
                    ' never counts or deletes it.
                    Dim zipFiles = New DirectoryInfo(BackupFolder).GetFiles(Config.GameWorld & "_" & Config.GameName & "*.zip")
                    Dim orderedzipFiles = zipFiles.OrderBy(Function(x) x.CreationTime)
                    Dim zipFilesDeleted As Integer = 0

                    For Each fi As FileInfo In orderedzipFiles
                        If fi.Name.StartsWith(Config.GameWorld & "_" & Config.GameName) Then
                            ' zipFilesLeft counts archives not yet deleted. This runs before the new archive
                            ' is written, so it stops one short of KeepLastBackups. For example,
                            ' with 7 archives and a keep count of 5, it deletes 3 and leaves 4,
                            ' and this run's archive makes 5.
                            Dim zipFilesLeft = orderedzipFiles.Count() - zipFilesDeleted
                            If zipFilesLeft < Config.Backup.KeepLastBackups Then
                                Exit For
                            Else
                                zipFilesDeleted += 1
                                ' The names follow World_Game_Stamp.zip, so what follows "World_Game_" is the
                                ' stamp of the run that made the archive.
                                Dim backupFTimeStamp As String = fi.Name.Substring((Config.GameWorld & "_" & Config.GameName & "_").Length).Replace(".zip", "")

                                ' This pattern also matches the archive itself, so the archive and
                                ' that run's single files are all removed together.
                                Dim searchPattern = String.Format("*_{0}*.*", backupFTimeStamp)

                                For Each fName In Directory.GetFiles(BackupFolder, searchPattern, SearchOption.TopDirectoryOnly).ToList()
                                    File.Delete(fName)
                                Next

                            End If
                        End If
                    Next
                Else
                    Dim folders = New DirectoryInfo(BackupFolder).GetDirectories(Config.GameWorld & "_" & Config.GameName & "*")
                    Dim orderedFolders = folders.OrderBy(Function(x) x.CreationTime)
                    Dim foldersDeleted As Integer = 0
                    For Each di As DirectoryInfo In orderedFolders
                        If di.Name.StartsWith(Config.GameWorld & "_" & Config.GameName) Then
                            Dim foldersLeft = orderedFolders.Count() - foldersDeleted
                            ' Same count rule as for archives. The folder for this run is made
                            ' after deletion, so one fewer than KeepLastBackups is left here.
                            If foldersLeft < Config.Backup.KeepLastBackups Then
                                Exit For
                            Else
                                foldersDeleted += 1
                                My.Computer.FileSystem.DeleteDirectory(BackupFolder & "\" & di.Name, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)

                                ' Same as the zip branch: the folder name is World_Game_Stamp, so
                                ' what follows "World_Game_" is that run's stamp. It is used to
                                ' remove the single files copied beside it.
                                Dim backupFTimeStamp As String = di.Name.Substring((Config.GameWorld & "_" & Config.GameName & "_").Length).Replace(".zip", "")

                                Dim searchPattern = String.Format("*_{0}*.*", backupFTimeStamp)

                                For Each fName In Directory.GetFiles(BackupFolder, searchPattern, SearchOption.TopDirectoryOnly).ToList()
                                    File.Delete(fName)
                                Next


                            End If
                        End If
                    Next

                End If

            End If

        Catch ex As Exception
            RATLog("ERROR: Exception while deleting old backups: " & ex.Message)
            ' Error in delete old backups portion of backup process.
            Return False
        End Try

        Return True
    End Function

    Friend Function SingleFileBackups(BackupFolder As String) As Boolean
        Try

            Try
                Dim readFilename As String = "serverconfig.xml"
                If Config.ServerConfigFilename <> "" Then
                    readFilename = Config.ServerConfigFilename
                End If

                ' File.Copy does not overwrite, so an existing target throws. Each copy has its
                ' own Try, so a missing or existing file skips only that copy.
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_" & readFilename)
                File.Copy(Config.ServerPath & "\" & readFilename, backupPath)

            Catch ex As System.Exception
                ' Copy failures go to Debug output only and do not make this method return False.
                Debug.WriteLine("SingleFileBackups: " & ex.Message)
            End Try


            Dim UserDataFolderLocation As String
            ' The admin and web permission files are read from the game's Saves folder: the
            ' user data folder's, or the default one in the roaming profile when none is set.
            If Config.UserDataFolder = "" Then
                UserDataFolderLocation = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\Saves" & ""
            Else
                UserDataFolderLocation = Config.UserDataFolder & "\Saves"
            End If

            Try
                ' Copy the webpermissions.xml to the backup (renamed with world/gamename)
                If File.Exists(UserDataFolderLocation & "\webpermissions.xml") Then
                    Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_webpermissions.xml")
                    File.Copy((UserDataFolderLocation & "\webpermissions.xml"), backupPath)
                End If

            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)
            End Try


            Try
                ' Copy the server admin file to the backup (renamed with world/gamename)
                Dim adminFileName As String = "serveradmin.xml"
                If Config.AdminFilename <> "" Then
                    adminFileName = Config.AdminFilename
                End If
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_" & adminFileName)
                File.Copy((UserDataFolderLocation & "\" & adminFileName), backupPath)

            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)
            End Try

            Try
                ' Backup the start batch file for the server
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "rat_server_start.bat")
                File.Copy(CustomStartFile, backupPath)
            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)
            End Try

            Try
                ' The database connection is closed before its file is copied, so the copy is
                ' taken while this app holds no open connection to it.
                frmMain.ratDB.CloseConnection()
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_7d2d_rat4.db")
                File.Copy((Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\BeldeLio\RAT4\7d2d_rat4.db"), backupPath)
            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)

            End Try
            Try
                ' Backup schedule file for the server
                Dim scheduleFile As String = GetRATDataFolder() & "\" & Config.DisplayName & "_schedule.dat"
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_schedule.dat")
                File.Copy(scheduleFile, backupPath)
            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)

            End Try

            Try
                ' Backup cooldowns file for the server
                Dim cooldownsFile As String = GetRATDataFolder() & "\" & Config.DisplayName & "_cooldowns.dat"
                Dim backupPath As String = (BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & "_cooldowns.dat")
                File.Copy(cooldownsFile, backupPath)
            Catch ex As System.Exception
                Debug.WriteLine("SingleFileBackups: " & ex.Message)
            End Try

        Catch ex As Exception
            RATLog("Error during server backup of config files: " & ex.Message)
            Return False
        End Try
        Return True
    End Function

    Friend Async Function Start() As Task(Of Boolean)

        Dim eventData As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' The stamp is taken once per run and shared by every destination and every file of the
        ' run. Colons are stripped because Windows file names cannot contain them.
        dirDateFile = DateTime.Now.ToString(My.Settings.DateTimeFormat.Replace(":", ""))

        ' Start - Process Custom Event
        Await cEV.ProcessEvent("BACKUP STARTED")


        ' Destinations are separated by commas and used as written, so a space after a comma
        ' becomes part of the path.
        Dim BackupFolders As String() = Config.Backup.OutputLocation.Split(",")

        ' Backup the servers
        For Each CheckFolder In BackupFolders
            ' Every destination is checked before any is touched. A missing one stops the run
            ' before anything is deleted or written.
            If Directory.Exists(CheckFolder) = False Then
                RATLog("Unable to locate backup folder: " & Config.Backup.OutputLocation)
                RATLog("Please configure the backup folder location on the backup tab in Local Server settings.")
                Return False
            End If
        Next

        ' Old backups are deleted before new ones are written. The keep count in DeleteOldBackups
        ' depends on this order.
        For Each BackupFolder In BackupFolders

            ' Delete Old Backups - (Keeping most recent backups defined in 'Number of backups to keep')
            If DeleteOldBackups(BackupFolder) = False Then
                Await cEV.ProcessEvent("BACKUP FAILED")
                RATLog("ERROR: Deleting old backups")
                Return False
            End If

            ' Archive player data files which are Config.ArchivePlayers.Days or more days old.
            If Config.ArchivePlayers.Enabled = True Then
                Players.ArchiveInactivePlayers(Config.ArchivePlayers.Days)
            End If

            ' Backup the Game World
            If Await BackupGameWorld(BackupFolder) = False Then
                Await cEV.ProcessEvent("BACKUP FAILED")
                RATLog("ERROR: Backing up game world")
                Return False
            End If

            ' Backup the Save Games
            If Await BackupSaveGames(BackupFolder) = False Then
                Await cEV.ProcessEvent("BACKUP FAILED")
                RATLog("ERROR: Backing up save games")
                Return False
            End If

            ' Backup single files (Server Config file, and RAT DB).
            If SingleFileBackups(BackupFolder) = False Then
                Await cEV.ProcessEvent("BACKUP FAILED")
                RATLog("ERROR: Backing up RAT DB, and other files.")
                Return False
            End If

        Next

        ' SUCCESS!
        frmMain.lblLastBackup.Text = "Last Backup" & vbCrLf & DateTime.Now.ToString("yyyy-MM-dd @ HH:mm:ss")
        Await cEV.ProcessEvent("BACKUP COMPLETED")
        Return True

    End Function


    Friend Async Function ZipFolder(ByVal sourceFolder As String, ByVal outputFile As String, Optional ByVal compress As Boolean = True) As Task

        ' The work runs off the calling thread. Exceptions are logged inside the lambda and thrown
        ' on, so the caller's Catch sees the backup fail; a partly written archive is removed, so
        ' that the next run does not take it for the world's backup.
        Await Task.Run(
                Sub()
                    Try
                        If compress Then
                            ' The archive is built from a staged copy rather than the live folder.
                            ' The staging folder is removed only after SaveTo succeeds, so one left by a
                            ' failed run is removed before the copy.
                            Dim stagingFolder = Utils.GetRATDataFolder() & "\tempbackup"
                            If Directory.Exists(stagingFolder) Then My.Computer.FileSystem.DeleteDirectory(stagingFolder, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                            My.Computer.FileSystem.CopyDirectory(sourceFolder, stagingFolder, True)
                            Using ZipArchive As ZipArchive = ZipArchive.Create()
                                ZipArchive.DeflateCompressionLevel = CompressionLevel.BestCompression
                                ZipArchive.AddAllFromDirectory(stagingFolder, "*.*", SearchOption.AllDirectories)
                                ZipArchive.SaveTo(outputFile, New WriterOptions(CompressionType.Deflate))
                            End Using
                            My.Computer.FileSystem.DeleteDirectory(stagingFolder, Microsoft.VisualBasic.FileIO.DeleteDirectoryOption.DeleteAllContents)
                        Else
                            ' Without compression, the target is a folder whose path is the zip
                            ' path with every ".zip" removed.
                            Dim outputPath = outputFile.Replace(".zip", "")
                            My.Computer.FileSystem.CopyDirectory(sourceFolder, outputPath, True)
                        End If

                    Catch ex As Exception
                        RATLog("ERROR: Unable to create backup of: " & sourceFolder)
                        LogException(ex)
                        If compress AndAlso File.Exists(outputFile) Then File.Delete(outputFile)
                        Throw
                    End Try
                End Sub
            )

    End Function

    ''' <summary>
    ''' Backups a GameWorld
    ''' </summary>
    Friend Async Function BackupGameWorld(ByVal BackupFolder) As Task(Of Boolean)
        Dim worldGenPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\GeneratedWorlds\" & Config.GameWorld
        Dim usrGenPath As String = Config.UserDataFolder & "\GeneratedWorlds\" & Config.GameWorld
        Dim pregGenPath As String = Config.ServerPath & "\Data\Worlds\" & Config.GameWorld

        Dim gwSourcePath As String
        ' The world archive has no stamp. Once it exists, later runs skip the world, and
        ' old-backup cleanup never deletes it.
        Dim gwTargetPath As String = BackupFolder & "\" & Config.GameWorld & ".zip"

        If File.Exists(gwTargetPath) Then
            RATLog("BACKUP: File already exists, skipping backup of game world (this is not a problem).  File: " & gwTargetPath)
            Return True
        End If

        ' Let's check the UserDataFolder where we start the server.
        ' Then let's see if we used the game world from the pregen folder when we initially started the server..
        ' Finally, check if the user has standard Application Data Folder for generated worlds
        If Config.UserDataFolder <> "" AndAlso Directory.Exists(usrGenPath) Then
            gwSourcePath = usrGenPath
        ElseIf Directory.Exists(pregGenPath) Then
            gwSourcePath = pregGenPath
        ElseIf Directory.Exists(worldGenPath) Then
            gwSourcePath = worldGenPath
        Else
            RATLog("Error: Unable to locate game world, game world not backed up!" & vbNewLine & String.Format("Checked in order, the following folders: User Data Folder: {0}{1}Pregen Folder: {2}{3}RWG Default Folder: {4}", usrGenPath, vbNewLine, pregGenPath, vbNewLine, worldGenPath))
            Return False
        End If

        Try
            Await ZipFolder(gwSourcePath, gwTargetPath, Config.Backup.CompressionEnabled)
        Catch ex As Exception
            RATLog("Error while backing up game world")
            LogException(ex)
            Return False
        End Try

        ' No errors, return success.
        Return True

    End Function


    Friend Async Function BackupSaveGames(ByVal BackupFolder) As Task(Of Boolean)

        Dim saveGamesPath As String = Config.UserDataFolder & "\Saves\" & Config.GameWorld & "\" & Config.GameName
        Dim saveAppPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\Saves\" & Config.GameWorld & "\" & Config.GameName

        Dim gnSourcePath As String
        ' This World_Game_Stamp.zip name is the one DeleteOldBackups splits on "_" to find each
        ' run's stamp.
        Dim gnTargetPath As String = BackupFolder & "\" & Config.GameWorld & "_" & Config.GameName & "_" & dirDateFile & ".zip"

        ' The configured user data folder takes priority over the default Saves folder. The first
        ' folder that exists is used.
        If Config.UserDataFolder <> "" AndAlso Directory.Exists(saveGamesPath) Then
            gnSourcePath = saveGamesPath
        ElseIf Directory.Exists(saveAppPath) Then
            gnSourcePath = saveAppPath
        Else
            RATLog("Error: Unable to locate save games, game data not backed up!")
            RATLog(String.Format("Checked in order, the following folders: User Data Folder: {0}{1}Save Default Folder: {2}", saveGamesPath, vbNewLine, saveAppPath))
            Return False
        End If
        Dim success As Boolean = False

        Try

            Await ZipFolder(gnSourcePath, gnTargetPath, Config.Backup.CompressionEnabled)
            success = True

        Catch ex As Exception
            success = False
            RATLog("ERROR: Exception while backing up save game: " & ex.Message)
            LogException(ex)
        End Try

        Return success

    End Function

    ''' <summary>The first of the comma-separated backup folders. Each run writes its sets to every one; they are read from this one.</summary>
    Friend ReadOnly Property FirstBackupFolder As String
        Get
            Return Config.Backup.OutputLocation.Split(","c)(0)
        End Get
    End Property

    ''' <summary>
    ''' Restores one archive of the first backup folder: a save game (it holds Region/) into the save
    ''' folder of the world and game named in the set name, or a game world (it holds map_info.xml)
    ''' into the generated worlds folder. The target folder is emptied first.
    ''' </summary>
    Friend Async Function Restore(ByVal filePath As String) As Task(Of Dictionary(Of String, String))
        Dim feedback As New Dictionary(Of String, String)
        Dim success As Boolean = True
        Dim zipPath As String = FirstBackupFolder & "\" & filePath
        Dim isGameWorld As Boolean = False
        Dim isSaveGame As Boolean = False

        Using archive As ZipArchive = ZipArchive.Open(zipPath)
            For Each entry In archive.Entries
                If Path.GetFileName(entry.Key) = "map_info.xml" Then
                    isGameWorld = True
                    Exit For
                End If
                If entry.Key.StartsWith("Region/") Then
                    isSaveGame = True
                    Exit For
                End If
            Next
        End Using

        If Not isSaveGame And Not isGameWorld Then
            feedback.Add("success", False.ToString)
            feedback.Add("error", "Unable to determine if ZIP file is a Save Game or World Save archive.")
            Return feedback
        End If

        ' The folders the backup reads: the user data folder's when one is set, else the defaults.
        Dim targetPath As String = If(Config.UserDataFolder <> "", Config.UserDataFolder, Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie")
        If isSaveGame Then
            ' The set name is World_Game_Stamp.zip: the world ends at the first "_", the stamp
            ' begins after the last one.
            Dim gameInfo As String() = filePath.Substring(0, filePath.LastIndexOf("_")).Split({"_"c}, 2)
            targetPath &= "\Saves\" & gameInfo(0) & "\" & gameInfo(1)
        Else
            targetPath &= "\GeneratedWorlds\" & Config.GameWorld
        End If

        Await Task.Run(
                Sub()
                    Try
                        If Directory.Exists(targetPath) Then Directory.Delete(targetPath, True)
                        Using archive As ZipArchive = ZipArchive.Open(zipPath)
                            archive.ExtractToDirectory(targetPath)
                        End Using
                    Catch ex As Exception
                        feedback.Add("error", If(isSaveGame, "Error restoring save game", "Error restoring game world"))
                        feedback.Add("error_details", ex.Message)
                        success = False
                    End Try
                End Sub
            )

        feedback.Add("success", success.ToString)
        Return feedback
    End Function

End Module
End Namespace
