' Handles Discord test-connection events and the one-click server creation flow for the settings
' form, and imports scheduler appointments from iCalendar data. The Discord handlers turn
' indicator images green and set the test flags once the gateway connects and a guild becomes
' available. The create-server button copies its fields into the main settings, saves, downloads
' and starts the server, waits on the user while the world generates, then reads back the world
' and game names, saves again and opens the telnet connection. The importer subclass removes
' duplicate appointments and fills resources, status and background from extra calendar
' properties.
Imports System.Runtime.InteropServices
Imports Discord
Imports Discord.WebSocket
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Scheduler
Imports Telerik.WinControls.UI.Scheduler.ICalendar

Namespace RAT4
Partial Public Class frmSettings
    Inherits RadForm

#Region "Discord Code"
    ''' <summary>
    ''' Has no Await, so it finishes synchronously; it only turns the gateway indicator green.
    ''' </summary>
    Friend Async Function DiscordConnected_test() As Task
        lblDiscordGatewayConnection.Image = ilMain.Images("GreenLight.png")
    End Function

    Friend Async Function iDiscordGuildAvailable_test(e As SocketGuild) As Task
        Await GuildAvailable_test(e)
    End Function

    ''' <summary>
    ''' Sets both test flags together, so a test that completes because a guild became available
    ''' always counts as a success.
    ''' </summary>
    Friend Async Function GuildAvailable_test(e As SocketGuild) As Task
        lblDiscordServerConnection.Image = ilMain.Images("GreenLight.png")
        DiscordTestSuccess = True
        DiscordTestComplete = True
    End Function


    Friend Async Function iDiscordGuildUnavailable_test(e As SocketGuild) As Task
        Await GuildUnavailable_test(e)
    End Function
    Friend Async Function GuildUnavailable_test(e As SocketGuild) As Task

    End Function

    Friend Async Function iDiscordMessage_test(dMessage As SocketMessage) As Task
        Await IncMessage_test(dMessage)
    End Function

    ''' <summary>
    ''' Messages from bots return before the content is read.
    ''' </summary>
    Friend Async Function IncMessage_test(dMessage As SocketMessage) As Task
        Dim sMessage As String
        If dMessage.Source = MessageSource.Bot Then Exit Function
        sMessage = dMessage.Content

    End Function

#End Region

