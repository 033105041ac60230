Imports System.IO
Imports Telerik.WinControls.UI

Namespace RAT4
Partial Public Class frmSettings

	''' <summary>
	''' The Saves folder of the game's user data folder, as GetSavedGamesFolder builds it.
	''' </summary>
	Private Function GetSavesFolder() As String
		If Server.Config.UserDataFolder <> "" Then Return Server.Config.UserDataFolder & "\Saves"
		Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\7DaysToDie\Saves"
	End Function

	Private Sub FillWithFolderNames(cmb As RadDropDownList, parent As String)
		Dim current As String = cmb.Text
		cmb.Items.Clear()
		If Directory.Exists(parent) Then
			For Each folder In Directory.GetDirectories(parent)
				cmb.Items.Add(Path.GetFileName(folder))
			Next
		End If
		cmb.Text = current
	End Sub

	''' <summary>Lists the worlds that have saves; the typed world name is kept.</summary>
	Friend Sub GetGameWorlds(cmb As RadDropDownList)
		FillWithFolderNames(cmb, GetSavesFolder())
	End Sub

	''' <summary>Lists the saved games of the chosen world; the typed game name is kept.</summary>
	Friend Sub GetGameNames()
		FillWithFolderNames(cmbServerGameName, GetSavesFolder() & "\" & cmbGameWorldName.Text)
	End Sub

	''' <summary>
	''' Lists the backup sets in the first backup folder: the zip files when backups are compressed,
	''' else the folders, in the order FrmRestoreFromBackup lists them.
	''' </summary>
	Friend Sub getBackupFiles(compressed As Boolean)
		lstBackups.Items.Clear()
		Dim folder As String = FirstBackupFolder
		If folder = "" OrElse Not Directory.Exists(folder) Then Exit Sub
		Dim sets As String() = If(compressed, Directory.GetFileSystemEntries(folder, "*.zip", SearchOption.TopDirectoryOnly), Directory.GetDirectories(folder))
		For Each entry In sets
			lstBackups.Items.Add(Path.GetFileName(entry))
		Next
	End Sub

	''' <summary>
	''' The world and save names, as "world,save", of the newest saved game: the one a newly
	''' created server has just generated. "" when there is none.
	''' </summary>
	Friend Function CSGetGameName() As String
		Dim saves As New DirectoryInfo(GetSavesFolder())
		If Not saves.Exists Then Return ""
		Dim newest = (From world In saves.GetDirectories From game In world.GetDirectories Order By game.LastWriteTime Descending Select game).FirstOrDefault
		If newest Is Nothing Then Return ""
		Return newest.Parent.Name & "," & newest.Name
	End Function

End Class
End Namespace
