' Saves and loads the scheduler's appointments as an iCalendar file in the RAT data folder, and
' runs the actions of appointments that fall in the current minute. When CheckForEvent is called,
' it passes each matching undismissed appointment to ProcessEvent. ProcessEvent chooses the action
' by the appointment's resource name. Restart actions read key=value settings from the description
' through GetShutdownParams, and the command action sends each description line through
' PerformCommands. Export and Import use the same default file name, and Import puts the previous
' appointments back if reading fails.
Imports System.IO
Imports System.Timers
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Namespace RAT4
Module scheduled_events

    ''' <summary>
    ''' Errors are logged and not rethrown, and the same scheduler instance is always returned. For
    ''' example, a display name of "Main" writes "Main_schedule.dat".
    ''' </summary>
    Public Function Export(ByVal scheduler As RadScheduler, Optional fileName As String = "") As RadScheduler
        If fileName = "" Then fileName = Server.Config.DisplayName & "_schedule.dat"
        Dim calendarExporter As ISchedulerExporter = New SchedulerICalendarExporter2(scheduler.Resources)

        Try
            Dim localpath As String = GetRATDataFolder() & "\" & fileName

            ' File.Create overwrites any existing file, so each export replaces the previous one.
            Using myFile As Stream = File.Create(localpath)
                scheduler.[Export](myFile, calendarExporter)
            End Using
        Catch ex As Exception
            Utils.RATLog("Error exporting scheduler data", False, Nothing, False)
            LogException(ex)
        End Try
        Return scheduler
    End Function
    Public Function Import(scheduler As RadScheduler, Optional fileName As String = "") As RadScheduler
        If fileName = "" Then fileName = Server.Config.DisplayName & "_schedule.dat"
        Dim calendarImporter As ISchedulerImporter = New SchedulerICalendarImporter2(scheduler.Resources)
        ' The snapshot is taken before anything is cleared so the catch block can restore it. If
        ' the file does not exist, the current appointments stay as they are.
        Dim saved = scheduler.Appointments.ToList()
        Try
            Dim localpath As String = GetRATDataFolder() & "\" & fileName
            If File.Exists(localpath) Then
                scheduler.Appointments.Clear()

                Using myFile As Stream = File.OpenRead(localpath)

                    scheduler.Import(myFile, calendarImporter)
                End Using

            End If
        Catch ex As Exception
            Utils.RATLog("Error importing scheduler data", False, Nothing, False)
            LogException(ex)
            ' This discards any appointments that were partly imported before the saved list is
            ' added back.
            scheduler.Appointments.Clear()
            For Each a In saved
                scheduler.Appointments.Add(a)
            Next
        End Try
        Return scheduler
    End Function
    ''' <summary>
    ''' Always returns an empty string. The matching is only as precise as the minute.
    ''' </summary>
    Friend Function CheckForEvent() As String
        If IsNothing(frmMain.SEvents) Then Return ""
        For Each apt As Appointment In frmMain.SEvents.Appointments.Where(Function(a) Not a.Dismissed)
            ' The "g" format has no seconds, so the start time and the current time are compared
            ' to the minute. Both strings have ". " replaced in the same way.
            Dim sTime = apt.StartDateTime.ToString("g").Replace(". ", ".")
            Dim nowTime = Now.ToString("g").Replace(". ", ".")
            ' A zero-length window at the current minute catches occurrences of recurring
            ' appointments.
            Dim matched As IEnumerable(Of IEvent) = apt.GetOccurrences(CDate(nowTime), CDate(nowTime))
            If matched.Count > 0 Then
                ProcessEvent(apt)
            Else
                ' A start time that matches the current minute exactly is the fallback when no
                ' occurrence was found.
                If sTime = nowTime Then
                    ProcessEvent(apt)
                End If
            End If

        Next

        Return ""
    End Function
    Public Structure _appointment
        Public Desc As String
        Public Subject As String
        Public Location As String
        Public Summary As String
        Public StatusId As String
        Public ResourceId As String
        Public StartTime As DateTime
        Public EndTime As DateTime
        Public Dismissed As Boolean
    End Structure

    ''' <summary>
    ''' Splits on CR and then trims the LF that CRLF leaves at the start of each following key. For
    ''' example, "MINUTES=5\r\nSECONDS=30" gives MINUTES→"5" and SECONDS→"30". A line without "=" or
    ''' a duplicate key throws inside the inner Try. That line is logged and skipped, and an earlier
    ''' value for the key is kept.
    ''' </summary>
    Private Function GetShutdownParams(shutdownParams As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        Try
            Dim lines As String() = shutdownParams.Split(vbCr)
            For Each line As String In lines

                Dim keyValue As String() = line.Split(New Char() {"="c})
                Try
                    result.Add(keyValue(0).Trim((ControlChars.Lf)), keyValue(1).Trim(New Char() {}))
                Catch ex As Exception
                    cev.WriteToLogFile("Invalid Param count in GetShutdownParams: " & shutdownParams, "RAT", "")
                    LogException(ex)
                End Try
            Next
        Catch ex As Exception
            cev.WriteToLogFile("Invalid Param count in outer GetShutdownParams: " & shutdownParams, "RAT", "")
            LogException(ex)
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Token parsing happens for each line. Lines starting with "." go to the script engine and all
    ''' other lines go to the server. The first failure stops the remaining lines and returns False.
    ''' </summary>
    Private Function PerformCommands(commands As String) As Boolean
        Dim cmds As String() = Split(commands, vbCrLf)
        For Each cmd As String In cmds
            Try
                cmd = cev.ParseAllTokens(cmd, Nothing, Nothing)

                If cmd.StartsWith(".") Then
                    Dim evtSend As New cev._event()
                    evtSend.Name = "SHEDULED_COMMAND"
                    evtSend.Script = cmd
                    script.ProcessEventScript(evtSend)
                Else
                    Server.Send(cmd, False, Nothing)
                End If
            Catch ex As Exception
                Utils.RATLog("Error sending command: " & cmd, False, Nothing, False)
                Return False
            End Try
        Next
        Return True
    End Function
    ''' <summary>
    ''' Async Sub, so callers do not wait for the restart or countdown to finish.
    ''' </summary>
    Private Async Sub ProcessEvent(apt As Appointment)
        If IsNothing(apt.ResourceId) Then
            Return
        End If
        Dim eventName As String = apt.ResourceId.KeyValue.ToString.ToUpper
        Select Case eventName
            Case "LOCAL SERVER RESTART"
                cev.WriteToLogFile("Local Server Restart", "RAT", "")
                cev.WriteToLogFile("Calling GetShutdownParams, with params: " & apt.Description, "RAT", "")
                Dim ssetting As Dictionary(Of String, String) = GetShutdownParams(apt.Description)
                ' Missing keys default to restart True and to 0 minutes and 0 seconds. A value
                ' that is not Boolean or numeric makes CBool or CInt throw.
                Dim [restart] As Boolean = CBool(If(ssetting.ContainsKey("RESTART"), ssetting("RESTART"), True))
                Dim minutes As Integer = CInt(If(ssetting.ContainsKey("MINUTES"), ssetting("MINUTES"), 0))
                Dim seconds As Integer = CInt(If(ssetting.ContainsKey("SECONDS"), ssetting("SECONDS"), 0))
                ' A restart is skipped while the bloodmoon event variable is true.
                If cev.GetEventVar("bloodmoon_now") = True Then
                    Utils.RATLog("Scheduled restart happened during bloodmoon, skipping restart.", False, Nothing, False)
                    Return
                End If
                Await cev.ProcessEvent("SERVER RESTART", "", Nothing, Nothing)
                ' The countdown is chosen by minutes only. MINUTES=0 with SECONDS=30 shuts down at
                ' once, while MINUTES=5 starts a countdown.
                If minutes = 0 Then
                    Server.ServerShutdown([restart])
                Else
                    Server.BeginServerShutdownCountDown(minutes, seconds, [restart])
                End If
            Case "REMOTE SERVER RESTART"
                cev.WriteToLogFile("Remote Server Restart", "RAT", "")
                cev.WriteToLogFile("Calling GetShutdownParams, with params: " & apt.Description, "RAT", "")
                Dim ssetting As Dictionary(Of String, String) = GetShutdownParams(apt.Description)
                Dim minutes As Integer = CInt(If(ssetting.ContainsKey("MINUTES"), ssetting("MINUTES"), 0))
                Dim seconds As Integer = CInt(If(ssetting.ContainsKey("SECONDS"), ssetting("SECONDS"), 0))
                If cev.GetEventVar("bloodmoon_now") = True Then
                    Utils.RATLog("Scheduled restart happened during bloodmoon, skipping restart.", False, Nothing, False)
                    Return
                End If
                Await cev.ProcessEvent("SERVER RESTART", "", Nothing, Nothing)
                If minutes = 0 Then
                    ' Always passes False for restart, and any RESTART key is ignored.
                    Server.ServerShutdown(False)
                Else
                    Server.BeginServerShutdownCountDown(minutes, seconds, False)
                End If
            Case "PERFORM COMMANDS"
                cev.WriteToLogFile("Perform Commands", "RAT", "")
                cev.WriteToLogFile("Calling PerformCommands, with params: " & apt.Description, "RAT", "")
                ' Commands run only while the telnet connection is up. Otherwise they are dropped,
                ' and the result of PerformCommands is not used.
                If frmMain.telCon.IsConnected Then
                    PerformCommands(apt.Description)
                End If

        End Select
    End Sub


End Module
End Namespace