#Region "Create Server Code"

    ''' <summary>
    ''' Checks the inputs, copies the create-server fields into the regular settings controls, then
    ''' installs, starts and connects to the server, stopping at the first failure or cancel.
    ''' </summary>
    Private Async Sub btnCSCreateServer_Click(sender As Object, e As EventArgs) Handles btnCSCreateServer.Click
        ' The SteamCMD path must be an existing directory, but the server path only has to be
        ' non-empty; in VB comparing a String to Nothing is also true for "".
        If Not IO.Directory.Exists(txtCreateServerSteamCMDPath.Text) Then
            RadMessageBox.Show(Me, "You must specify a valid path to SteamCMD.", "SteamCMD Path Not Specified", MessageBoxButtons.OK, RadMessageIcon.Error)
            Exit Sub
        End If

        If txtCSServerPath.Text = Nothing Then
            RadMessageBox.Show(Me, "You must specify a server path.", "Server Path Not Specified", MessageBoxButtons.OK, RadMessageIcon.Error)
            Exit Sub
        End If
        txtServerPath.Text = txtCSServerPath.Text
        txtSteamCMDPath.Text = txtCreateServerSteamCMDPath.Text     'Moving the steamcmd path over to the original location so its saved for later use.
        cmbServerVisibility.SelectedIndex = cmbCSServerVisibility.SelectedIndex
        txtServerPort.Text = txtCSServerPort.Text
        txtServerName.Text = txtCSServerName.Text
        txtServerPassword.Text = txtCSServerPassword.Text
        txtTelnetPort.Text = txtCSTelnetPort.Text
        txtTelnetPassword.Text = txtCSTelnetPassword.Text
        ' The connection uses the remote port and password, which these two fields were shown from.
        txtRemotePort.Text = txtCSTelnetPort.Text
        txtRemotePassword.Text = txtCSTelnetPassword.Text
        ' "RWG" is set before generation and replaced later by the world name read back from the
        ' server.
        cmbGameWorldName.Text = "RWG"
        cmbServerGameName.Text = txtCSSaveGameName.Text
        txtServerWorldGenSeed.Text = txtCSWorldGenSeed.Text
        nudServerWorldGenSize.Value = spnCSWorldGenSize.Value
        swLocalServerEnabled.Value = True
        swLocalServerWriteServerConfigOnStart.Value = True
        swRemoteOverride.Value = True
        txtDisplayName.Text = txtCSServerName.Text
        swLocalServerEnabled.Value = True
        ' The Tag of whichever version radio button is checked becomes the SteamCMD game version.
        cmbSteamCMDGameVersion.Text = If(rdoCSStableVersion.IsChecked, rdoCSStableVersion.Tag, rdoCSExperimentalVersion.Tag)


        ' Saves the copied values before the download, so they persist even if a later step fails.
        SaveSettings(False)

        If Server.Install(txtCSServerPath.Text, True, "", Nothing) Then
            If RadMessageBox.Show(Me, "Server files downloaded successfully, click OK to start the server and begin the game world generation.", "Server Downloaded", MessageBoxButtons.OKCancel, RadMessageIcon.Info) = DialogResult.OK Then
                Dim started As Boolean
                'Started the server, moving on.
                Server.ServerManuallyStopped = False
                ' Turned off so a scheduled restart cannot interrupt world generation.
                RATInternalTimers("RESTARTSERVER").Enabled = False  'Disable restart during generation, re-enable later.
                started = Server.StartServer()
                ' The main form's status display is updated whether or not the start succeeded.
                frmMain.UpdateServerStatusDisplay(started)
                If Not started Then
                    RadMessageBox.Show(Me, "There was an error starting the server.", "Server Start Error", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                    Exit Sub
                End If
                RadMessageBox.Show(Me, "Server started successfully, however it can take anywhere from 5-20 minutes for your game world to be generated based on the world size you selected and your computer hardware.  Click OK to continue.", "Server Started", MessageBoxButtons.OK, RadMessageIcon.Info)
                ' This modal box is the only pause in the flow; the world and game names below are
                ' read only after the user clicks OK.
                RadMessageBox.Show(Me, "*** WAIT HERE *** Wait until you see 'INF [Steamworks.NET] GameServer.LogOn successful' at the bottom of the terminal window that opened (it'll be near the last line when it appears), click OK to complete the setup.", "Complete Server Setup", MessageBoxButtons.OK, RadMessageIcon.Info)
                GetGameWorlds(cmbGameWorldName)
                GetGameNames()
                Try
                    ' CSGetGameName is expected to return "world,game"; for "A,B" the world
                    ' becomes "A" and the game "B". A value with no comma throws on index 1, which
                    ' is caught and logged, and the second save still runs.
                    cmbGameWorldName.Text = CSGetGameName().Split(",")(0)
                    cmbServerGameName.Text = CSGetGameName().Split(",")(1)
                Catch ex As Exception
                    RATLog($"Error setting game name and world name: {ex.Message}", False, Nothing, False)
                End Try
                ' The second save stores the world and game names found after generation.
                Call SaveSettings(False)
                ' The result of the telnet connection decides which final message the user sees.
                If Await Server.Connect(frmMain.telCon) Then
                    RadMessageBox.Show(Me, $"RAT was able to successfully connect to your game server!!  Now you can finish configuring your server as you would like.  Remember to restart your server for those changes to be applied.", "Completed Server Setup", MessageBoxButtons.OK, RadMessageIcon.Info)
                Else
                    RadMessageBox.Show(Me, $"There was a problem making the telnet connection to your server.  RAT needs this to function correctly. Please see our Discord server for more help: ", "Server Connection Failed", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                End If
            End If
        Else
            RadMessageBox.Show(Me, "There was an error downloading the server files.", "Server Download Error", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Extends the Telerik iCalendar importer so each imported event appears once per UniqueId and
''' picks up resources and the custom status and background properties.
''' </summary>
Public Class SchedulerICalendarImporter2
    Inherits SchedulerICalendarImporter

    ''' <summary>
    ''' Shared with the caller and added to during import whenever an event names a resource ID that
    ''' is not yet present.
    ''' </summary>
    Private m_Resources As SchedulerResourceCollection

    Public Sub New(ByVal resources As SchedulerResourceCollection)
        m_Resources = resources
    End Sub

    ''' <summary>
    ''' Runs the base import, then keys events by UniqueId so a later event replaces an earlier one
    ''' with the same ID; for events with IDs A, B, A the collection ends with two events, and the
    ''' kept A is the second one.
    ''' </summary>
    Protected Overrides Sub GetAppointments(ByVal calendar As Scheduler.ICalendar.CalObject, ByVal collection As ICollection(Of IEvent))
        MyBase.GetAppointments(calendar, collection)
        Dim appointmentsMap As New Dictionary(Of EventId, IEvent)()

        For Each apt As Telerik.WinControls.UI.IEvent In collection
            appointmentsMap(apt.UniqueId) = apt
        Next
        collection.Clear()
        For Each apt As Telerik.WinControls.UI.IEvent In appointmentsMap.Values
            collection.Add(apt)
        Next
    End Sub

    Protected Overrides Sub ApplyAdditionalData(ByVal appointment As Telerik.WinControls.UI.IEvent, ByVal calObject As Scheduler.ICalendar.CalObject)
        MyBase.ApplyAdditionalData(appointment, calObject)
        ' Resource IDs are added only when the calendar object carries a RESOURCES property.
        Dim resourceProp As Scheduler.ICalendar.CalProperty = calObject("RESOURCES")
        If resourceProp IsNot Nothing Then
            AddResourceIds(resourceProp, appointment)
        End If
        ' The custom X-RAT3 status and background values are copied straight onto the appointment
        ' when present, and otherwise left as the base import set them.
        Dim statusId As Scheduler.ICalendar.CalProperty = calObject("X-RAT3-STATUS")
        If statusId IsNot Nothing Then appointment.StatusId = statusId.Value
        Dim backgroundId As Scheduler.ICalendar.CalProperty = calObject("X-RAT3-BACKGROUND")
        If backgroundId IsNot Nothing Then appointment.BackgroundId = backgroundId.Value
    End Sub

    Private Sub AddResourceIds(ByVal prop As Scheduler.ICalendar.CalProperty, ByVal appointment As IEvent)
        ' Splits on both semicolons and commas and drops empty pieces, so "R1;R2,,R3" gives R1, R2
        ' and R3.
        Dim resources As String() = Scheduler.ICalendar.CalProperty.ToText(prop).Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
        For Each resource As String In resources
            If m_Resources.GetById(resource) Is Nothing Then
                ' An unknown ID becomes a new resource whose ID and name are both that text, so
                ' the appointment always refers to a resource that exists in the collection.
                m_Resources.Add(New Telerik.WinControls.UI.Resource(resource, resource))
            End If
            appointment.ResourceIds.Add(New EventId(resource))
        Next
    End Sub
End Class


End Namespace
