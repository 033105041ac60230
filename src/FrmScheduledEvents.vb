' Hosts a Telerik scheduler for timed server actions and keeps it in step with scheduled_events
' and frmMain. On load it restores the saved window size and position, switches to week view, and
' fills the status and background tables. It then passes the scheduler through
' scheduled_events.Import, keeps the returned instance, and adds any of the three action resources
' that are still missing. Opening an appointment runs two handlers in turn: the showing handler
' stores the dialog in a field and hooks its Shown event, and Shown relabels controls and hooks
' the resource checklist, whose handler reads that stored dialog. On close the geometry is saved
' to settings, and the scheduler is exported, handed to frmMain.SEvents, and the form is disposed.
Option Strict On
Imports System.ComponentModel
Imports Telerik.WinControls.UI
Namespace RAT4
Public Class FrmScheduledEvents
    ''' <summary>
    ''' Assigned each time an edit dialog is about to show, to the appointment that dialog edits.
    ''' </summary>
    Private CurrentAppointment As Appointment
    ''' <summary>
    ''' Read by checkedCmbResource_ItemCheckedChanged to find the description box, so it only holds
    ''' a value once the showing handler has run for some dialog.
    ''' </summary>
    Private CurrentAppointmentDialog As Telerik.WinControls.UI.Scheduler.Dialogs.EditAppointmentDialog
    Private Sub btnNewEvent_Click(sender As Object, e As EventArgs) Handles btnNewEvent.Click
        ' Starts one minute from now and lasts one minute; status 2 ("Open") and background 104
        ' ("Orange") are ids registered in SetupAppointmentView and match the defaults given to
        ' new appointments in the showing handler.
        Dim MyNewApp As New Appointment(DateTime.Now.AddMinutes(1), TimeSpan.FromMinutes(1), "Summary", "Description")
        MyNewApp.StatusId = 2
        MyNewApp.BackgroundId = 104
        Me.calScheduledEvents.Appointments.Add(MyNewApp)
    End Sub

    Private Sub FrmScheduledEvents_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.saveWindows = True Then
            ' Both settings must be non-empty, and each holds two comma-separated integers as
            ' written by the Closing handler, e.g. "800,600" splits into width 800 and height 600.
            If Not My.Settings.windowSizeSchedules = "" AndAlso Not My.Settings.windowLocationSchedules = "" Then
                Dim SizeStr As String() = My.Settings.windowSizeSchedules.Split(","c)

                Me.Size = New Size(Integer.Parse(SizeStr(0)), Integer.Parse(SizeStr(1)))

                Dim LocationStr As String() = My.Settings.windowLocationSchedules.Split(","c)

                Me.Location = New Point(Integer.Parse(LocationStr(0)), Integer.Parse(LocationStr(1)))
            End If
        End If

        ' The ruler code at the end of this method casts the view element to
        ' SchedulerDayViewElement.
        calScheduledEvents.ActiveViewType = SchedulerViewType.Week
        ' Statuses and backgrounds are registered before Import, so the tables exist when
        ' appointments arrive.
        SetupAppointmentView()

        ' The returned scheduler replaces the field, and the resource check below runs against it.
        calScheduledEvents = scheduled_events.Import(calScheduledEvents, "")

        Dim SchedulerResource As Telerik.WinControls.UI.SchedulerResourceCollection = calScheduledEvents.Resources
        Dim strResources As List(Of String) = New List(Of String)
        strResources.Add("Local Server Restart")
        strResources.Add("Remote Server Restart")
        strResources.Add("Perform Commands")
        ' Each required name is compared case-insensitively with every existing resource, so an
        ' imported "local server restart" counts as present and no duplicate is added on later
        ' loads.
        For Each res As String In strResources
            Dim resCheck As Boolean = False
            For Each s As Telerik.WinControls.UI.IResource In SchedulerResource
                If s.Name.ToUpper = res.ToUpper Then
                    resCheck = True
                End If
            Next
            If resCheck = False Then
                ' The name serves as both the resource id and its display name.
                calScheduledEvents.Resources.Add(New Telerik.WinControls.UI.Resource(res, res))
            End If
        Next

        Dim viewElement As SchedulerDayViewElement = TryCast(calScheduledEvents.SchedulerElement.ViewElement, SchedulerDayViewElement)
        Dim ruler As RulerPrimitive = viewElement.DataAreaElement.Ruler

        ' "hh" and "mm" are .NET custom format parts, giving 12-hour hours and minutes. The
        ' navigator's day and week handlers repeat this assignment.
        ruler.FormatStrings = New RulerFormatStrings("hh", "mm", "hh", "mm")
    End Sub
    Private Sub SetupAppointmentView()
        ' Clearing first leaves exactly the ids added here: 0, 2, 3, 4 and 5. There is no id 1.
        calScheduledEvents.Statuses.Clear()
        calScheduledEvents.Statuses.Add(New AppointmentStatusInfo(0, "None", Color.White, Color.White, AppointmentStatusFillType.Solid))
        calScheduledEvents.Statuses.Add(New AppointmentStatusInfo(2, "Open", Color.LightGreen, Color.Green, AppointmentStatusFillType.Gradient))
        calScheduledEvents.Statuses.Add(New AppointmentStatusInfo(3, "Closed", Color.PaleVioletRed, Color.Red, AppointmentStatusFillType.Gradient))
        calScheduledEvents.Statuses.Add(New AppointmentStatusInfo(4, "Available", Color.Green, Color.White, AppointmentStatusFillType.Hatch))
        calScheduledEvents.Statuses.Add(New AppointmentStatusInfo(5, "Unavailable", Color.Red, Color.White, AppointmentStatusFillType.Hatch))

        calScheduledEvents.Reminders.Clear()
        calScheduledEvents.Backgrounds.Clear()
        ' Ids 100–109 use the same colour for both fill colours, giving a single-colour
        ' background.
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(100, "White", Color.White, Color.White, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(101, "Gray", Color.LightGray, Color.LightGray, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(102, "Dark Red", Color.MediumVioletRed, Color.MediumVioletRed, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(103, "Red", Color.Red, Color.Red, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(104, "Orange", Color.Orange, Color.Orange, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(105, "Yellow", Color.Yellow, Color.Yellow, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(106, "Green", Color.DarkSeaGreen, Color.DarkSeaGreen, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(107, "Light Blue", Color.LightBlue, Color.LightBlue, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(108, "Blue", Color.CornflowerBlue, Color.CornflowerBlue, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(109, "Purple", Color.MediumPurple, Color.MediumPurple, Color.Black, Color.Transparent))

        ' Ids 110–118 pair white with one of the colours used above.
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(110, "White/Gray", Color.White, Color.LightGray, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(111, "White/Dark Red", Color.White, Color.MediumVioletRed, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(112, "White/Red", Color.White, Color.Red, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(113, "White/Orange", Color.White, Color.Orange, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(114, "White/Yellow", Color.White, Color.Yellow, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(115, "White/Green", Color.White, Color.DarkSeaGreen, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(116, "White/Light Blue", Color.White, Color.LightBlue, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(117, "White/Blue", Color.White, Color.CornflowerBlue, Color.Black, Color.Transparent))
        calScheduledEvents.Backgrounds.Add(New AppointmentBackgroundInfo(118, "White/Purple", Color.White, Color.MediumPurple, Color.Black, Color.Transparent))
    End Sub

    Private Sub calScheduledEvents_AppointmentRender(sender As Object, args As AppointmentRenderEventArgs) Handles calScheduledEvents.AppointmentRender

    End Sub

    Private Sub FrmScheduledEvents_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        scheduled_events.Export(calScheduledEvents, "")
        frmMain.SEvents = calScheduledEvents
        Me.Dispose()
    End Sub

    Private Sub calScheduledEvents_AppointmentEditDialogShowing(sender As Object, e As AppointmentEditDialogShowingEventArgs) Handles calScheduledEvents.AppointmentEditDialogShowing
        ' The cast requires the edited item to be an Appointment.
        CurrentAppointment = CType(e.Appointment, Appointment)

        Dim dialog As Scheduler.Dialogs.EditAppointmentDialog = CType(e.AppointmentEditDialog, Scheduler.Dialogs.EditAppointmentDialog)
        CurrentAppointmentDialog = dialog
        If dialog IsNot Nothing Then
            ' Removing before adding keeps a single Shown subscription if the same dialog instance
            ' is shown again. The same pattern appears at the end of this method.
            RemoveHandler dialog.Shown, AddressOf AppointmentEditDialog_Shown
            AddHandler dialog.Shown, AddressOf AppointmentEditDialog_Shown
        End If

        ' This is how you get the references to the components of the dialog
        Dim reminderDropdown As Control = dialog.Controls.Find("radDropDownListReminder", True)(0)
        ' Controls.Find with True searches nested child controls, so these controls are found
        ' inside panels too.
        If reminderDropdown IsNot Nothing Then reminderDropdown.Visible = False
        Dim reminderLabel As Control = dialog.Controls.Find("radLabelReminder", True)(0)
        If reminderLabel IsNot Nothing Then reminderLabel.Visible = False
        ' An appointment not yet in the collection is a new one, and only new ones get the default
        ' name, blank location, orange background and "Open" status.
        Dim exist As Boolean = calScheduledEvents.Appointments.Contains(e.Appointment)
        If Not exist Then
            e.Appointment.Summary = "New RAT Scheduled Event"
            e.Appointment.Location = ""
            e.Appointment.BackgroundId = 104
            e.Appointment.StatusId = 2
        End If

        RemoveHandler e.AppointmentEditDialog.Shown, AddressOf AppointmentEditDialog_Shown
        AddHandler e.AppointmentEditDialog.Shown, AddressOf AppointmentEditDialog_Shown
    End Sub
    ''' <summary>
    ''' Hooked in AppointmentEditDialog_Shown. Only checking an item reacts, and a template is
    ''' written only into an empty description. For example, checking "Remote Server Restart" with a
    ''' blank description yields the two lines MINUTES=5 and SECONDS=10. Unchecking does nothing,
    ''' and "PERFORM COMMANDS" adds no text.
    ''' </summary>
    Private Sub checkedCmbResource_ItemCheckedChanged(ByVal sender As Object, ByVal e As RadCheckedListDataItemEventArgs)
        If e.Item.Checked Then
            Select Case e.Item.Text.ToUpper()
                Case "LOCAL SERVER RESTART"
                    ' Uses the dialog stored by the showing handler, not the sender of this event.
                    Dim descriptionBox As Control = CurrentAppointmentDialog.Controls.Find("textBoxDescription", True)(0)
                    If IsNothing(descriptionBox) Or descriptionBox.Text = "" Then
                        descriptionBox.Text = "RESTART=TRUE" & vbCrLf & "MINUTES=5" & vbCrLf & "SECONDS=10"
                    End If
                Case "REMOTE SERVER RESTART"
                    Dim descriptionBox As Control = CurrentAppointmentDialog.Controls.Find("textBoxDescription", True)(0)
                    If IsNothing(descriptionBox) Or descriptionBox.Text = "" Then
                        descriptionBox.Text = "MINUTES=5" & vbCrLf & "SECONDS=10"
                    End If
                Case "PERFORM COMMANDS"
            End Select
        End If
    End Sub
    Private Sub AppointmentEditDialog_Shown(sender As Object, e As EventArgs)
        Dim dialog As Scheduler.Dialogs.EditAppointmentDialog = TryCast(sender, Scheduler.Dialogs.EditAppointmentDialog)
        ' Indexing Controls by name looks only at the dialog's direct children, unlike the nested
        ' Find calls further down.
        Dim reminderDropdown As RadDropDownList = TryCast(dialog.Controls("radDropDownListReminder"), RadDropDownList)

        Dim exist As Boolean = calScheduledEvents.Appointments.Contains(dialog.Appointment)

        Dim checkedCmbResource As RadCheckedDropDownList = TryCast(dialog.Controls("checkedCmbResource"), RadCheckedDropDownList)
        ' Remove-then-add keeps one checked-change subscription when the dialog is shown more than
        ' once.
        RemoveHandler checkedCmbResource.ItemCheckedChanged, AddressOf checkedCmbResource_ItemCheckedChanged
        AddHandler checkedCmbResource.ItemCheckedChanged, AddressOf checkedCmbResource_ItemCheckedChanged

        dialog.Text = "RAT Scheduled Event"


        ' Each lookup below relabels or hides one built-in control of the edit dialog, turning it
        ' into an event form.
        Dim labelResourceLabel As Control = dialog.Controls.Find("labelResource", True)(0)
        If labelResourceLabel IsNot Nothing Then labelResourceLabel.Text = "Action Type:"
        Dim ChkAllDay As Control = dialog.Controls.Find("chkAllDay", True)(0)
        If ChkAllDay IsNot Nothing Then ChkAllDay.Visible = False

        Dim LabelLocationLabel As Control = dialog.Controls.Find("labelLocation", True)(0)
        If LabelLocationLabel IsNot Nothing Then LabelLocationLabel.Visible = False
        Dim txtLocation As Control = dialog.Controls.Find("txtLocation", True)(0)
        If txtLocation IsNot Nothing Then txtLocation.Visible = False

        Dim LabelSubjectLabel As Control = dialog.Controls.Find("labelSubject", True)(0)
        If LabelSubjectLabel IsNot Nothing Then LabelSubjectLabel.Text = "Event Name:"

        Dim LabelStatusLabel As Control = dialog.Controls.Find("labelStatus", True)(0)
        If LabelStatusLabel IsNot Nothing Then LabelStatusLabel.Visible = False
        Dim cmbShowTimeAs As Control = dialog.Controls.Find("cmbShowTimeAs", True)(0)
        If cmbShowTimeAs IsNot Nothing Then cmbShowTimeAs.Visible = False

        ' Selects the second reminder entry each time the dialog is shown, even though the showing
        ' handler has already hidden that list.
        reminderDropdown.SelectedIndex = 1
        Dim timeval As Integer = 1
    End Sub

    Private Sub RadButton1_Click(sender As Object, e As EventArgs) Handles RadButton1.Click
        ' Export and then Import with the same argument. Unlike the load path, the scheduler
        ' returned by Import is not assigned here.
        scheduled_events.Export(calScheduledEvents, "")
        scheduled_events.Import(calScheduledEvents, "")
    End Sub

    Private Sub schNavEvents_WeekViewClick(sender As Object, e As EventArgs) Handles schNavEvents.WeekViewClick
        ' Repeats the load-time ruler format after the navigator switches to week view.
        Dim viewElement As SchedulerDayViewElement = TryCast(calScheduledEvents.SchedulerElement.ViewElement, SchedulerDayViewElement)
        Dim ruler As RulerPrimitive = viewElement.DataAreaElement.Ruler
        ruler.FormatStrings = New RulerFormatStrings("hh", "mm", "hh", "mm")
    End Sub
    Private Sub schNavEvents_DayViewClick(sender As Object, e As EventArgs) Handles schNavEvents.DayViewClick
        ' Repeats the same ruler format after the navigator switches to day view.
        Dim viewElement As SchedulerDayViewElement = TryCast(calScheduledEvents.SchedulerElement.ViewElement, SchedulerDayViewElement)
        Dim ruler As RulerPrimitive = viewElement.DataAreaElement.Ruler
        ruler.FormatStrings = New RulerFormatStrings("hh", "mm", "hh", "mm")
    End Sub
    Private Sub FrmScheduledEvents_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If My.Settings.saveWindows = True Then
            ' Writes "width,height" and "x,y", the format the Load handler splits and parses.
            My.Settings.windowSizeSchedules = $"{Me.Size.Width},{Me.Size.Height}"
            My.Settings.windowLocationSchedules = $"{Me.Location.X},{Me.Location.Y}"
            My.Settings.Save()
        End If
    End Sub
End Class
End Namespace
