' Loads a JSON list of database upgrade steps and compares each step's Version with the
' rat_version stored in the rat table. CheckForUpgrade only reports whether newer steps exist.
' PerformUpgrade first copies the database file to a timestamped backup and stops if that fails.
' It then runs every newer SQL step through frmMain.ratDB. UpgradeItems is shared module state
' that ReadUpgradeFile replaces, so both entry points reload it before filtering.
Imports System.IO
Imports Newtonsoft.Json

Namespace RAT4
Module upgrade
    ''' <summary>
    ''' Filled by JSON deserialization, which matches the upgrade file's keys to these property
    ''' names.
    ''' </summary>
    Private Structure _UpgradeItem 'these match the fields in the json file
        Property Version As Integer
        Property Priority As Integer
        Property ActionType As String
        Property ActionData As String
        Property Description As String
    End Structure

    ''' <summary>
    ''' Stays Nothing, or keeps its previous list, when ReadUpgradeFile fails.
    ''' </summary>
    Private UpgradeItems As List(Of _UpgradeItem)
    ''' <summary>
    ''' Set only by PerformUpgrade, around the loop that applies steps; the loop's exceptions are
    ''' caught, so the flag is cleared again.
    ''' </summary>
    Friend UpgradeInProgress As Boolean = False

    ''' <summary>
    ''' If several rows exist, the last row read wins. On error it returns whatever was read before
    ''' the failure, and the Finally block closes the connection either way.
    ''' </summary>
    Private Function GetRatDBVersion() As String
        Dim SQL As String = "SELECT rat_version FROM rat"
        Dim r As DataTableReader
        Dim dbVersion As String = ""

        With frmMain.ratDB
            Try
                r = .QueryResultsNew(SQL, Nothing)
                If r IsNot Nothing Then
                    If r.HasRows Then
                        While r.Read
                            dbVersion = r.Item("rat_version").ToString.Trim
                        End While
                    End If
                End If

                r.Close()
                r.Dispose()
            Catch ex As Exception
                RATLog("Error getting RAT Version from DB")
                LogException(ex)
            Finally
                .CloseConnection()
            End Try
        End With

        Return dbVersion
    End Function

    ''' <summary>
    ''' Sorting descending puts the highest newer version first. For example, with DB version 5 and
    ''' items 4, 6 and 7, the list is 7 then 6, and the log shows upgrade version 7 with 2 changes.
    ''' </summary>
    Friend Function CheckForUpgrade() As Boolean
        Dim currentVersion As String = GetRatDBVersion()
        Dim upgradeVersion As String

        ReadUpgradeFile()
        Try
            RATLog("Checking for RAT Upgrade")
            Dim upgradeList = (From up In UpgradeItems Where up.Version > currentVersion Order By up.Version Descending).ToList

            If upgradeList.Count = 0 Then
                RATLog($"No upgrade necessary, DB version is: {currentVersion}")

                Return False
            Else
                upgradeVersion = upgradeList(0).Version
            End If

            RATLog($"Current RAT Version: {currentVersion}, Upgrade Version {upgradeVersion}, Total Changes: {upgradeList.Count}")
            If upgradeList.Count = 0 Then Return False
            Return True
        Catch ex As Exception
            RATLog("Error checking for upgrade: " & ex.Message)
        End Try

        Return True
    End Function

    ''' <summary>
    ''' The timestamp has colons removed from the format, and hyphens and spaces removed from the
    ''' result, to make a compact filename suffix. File.Copy does not overwrite, so a backup with
    ''' the same timestamp makes this return False.
    ''' </summary>
    Private Function BackUpRATDB() As Boolean
        Dim tsName As String = Now.ToString(My.Settings.DateTimeFormat.Replace(":", "")) _
            .Replace("-", "") _
            .Replace(" ", "")

        Try
            Dim origName = GetRATDataFolder() & "\7d2d_rat4.db"
            Dim newName = GetRATDataFolder() & "\7d2d_rat4.db_" & tsName

            File.Copy(origName, newName)
            RATLog("Your current RAT DB has been backed up, you can find it at: " & newName)
        Catch ex As Exception
            RATLog("There was a problem making a backup of your current RAT DB file, upgrade halted. Error: " & ex.Message)

            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Steps run by version, then by priority; items (6, p2), (6, p1) and (7, p1) over DB version 5
    ''' run as 6/p1, 6/p2, 7/p1. A failed statement sets ok to False, but later statements and items
    ''' still run. Action types other than SQL are skipped.
    ''' </summary>
    Friend Function PerformUpgrade() As Boolean
        If BackUpRATDB() = False Then Return False

        UpgradeInProgress = True
        Dim currentVersion As String = GetRatDBVersion()

        ReadUpgradeFile()
        Dim ok As Boolean = True

        Try
            For Each upgrade In (From up In UpgradeItems Where up.Version > currentVersion Order By up.Version Ascending, up.Priority Ascending)
                Select Case upgrade.ActionType.ToUpper
                    Case "SQL"
                        ' A trailing semicolon yields an empty last piece, which
                        ' ProcessSQLUpgradeEntry treats as success.
                        Dim statements As String() = upgrade.ActionData.Split(";")

                        RATLog($"Begin: Performing Upgrade, Version: {upgrade.Version} Desc: {upgrade.Description}")
                        For Each s In statements
                            If Not ProcessSQLUpgradeEntry(upgrade, s) Then
                                RATLog($"ERROR: Failed to complete DB Upgrade step: {s}")
                                ok = False  'bad
                            End If
                        Next
                        RATLog($"End: Performing Upgrade, Version: {upgrade.Version} Desc: {upgrade.Description}")
                End Select
            Next

            ' The version is reread so the log reflects what the applied steps wrote.
            RATLog($"Upgrade complete, new DB version is: {GetRatDBVersion()}")
        Catch ex As Exception
            RATLog($"Error during DB upgrade: {ex.Message}")
            ok = False
            LogException(ex)
        End Try

        UpgradeInProgress = False
        Return ok
    End Function

    ''' <summary>
    ''' Blank text counts as success. Otherwise any SqlCommand result except -1 counts as success,
    ''' and exceptions are logged and give False.
    ''' </summary>
    Private Function ProcessSQLUpgradeEntry(upgrade As _UpgradeItem, sqlText As String) As Boolean
        If sqlText Is Nothing OrElse sqlText.Trim = "" Then Return True

        With frmMain.ratDB
            Dim retVal As Integer
            Dim param As New Dictionary(Of String, Object)

            Try
                retVal = .SqlCommand(sqlText, param)
                If retVal <> -1 Then Return True
            Catch ex As Exception
                RATLog($"Error performing upgrade step: {sqlText}")
                LogException(ex)
            End Try
        End With

        Return False
    End Function

    Friend Sub ReadUpgradeFile()
        Try
            Dim data As String
            ' A custom file in the data folder takes precedence over the bundled support file.
            Dim customFile = GetRATDataFolder() & "\upgrade_custom.dat"

            If File.Exists(customFile) Then
                data = File.ReadAllText(customFile)
            Else
                data = File.ReadAllText(Application.StartupPath & "\support_files\upgrade.dat")
            End If

            UpgradeItems = JsonConvert.DeserializeObject(Of List(Of _UpgradeItem))(data)
        Catch ex As Exception
            RATLog($"Error reading RAT upgrade.dat file: {ex.Message}")
            LogException(ex)
        End Try
    End Sub
End Module
End Namespace
