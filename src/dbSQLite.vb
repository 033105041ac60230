Imports System.IO
Imports Mono.Data.Sqlite

Namespace DBSQLite
    ''' <summary>
    ''' The program's SQLite store. The file is the -db= argument when one is given (a RAT instance
    ''' shortcut), else 7d2d_rat4.db in the RAT data folder. A missing file is created from
    ''' support_files\schema.sql. The connection opens on first use and after CloseConnection.
    ''' </summary>
    Public Class _dbSQLite
        Private conn As SqliteConnection
        Private ReadOnly dbLock As New Object

        Friend ReadOnly Property DBPath As String
            Get
                For Each arg In Environment.GetCommandLineArgs
                    If arg.StartsWith("-db=", StringComparison.OrdinalIgnoreCase) Then Return arg.Substring(4).Trim(""""c, " "c)
                Next
                Return RAT4.GetRATDataFolder() & "\7d2d_rat4.db"
            End Get
        End Property

        Private Function GetConnection() As SqliteConnection
            If conn Is Nothing Then conn = OpenFile(DBPath.Replace("\"c, Path.DirectorySeparatorChar))
            Return conn
        End Function

        ''' <summary>Opens a DB file; a missing one is created from support_files\schema.sql.</summary>
        Friend Shared Function OpenFile(file As String) As SqliteConnection
            Dim isNew As Boolean = Not IO.File.Exists(file)
            Dim c As New SqliteConnection("Data Source=" & file & ";Version=3;")
            c.Open()
            If isNew Then
                Using cmd As New SqliteCommand(IO.File.ReadAllText(Application.StartupPath & "\support_files\schema.sql"), c)
                    cmd.ExecuteNonQuery()
                End Using
            End If
            Return c
        End Function

        Private Function NewCommand(sql As String, params As Dictionary(Of String, Object)) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, GetConnection())
            If params IsNot Nothing Then
                For Each p In params
                    Dim name As String = "@" & p.Key.TrimStart("@"c)
                    If sql.Contains(name) Then cmd.Parameters.AddWithValue(name, If(p.Value, DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        ''' <summary>Runs a query and returns its rows, or Nothing on error.</summary>
        Public Function QueryResultsNew(sql As String, Optional params As Dictionary(Of String, Object) = Nothing) As DataTableReader
            SyncLock dbLock
                Try
                    Dim table As New DataTable
                    ' A join repeats key values, so the loaded table must not enforce constraints.
                    Dim rows As New DataSet With {.EnforceConstraints = False}
                    rows.Tables.Add(table)
                    Using cmd = NewCommand(sql, params), reader = cmd.ExecuteReader()
                        table.Load(reader)
                    End Using
                    Return table.CreateDataReader()
                Catch ex As Exception
                    RAT4.RATLog("DB query error: " & ex.Message & " SQL: " & sql)
                    Return Nothing
                End Try
            End SyncLock
        End Function

        ''' <summary>Runs a statement: the new rowid for an INSERT, else the rows changed; -1 on error.</summary>
        Public Function SqlCommand(sql As String, params As Dictionary(Of String, Object)) As Integer
            SyncLock dbLock
                Try
                    Using cmd = NewCommand(sql, params)
                        Dim changed As Integer = cmd.ExecuteNonQuery()
                        If sql.TrimStart.StartsWith("INSERT", StringComparison.OrdinalIgnoreCase) Then
                            cmd.CommandText = "SELECT last_insert_rowid()"
                            cmd.Parameters.Clear()
                            Return CInt(cmd.ExecuteScalar())
                        End If
                        Return changed
                    End Using
                Catch ex As Exception
                    RAT4.RATLog("DB command error: " & ex.Message & " SQL: " & sql)
                    Return -1
                End Try
            End SyncLock
        End Function

        ''' <summary>Builds an INSERT, UPDATE or DELETE with a @key placeholder for each field.</summary>
        Public Function SqlCommandTextBuilder(action As String, table As String, fields As Dictionary(Of String, Object), where As String) As String
            Dim names = fields.Keys.Select(Function(k) k.TrimStart("@"c)).ToList
            Select Case action.ToUpper
                Case "INSERT"
                    Return $"INSERT INTO {table} ({String.Join(", ", names)}) VALUES ({String.Join(", ", names.Select(Function(n) "@" & n))}) {where}".Trim
                Case "UPDATE"
                    Return $"UPDATE {table} SET {String.Join(", ", names.Select(Function(n) n & " = @" & n))} {where}".Trim
                Case Else
                    Return $"DELETE FROM {table} {where}".Trim
            End Select
        End Function

        ''' <summary>Frees the file; the next call opens it again.</summary>
        Public Sub CloseConnection()
            SyncLock dbLock
                If conn IsNot Nothing Then
                    conn.Close()
                    conn.Dispose()
                    conn = Nothing
                End If
            End SyncLock
        End Sub

        ''' <summary>Compacts the database file.</summary>
        Public Sub CleanDB()
            If SqlCommand("VACUUM", Nothing) <> -1 Then RAT4.RATLog("Database cleaned")
        End Sub
    End Class
End Namespace
