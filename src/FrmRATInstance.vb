Imports System.Data.SQLite
Imports System.IO
Imports System.Reflection.Emit

Namespace RAT4
Public Class FrmRATInstance

    Friend timestamp As String

    Private Sub FrmRATInstance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set once per form load, so the database name, the renamed server folder and exe, and the
        ' picker default all share one 14-digit stamp.
        timestamp = Date.Now.ToString("yyyyMMddHHmmss")
        Dim dataFolder As String = Utils.GetRATDataFolder()
        txtGameServerPath.Text = Server.Config.ServerPath
        txtDestinationGameServerFolder.Text = "D:\devtest"
        txtNewDBPath.Text = dataFolder & "\7d2d_rat4_" & timestamp & ".db"
        ' The clean DB the program ships is made from the schema when the data folder has none yet.
        _dbSQLite.OpenFile((dataFolder & "\7d2d_rat4_clean.db").Replace("\"c, Path.DirectorySeparatorChar)).Dispose()
    End Sub

    Private Sub btnCreateInstance_Click(sender As Object, e As EventArgs) Handles btnCreateInstance.Click

        ' Cleared so the log shows only this run's results.
        txtRATInstanceLog.Text = ""

        ' On failure the function has already shown its own message box, so only success needs one
        ' here.
        If CreateRATInstance(txtNewDBPath.Text) Then
            MsgBox("Your new RAT, RAT DB and Game Server are now available")
        End If

    End Sub

    Friend Function CreateRATInstance(newDBPath As String) As Boolean
        ' Check if game is running
        If Server.IsRunning(txtGameServerPath.Text) Then
            MsgBox("The 7D2D game server is currently running, please close it before creating a new instance.")
            Return False
        End If

        'Do we have a database?
        Dim dataFolder As String = Utils.GetRATDataFolder()
        Dim cleanDBPath As String = dataFolder & "\7d2d_rat4_clean.db"
        If Not File.Exists(cleanDBPath) Then
            MsgBox("Clean database file not found.")
            Return False
        End If
        'Are we able to take a copy of the database and write a new db file in new location?
        Try
            If Not Directory.Exists(Path.GetDirectoryName(newDBPath)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(newDBPath))
            End If

            ' No overwrite flag, so an existing file at newDBPath throws and ends the run here.
            ' When a check below fails, this copy is removed again, so the user can fix the entry
            ' and create again with the same path.
            File.Copy(cleanDBPath, newDBPath)

        Catch ex As Exception
            MsgBox("Error copying database file: " & ex.Message)
            Return False
        End Try

        'Is there a 7d2d game server to copy?
        If Not System.IO.Directory.Exists(txtGameServerPath.Text) Then
            MsgBox("Game Server Path not found.")
            File.Delete(newDBPath)
            Return False
        End If

        'Is there a destination folder for the game server?
        If txtDestinationGameServerFolder.Text = "" Then
            MsgBox("Destination Folder not specified.")
            File.Delete(newDBPath)
            Return False
        End If

        'Copy current game server to specified destination folder
        If Not System.IO.Directory.Exists(txtDestinationGameServerFolder.Text) Then
            ' Copying runs only when the destination does not exist yet, so an existing folder is
            ' never written into; see the Else branch.
            MsgBox("Click OK to begin game server data copy.  This could take a few minutes depending on your game server data files.  Wait until the next popup box appears to continue.", , "Copy Game Server")
            Try
                Utils.CopyDirectory(txtGameServerPath.Text, txtDestinationGameServerFolder.Text, False)
            Catch ex As Exception
                MsgBox("Error copying game server folder: " & ex.Message)
                Return False
            End Try
            MsgBox("Game server files have been copied successfully, click OK to continue.", , "Copy Game Server")

            'Rename copied game server files to include timestamp
            Try
                ' Rename 7DaysToDieServer_Data folder to 7DaysToDieServer_<timestamp> _Data
                System.IO.Directory.Move(txtDestinationGameServerFolder.Text & "\7DaysToDieServer_Data", txtDestinationGameServerFolder.Text & "\7DaysToDieServer_" & timestamp & " _Data")
            Catch ex As Exception
                MsgBox("Error moving game server data folder: " & ex.Message)
                Return False
            End Try

            Try
                ' Rename 7DaysToDieServer.exe to 7DaysToDieServer_<timestamp> .exe
                System.IO.File.Move(txtDestinationGameServerFolder.Text & "\7DaysToDieServer.exe", txtDestinationGameServerFolder.Text & "\7DaysToDieServer_" & timestamp & " .exe")
            Catch ex As Exception
                MsgBox("Error moving game server exe file: " & ex.Message)
                Return False
            End Try

            ' Reached only after the copy and both renames succeed, so the shortcut never points
            ' at a half-built instance.
            If Not CreateDesktopShortcut(newDBPath) Then
                MsgBox("Error creating desktop shortcut.")
                Return False
            End If

            RATInstanceLog("Your new RAT, RAT DB and Game Server are now available")
            RATInstanceLog("New RAT DB: " & newDBPath)
            RATInstanceLog("New Game Server Folder: " & txtDestinationGameServerFolder.Text)
            RATInstanceLog("Desktop Shortcut: " & txtDesktopShortcutName.Text)

        Else
            MsgBox("Destination Folder already exists.")
            File.Delete(newDBPath)
            Return False
        End If

        Return True
    End Function

    Public Function CreateDesktopShortcut(newDBPath) As Boolean
        Try
            'Note: WshShell is used through late binding.
            ' Create a shortcut to the executable in the desktop folder
            Dim shell As Object = CreateObject("WScript.Shell")
            ' The shortcut name comes straight from the text box. A .lnk with the same name on the
            ' desktop is opened and overwritten by Save.
            Dim shortcut As Object = shell.CreateShortcut(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & txtDesktopShortcutName.Text & ".lnk")
            shortcut.TargetPath = """" & Application.ExecutablePath & """"
            shortcut.Arguments = "-db=""" & newDBPath & """"c
            shortcut.WorkingDirectory = Application.StartupPath
            shortcut.WindowStyle = 1 ' Normal window
            shortcut.Save()
        Catch ex As Exception
            ' Any COM or path error becomes False; the caller shows only a generic message.
            Return False
        End Try

        Return True


    End Function

    Public Sub RATInstanceLog(log As String)

        txtRATInstanceLog.Text = txtRATInstanceLog.Text & log & vbCrLf

    End Sub

    Private Sub btnSourceGameServerLocation_Click(sender As Object, e As EventArgs) Handles btnSourceGameServerLocation.Click
        Dim tmpFolder As String = Utils.GetFolderPath(txtGameServerPath.Text)
        ' Cancel or a missing folder keeps the current text.
        txtGameServerPath.Text = If(tmpFolder <> vbNullString And Directory.Exists(tmpFolder), tmpFolder, txtGameServerPath.Text)
    End Sub

    Private Sub btnDestinationGameServerLocation_Click(sender As Object, e As EventArgs) Handles btnDestinationGameServerLocation.Click
        Dim tmpFolder As String = Utils.GetFolderPath(txtDestinationGameServerFolder.Text)
        txtDestinationGameServerFolder.Text = If(tmpFolder <> vbNullString And Directory.Exists(tmpFolder), tmpFolder, txtDestinationGameServerFolder.Text)
    End Sub

    Private Sub btnDestinationDatabaseLocation_Click(sender As Object, e As EventArgs) Handles btnDestinationDatabaseLocation.Click
        Dim tmpFolder As String = Utils.GetFolderPath(txtNewDBPath.Text)
        txtNewDBPath.Text = If(tmpFolder <> vbNullString And Directory.Exists(tmpFolder), tmpFolder, txtNewDBPath.Text)
        ' The picker returns a folder, so the default file name is appended. For example, D:\x
        ' becomes D:\x\7d2d_rat4_<timestamp>.db.
        If Not txtNewDBPath.Text.EndsWith(".db") Then
            txtNewDBPath.Text = txtNewDBPath.Text & "\7d2d_rat4_" & timestamp & ".db"
        End If
    End Sub
End Class
End Namespace
