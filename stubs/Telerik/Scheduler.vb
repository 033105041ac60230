' Stand-in for the scheduler of Telerik UI for WinForms (no registry serves that library): RadScheduler,
' RadSchedulerNavigator, RadSchedulerReminder, appointments, resources, statuses and backgrounds, the
' appointment edit dialog, and the iCalendar exporter and importer. Written from this program's callers only.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Namespace Telerik.WinControls.Data
	''' <summary>Observable list; holds an appointment's resource ids.</summary>
	Public Class ObservableCollection(Of T)
		Inherits System.Collections.ObjectModel.ObservableCollection(Of T)
	End Class
End Namespace

Namespace Telerik.WinControls.UI
	Public Enum SchedulerViewType
		Day
		Week
		Month
	End Enum

	Public Enum NavigationStepTypes
		Day
		Week
		Month
	End Enum

	Public Enum AppointmentStatusFillType
		Solid
		Gradient
		Hatch
	End Enum

	''' <summary>Key of an appointment or a resource. Two ids are equal when their key values are.</summary>
	Public Class EventId
		Public Sub New(keyValue As Object)
			Me.KeyValue = keyValue
		End Sub
		Public ReadOnly Property KeyValue As Object
		Public Overrides Function Equals(obj As Object) As Boolean
			Dim other As EventId = TryCast(obj, EventId)
			Return other IsNot Nothing AndAlso Object.Equals(KeyValue, other.KeyValue)
		End Function
		Public Overrides Function GetHashCode() As Integer
			Return If(KeyValue Is Nothing, 0, KeyValue.GetHashCode())
		End Function
		Public Overrides Function ToString() As String
			Return Convert.ToString(KeyValue, CultureInfo.InvariantCulture)
		End Function
	End Class

	Public Interface IEvent
		Property UniqueId As EventId
		Property StartDateTime As DateTime
		Property EndDateTime As DateTime
		Property Summary As String
		Property Description As String
		Property Location As String
		Property StatusId As Integer
		Property BackgroundId As Integer
		Property Dismissed As Boolean
		''' <summary>iCalendar RRULE value such as "FREQ=DAILY;INTERVAL=1"; Nothing when it does not repeat.</summary>
		Property RecurrenceRule As String
		''' <summary>The first of ResourceIds, or Nothing. Setting it replaces them all.</summary>
		Property ResourceId As EventId
		ReadOnly Property ResourceIds As Global.Telerik.WinControls.Data.ObservableCollection(Of EventId)
		Function GetOccurrences(start As DateTime, [end] As DateTime) As IEnumerable(Of IEvent)
	End Interface

	Public Class Appointment
		Implements IEvent
		Private Shared ReadOnly WeekDays As String() = {"MO", "TU", "WE", "TH", "FR", "SA", "SU"}

		Public Sub New(start As DateTime, duration As TimeSpan, summary As String, description As String)
			StartDateTime = start
			EndDateTime = start + duration
			Me.Summary = summary
			Me.Description = description
		End Sub

		Public Property UniqueId As EventId = New EventId(Guid.NewGuid().ToString()) Implements IEvent.UniqueId
		Public Property StartDateTime As DateTime Implements IEvent.StartDateTime
		Public Property EndDateTime As DateTime Implements IEvent.EndDateTime
		Public Property Summary As String Implements IEvent.Summary
		Public Property Description As String Implements IEvent.Description
		Public Property Location As String = "" Implements IEvent.Location
		Public Property StatusId As Integer Implements IEvent.StatusId
		Public Property BackgroundId As Integer Implements IEvent.BackgroundId
		Public Property Dismissed As Boolean Implements IEvent.Dismissed
		Public Property RecurrenceRule As String Implements IEvent.RecurrenceRule
		Public ReadOnly Property ResourceIds As New Global.Telerik.WinControls.Data.ObservableCollection(Of EventId) Implements IEvent.ResourceIds

		Public Property ResourceId As EventId Implements IEvent.ResourceId
			Get
				Return If(ResourceIds.Count > 0, ResourceIds(0), Nothing)
			End Get
			Set(value As EventId)
				ResourceIds.Clear()
				If value IsNot Nothing Then ResourceIds.Add(value)
			End Set
		End Property

		''' <summary>
		''' The occurrences whose start lies within [start, end], in order. An appointment without a rule
		''' has one occurrence, itself. Rules use FREQ (MINUTELY to YEARLY), INTERVAL, COUNT, UNTIL, and
		''' BYDAY for weekly rules.
		''' </summary>
		Public Function GetOccurrences(start As DateTime, [end] As DateTime) As IEnumerable(Of IEvent) Implements IEvent.GetOccurrences
			Dim result As New List(Of IEvent)
			Dim rule As Dictionary(Of String, String) = ParseRule(RecurrenceRule)
			Dim interval As Integer = If(rule.ContainsKey("INTERVAL"), Math.Max(1, CInt(rule("INTERVAL"))), 1)
			Dim count As Integer = If(rule.ContainsKey("COUNT"), CInt(rule("COUNT")), Integer.MaxValue)
			Dim until As DateTime = If(rule.ContainsKey("UNTIL"), Scheduler.ICalendar.CalProperty.ToDate(rule("UNTIL")), DateTime.MaxValue)
			Dim stepTicks As Long = 0
			Dim shift As Func(Of Integer, DateTime) = Nothing
			Select Case If(rule.ContainsKey("FREQ"), rule("FREQ"), "")
				Case "MINUTELY" : shift = Function(n) StartDateTime.AddMinutes(n) : stepTicks = TimeSpan.TicksPerMinute
				Case "HOURLY" : shift = Function(n) StartDateTime.AddHours(n) : stepTicks = TimeSpan.TicksPerHour
				Case "DAILY" : shift = Function(n) StartDateTime.AddDays(n) : stepTicks = TimeSpan.TicksPerDay
				Case "WEEKLY" : shift = Function(n) StartDateTime.AddDays(7 * n) : stepTicks = TimeSpan.TicksPerDay * 7
				Case "MONTHLY" : shift = Function(n) StartDateTime.AddMonths(n)
				Case "YEARLY" : shift = Function(n) StartDateTime.AddYears(n)
			End Select
			' Weekly BYDAY: day offsets from the Monday of the start's week.
			Dim days As List(Of Integer) = Nothing
			If stepTicks = TimeSpan.TicksPerDay * 7 AndAlso rule.ContainsKey("BYDAY") Then
				days = rule("BYDAY").Split(","c).Select(Function(d) Array.IndexOf(WeekDays, Right(d.Trim(), 2))).Where(Function(d) d >= 0).Distinct().OrderBy(Function(d) d).ToList()
				If days.Count = 0 Then days = Nothing
			End If
			Dim monday As DateTime = StartDateTime.Date.AddDays(-((CInt(StartDateTime.DayOfWeek) + 6) Mod 7))
			' Periods wholly before start are skipped unless COUNT needs them counted.
			Dim k As Long = 0
			stepTicks *= interval
			If shift IsNot Nothing AndAlso stepTicks > 0 AndAlso count = Integer.MaxValue AndAlso start > StartDateTime Then
				k = Math.Max(0L, (start - StartDateTime).Ticks \ stepTicks - 1)
			End If
			Dim made As Integer = 0
			Do
				Dim n As Integer = CInt(k * interval)
				Dim candidates As IEnumerable(Of DateTime)
				If shift Is Nothing Then
					candidates = {StartDateTime}
				ElseIf days Is Nothing Then
					candidates = {shift(n)}
				Else
					candidates = days.Select(Function(d) monday.AddDays(7 * n + d) + StartDateTime.TimeOfDay)
				End If
				For Each occ As DateTime In candidates
					If occ < StartDateTime Then Continue For
					If occ > [end] OrElse occ > until OrElse made >= count Then Return result
					made += 1
					If occ >= start Then
						Dim copy As New Appointment(occ, EndDateTime - StartDateTime, Summary, Description) With {
							.UniqueId = UniqueId, .Location = Location, .StatusId = StatusId, .BackgroundId = BackgroundId}
						For Each id As EventId In ResourceIds
							copy.ResourceIds.Add(id)
						Next
						result.Add(copy)
					End If
				Next
				If shift Is Nothing Then Return result
				k += 1
			Loop
		End Function

		''' <summary>Splits an RRULE value into upper-cased NAME=VALUE parts.</summary>
		Friend Shared Function ParseRule(rule As String) As Dictionary(Of String, String)
			Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
			For Each part As String In If(rule, "").Split(";"c)
				Dim i As Integer = part.IndexOf("="c)
				If i > 0 Then result(part.Substring(0, i).Trim()) = part.Substring(i + 1).Trim().ToUpperInvariant()
			Next
			Return result
		End Function
	End Class

	Public Interface IResource
		ReadOnly Property Id As EventId
		Property Name As String
	End Interface

	Public Class SchedulerResource
		Implements IResource
		Public Sub New(id As Object, name As String)
			Me.Id = If(TypeOf id Is EventId, DirectCast(id, EventId), New EventId(id))
			Me.Name = name
		End Sub
		Public ReadOnly Property Id As EventId Implements IResource.Id
		Public Property Name As String Implements IResource.Name
	End Class

	Public Class Resource
		Inherits SchedulerResource
		Public Sub New(id As Object, name As String)
			MyBase.New(id, name)
		End Sub
	End Class

	Public Class SchedulerResourceCollection
		Inherits System.Collections.ObjectModel.Collection(Of SchedulerResource)
		''' <summary>The resource whose id has this key (an EventId or a bare key value), or Nothing.</summary>
		Public Function GetById(id As Object) As SchedulerResource
			Dim key As New EventId(If(TypeOf id Is EventId, DirectCast(id, EventId).KeyValue, id))
			Return Me.FirstOrDefault(Function(r) r.Id.Equals(key))
		End Function
	End Class

	Public Class AppointmentStatusInfo
		Public Sub New(id As Integer, name As String, backColor As Color, backColor2 As Color, fillType As AppointmentStatusFillType)
			Me.Id = id : Me.Name = name : Me.BackColor = backColor : Me.BackColor2 = backColor2 : Me.FillType = fillType
		End Sub
		Public ReadOnly Property Id As Integer
		Public ReadOnly Property Name As String
		Public ReadOnly Property BackColor As Color
		Public ReadOnly Property BackColor2 As Color
		Public ReadOnly Property FillType As AppointmentStatusFillType
	End Class

	Public Class AppointmentBackgroundInfo
		Public Sub New(id As Integer, name As String, backColor As Color, backColor2 As Color, foreColor As Color, borderColor As Color)
			Me.Id = id : Me.Name = name : Me.BackColor = backColor : Me.BackColor2 = backColor2 : Me.ForeColor = foreColor : Me.BorderColor = borderColor
		End Sub
		Public ReadOnly Property Id As Integer
		Public ReadOnly Property Name As String
		Public ReadOnly Property BackColor As Color
		Public ReadOnly Property BackColor2 As Color
		Public ReadOnly Property ForeColor As Color
		Public ReadOnly Property BorderColor As Color
	End Class

	''' <summary>Raised for each appointment row shown; the handler may change its colours.</summary>
	Public Class AppointmentRenderEventArgs
		Inherits EventArgs
		Public Sub New(appointment As IEvent, backColor As Color, foreColor As Color)
			Me.Appointment = appointment : Me.BackColor = backColor : Me.ForeColor = foreColor
		End Sub
		Public ReadOnly Property Appointment As IEvent
		Public Property BackColor As Color
		Public Property ForeColor As Color
	End Class

	Public Class AppointmentEditDialogShowingEventArgs
		Inherits EventArgs
		Public Sub New(appointment As IEvent, dialog As Scheduler.Dialogs.EditAppointmentDialog)
			Me.Appointment = appointment : AppointmentEditDialog = dialog
		End Sub
		Public ReadOnly Property Appointment As IEvent
		Public ReadOnly Property AppointmentEditDialog As Scheduler.Dialogs.EditAppointmentDialog
	End Class

	Public Class SchedulerDailyPrintStyle
		Public Property AppointmentFont As Font
		Public Property DateHeadingFont As Font
		Public Property PageHeadingFont As Font
		Public Property DateStartRange As DateTime
		Public Property DateEndRange As DateTime
	End Class

	Public Class RadSchedulerElement
		''' <summary>Element of the active view, replaced on each view change.</summary>
		Public Property ViewElement As SchedulerViewElement
	End Class

	''' <summary>View element of a month view; day and week views use SchedulerDayViewElement.</summary>
	Public Class SchedulerViewElement
	End Class

	Public Class SchedulerDayViewElement
		Inherits SchedulerViewElement
		Public ReadOnly Property DataAreaElement As New DayViewDataAreaElement
	End Class

	Public Class DayViewDataAreaElement
		Public ReadOnly Property Ruler As New RulerPrimitive
	End Class

	Public Class RulerPrimitive
		Public Property FormatStrings As New RulerFormatStrings("HH", "mm", "HH", "mm")
	End Class

	Public Class RulerFormatStrings
		Public Sub New(hourFormat As String, minuteFormat As String, secondHourFormat As String, secondMinuteFormat As String)
			Me.HourFormat = hourFormat : Me.MinuteFormat = minuteFormat : Me.SecondHourFormat = secondHourFormat : Me.SecondMinuteFormat = secondMinuteFormat
		End Sub
		Public ReadOnly Property HourFormat As String
		Public ReadOnly Property MinuteFormat As String
		Public ReadOnly Property SecondHourFormat As String
		Public ReadOnly Property SecondMinuteFormat As String
	End Class

	Public Interface ISchedulerExporter
		Sub Export(scheduler As RadScheduler, stream As Stream)
	End Interface

	Public Interface ISchedulerImporter
		Sub Import(scheduler As RadScheduler, stream As Stream)
	End Interface

	''' <summary>
	''' Holds appointments, resources, statuses and backgrounds, and lists the appointments that occur in
	''' the active day, week or month, coloured by background. New, Edit and Delete work through
	''' EditAppointmentDialog.
	''' </summary>
	Public Class RadScheduler
		Inherits UserControl
		Implements ISupportInitialize

		Public Event AppointmentRender As EventHandler(Of AppointmentRenderEventArgs)
		Public Event AppointmentEditDialogShowing As EventHandler(Of AppointmentEditDialogShowingEventArgs)
		Friend Event ViewChanged As EventHandler

		Public ReadOnly Property Appointments As New Global.Telerik.WinControls.Data.ObservableCollection(Of IEvent)
		Public ReadOnly Property Resources As New SchedulerResourceCollection
		Public ReadOnly Property Statuses As New List(Of AppointmentStatusInfo)
		Public ReadOnly Property Backgrounds As New List(Of AppointmentBackgroundInfo)
		''' <summary>Reminder times the edit dialog offers after "None" and "At start".</summary>
		Public ReadOnly Property Reminders As New List(Of TimeSpan) From {TimeSpan.FromMinutes(5), TimeSpan.FromMinutes(15), TimeSpan.FromMinutes(30), TimeSpan.FromHours(1)}
		Public ReadOnly Property SchedulerElement As New RadSchedulerElement
		Public Property Culture As CultureInfo = CultureInfo.CurrentCulture
		Public Property PrintStyle As New SchedulerDailyPrintStyle

		Private m_ViewType As SchedulerViewType
		Private m_Date As DateTime = DateTime.Today
		Private initDepth As Integer
		Private WithEvents lstAppointments As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}

		Public Sub New()
			For Each column As String In {"Start", "End", "Subject", "Resource", "Repeats", "Description"}
				lstAppointments.Columns.Add(column, If(column = "Description", 420, 140))
			Next
			Dim tools As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
			tools.Items.Add("New", Nothing, Sub() EditAppointment(Nothing))
			tools.Items.Add("Edit", Nothing, Sub() EditSelected())
			tools.Items.Add("Delete", Nothing, Sub() DeleteSelected())
			Controls.Add(lstAppointments)
			Controls.Add(tools)
			AddHandler Appointments.CollectionChanged, Sub() RefreshView()
			ActiveViewType = SchedulerViewType.Day
		End Sub

		Public Property ActiveViewType As SchedulerViewType
			Get
				Return m_ViewType
			End Get
			Set(value As SchedulerViewType)
				m_ViewType = value
				SchedulerElement.ViewElement = If(value = SchedulerViewType.Month, New SchedulerViewElement(), New SchedulerDayViewElement())
				RefreshView()
			End Set
		End Property

		''' <summary>A date inside the shown range; the navigator moves it.</summary>
		Friend Property CurrentDate As DateTime
			Get
				Return m_Date
			End Get
			Set(value As DateTime)
				m_Date = value.Date
				RefreshView()
			End Set
		End Property

		Friend Function ViewStart() As DateTime
			Select Case m_ViewType
				Case SchedulerViewType.Day : Return m_Date
				Case SchedulerViewType.Week : Return m_Date.AddDays(-((7 + CInt(m_Date.DayOfWeek) - CInt(Culture.DateTimeFormat.FirstDayOfWeek)) Mod 7))
				Case Else : Return New DateTime(m_Date.Year, m_Date.Month, 1)
			End Select
		End Function

		Friend Function ViewEnd() As DateTime
			Select Case m_ViewType
				Case SchedulerViewType.Day : Return ViewStart().AddDays(1).AddTicks(-1)
				Case SchedulerViewType.Week : Return ViewStart().AddDays(7).AddTicks(-1)
				Case Else : Return ViewStart().AddMonths(1).AddTicks(-1)
			End Select
		End Function

		Public Sub Export(stream As Stream, exporter As ISchedulerExporter)
			exporter.Export(Me, stream)
		End Sub

		Public Sub Import(stream As Stream, importer As ISchedulerImporter)
			BeginInit()
			Try
				importer.Import(Me, stream)
			Finally
				EndInit()
			End Try
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			initDepth += 1
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			initDepth -= 1
			RefreshView()
		End Sub

		Friend Sub RefreshView()
			If initDepth > 0 OrElse IsDisposed Then Return
			Dim first As DateTime = ViewStart(), last As DateTime = ViewEnd()
			lstAppointments.BeginUpdate()
			lstAppointments.Items.Clear()
			For Each apt As IEvent In Appointments
				Dim occ As IEvent = apt.GetOccurrences(first, last).FirstOrDefault()
				If occ Is Nothing Then Continue For
				Dim bg As AppointmentBackgroundInfo = Backgrounds.FirstOrDefault(Function(b) b.Id = apt.BackgroundId)
				Dim args As New AppointmentRenderEventArgs(apt, If(bg Is Nothing, lstAppointments.BackColor, bg.BackColor), If(bg Is Nothing, lstAppointments.ForeColor, bg.ForeColor))
				RaiseEvent AppointmentRender(Me, args)
				Dim item As ListViewItem = lstAppointments.Items.Add(occ.StartDateTime.ToString("g", Culture))
				item.Tag = apt
				item.BackColor = args.BackColor
				item.ForeColor = args.ForeColor
				item.SubItems.AddRange({occ.EndDateTime.ToString("g", Culture), apt.Summary,
					String.Join(", ", apt.ResourceIds.Select(Function(r) If(Resources.GetById(r)?.Name, r.ToString()))),
					If(apt.RecurrenceRule, ""), If(apt.Description, "").Replace(vbCrLf, " | ").Replace(vbLf, " | ")})
			Next
			lstAppointments.EndUpdate()
			RaiseEvent ViewChanged(Me, EventArgs.Empty)
		End Sub

		Private Function SelectedAppointment() As IEvent
			Return If(lstAppointments.SelectedItems.Count = 0, Nothing, DirectCast(lstAppointments.SelectedItems(0).Tag, IEvent))
		End Function

		Private Sub EditSelected() Handles lstAppointments.DoubleClick
			If SelectedAppointment() IsNot Nothing Then EditAppointment(SelectedAppointment())
		End Sub

		Private Sub DeleteSelected()
			Dim apt As IEvent = SelectedAppointment()
			If apt IsNot Nothing AndAlso MessageBox.Show(FindForm(), $"Delete ""{apt.Summary}""?", "Delete", MessageBoxButtons.YesNo) = DialogResult.Yes Then Appointments.Remove(apt)
		End Sub

		Private Sub lstAppointments_KeyDown(sender As Object, e As KeyEventArgs) Handles lstAppointments.KeyDown
			If e.KeyCode = Keys.Delete Then DeleteSelected()
			If e.KeyCode = Keys.Enter Then EditSelected()
		End Sub

		''' <summary>
		''' Shows the edit dialog for apt, or for a new half-hour appointment when apt is Nothing.
		''' AppointmentEditDialogShowing is raised first. A new appointment is added only on OK.
		''' </summary>
		Friend Sub EditAppointment(apt As IEvent)
			If apt Is Nothing Then
				Dim start As DateTime = If(DateTime.Now > ViewStart(), DateTime.Now, ViewStart())
				start = start.Date.AddMinutes(Math.Ceiling(start.TimeOfDay.TotalMinutes / 30) * 30)
				apt = New Appointment(start, TimeSpan.FromMinutes(30), "", "")
			End If
			Using dialog As New Scheduler.Dialogs.EditAppointmentDialog(apt, Me)
				RaiseEvent AppointmentEditDialogShowing(Me, New AppointmentEditDialogShowingEventArgs(apt, dialog))
				Select Case dialog.ShowDialog(FindForm())
					Case DialogResult.OK
						If Not Appointments.Contains(apt) Then Appointments.Add(apt)
					Case DialogResult.Abort
						Appointments.Remove(apt)
				End Select
			End Using
			RefreshView()
		End Sub
	End Class

	''' <summary>Moves the associated scheduler's dates and switches between its day, week and month views.</summary>
	Public Class RadSchedulerNavigator
		Inherits UserControl
		Implements ISupportInitialize

		Public Event DayViewClick As EventHandler
		Public Event WeekViewClick As EventHandler

		Private m_Scheduler As RadScheduler
		Private ReadOnly lblRange As New Label With {.AutoSize = True, .Padding = New Padding(8, 6, 8, 0)}
		Public Property DateFormat As String = "d"
		''' <summary>How far the previous and next buttons move.</summary>
		Public Property NavigationStepType As NavigationStepTypes = NavigationStepTypes.Week
		Public ReadOnly Property RootElement As New SchedulerNavigatorRootElement

		Public Sub New()
			Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False}
			bar.Controls.Add(NewButton("<", Sub() MoveDate(-1)))
			bar.Controls.Add(NewButton("Today", Sub() MoveDate(0)))
			bar.Controls.Add(NewButton(">", Sub() MoveDate(1)))
			bar.Controls.Add(lblRange)
			bar.Controls.Add(NewButton("Day", Sub() ShowView(SchedulerViewType.Day)))
			bar.Controls.Add(NewButton("Week", Sub() ShowView(SchedulerViewType.Week)))
			bar.Controls.Add(NewButton("Month", Sub() ShowView(SchedulerViewType.Month)))
			Controls.Add(bar)
		End Sub

		Private Shared Function NewButton(text As String, click As Action) As Button
			Dim b As New Button With {.Text = text, .AutoSize = True}
			AddHandler b.Click, Sub() click()
			Return b
		End Function

		Public Property AssociatedScheduler As RadScheduler
			Get
				Return m_Scheduler
			End Get
			Set(value As RadScheduler)
				If m_Scheduler IsNot Nothing Then RemoveHandler m_Scheduler.ViewChanged, AddressOf UpdateRange
				m_Scheduler = value
				If value IsNot Nothing Then AddHandler value.ViewChanged, AddressOf UpdateRange
				UpdateRange(Me, EventArgs.Empty)
			End Set
		End Property

		''' <summary>Steps by NavigationStepType; 0 goes to today.</summary>
		Private Sub MoveDate(direction As Integer)
			If m_Scheduler Is Nothing Then Return
			Dim d As DateTime = m_Scheduler.CurrentDate
			Select Case NavigationStepType
				Case NavigationStepTypes.Day : d = d.AddDays(direction)
				Case NavigationStepTypes.Week : d = d.AddDays(7 * direction)
				Case Else : d = d.AddMonths(direction)
			End Select
			m_Scheduler.CurrentDate = If(direction = 0, DateTime.Today, d)
		End Sub

		''' <summary>The view is switched before DayViewClick or WeekViewClick is raised.</summary>
		Private Sub ShowView(view As SchedulerViewType)
			If m_Scheduler Is Nothing Then Return
			m_Scheduler.ActiveViewType = view
			If view = SchedulerViewType.Day Then RaiseEvent DayViewClick(Me, EventArgs.Empty)
			If view = SchedulerViewType.Week Then RaiseEvent WeekViewClick(Me, EventArgs.Empty)
		End Sub

		Private Sub UpdateRange(sender As Object, e As EventArgs)
			If m_Scheduler Is Nothing Then Return
			Dim first As String = m_Scheduler.ViewStart().ToString(DateFormat, m_Scheduler.Culture)
			Dim last As String = m_Scheduler.ViewEnd().ToString(DateFormat, m_Scheduler.Culture)
			lblRange.Text = If(first = last, first, first & " - " & last)
		End Sub

		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub

		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
			UpdateRange(Me, EventArgs.Empty)
		End Sub
	End Class

	Public Class SchedulerNavigatorRootElement
		Public Property StretchVertically As Boolean = True
	End Class

	Public Class RadSchedulerReminder
		Inherits Component
		Public Sub New(Optional container As IContainer = Nothing)
			container?.Add(Me)
		End Sub
		Public Property AssociatedScheduler As RadScheduler
		Public Property ThemeName As String
		''' <summary>Milliseconds between reminder checks.</summary>
		Public Property TimeInterval As Integer = 60000
	End Class
End Namespace

Namespace Telerik.WinControls.UI.Scheduler.Dialogs
	''' <summary>
	''' Edits one appointment. Its controls are direct children with the names the program looks up.
	''' OK stores the values in Appointment; Delete closes with DialogResult.Abort.
	''' </summary>
	Public Class EditAppointmentDialog
		Inherits Form
		Private Shared ReadOnly Frequencies As String() = {"", "MINUTELY", "HOURLY", "DAILY", "WEEKLY", "MONTHLY", "YEARLY"}
		Private ReadOnly m_Scheduler As RadScheduler
		Private loadedRule As String
		Private ReadOnly txtSubject As New TextBox, txtLocation As New TextBox
		Private ReadOnly textBoxDescription As New TextBox With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .Height = 150}
		Private ReadOnly dateStart As New DateTimePicker With {.Format = DateTimePickerFormat.Custom}
		Private ReadOnly dateEnd As New DateTimePicker With {.Format = DateTimePickerFormat.Custom}
		Private WithEvents chkAllDay As New CheckBox With {.Text = "All day"}
		Private ReadOnly checkedCmbResource As New RadCheckedDropDownList
		Private ReadOnly radDropDownListReminder As New RadDropDownList With {.DisplayMember = "Text"}
		Private ReadOnly cmbShowTimeAs As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "Name"}
		Private ReadOnly cmbBackground As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .DisplayMember = "Name"}
		Private ReadOnly cmbRecurrence As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
		Private ReadOnly spinInterval As New NumericUpDown With {.Minimum = 1, .Maximum = 999}
		Private WithEvents btnOK As New Button With {.Text = "OK"}
		Private ReadOnly btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
		Private ReadOnly btnDelete As New Button With {.Text = "Delete", .DialogResult = DialogResult.Abort}

		Public Sub New(appointment As IEvent, scheduler As RadScheduler)
			Me.Appointment = appointment
			m_Scheduler = scheduler
			Text = "Edit Appointment"
			FormBorderStyle = FormBorderStyle.FixedDialog
			MaximizeBox = False
			MinimizeBox = False
			StartPosition = FormStartPosition.CenterParent
			ClientSize = New Size(480, 440)
			CancelButton = btnCancel
			Place(New Label, "labelSubject", 12, 12, 95, "Subject:") : Place(txtSubject, "txtSubject", 110, 12, 358)
			Place(New Label, "labelLocation", 12, 40, 95, "Location:") : Place(txtLocation, "txtLocation", 110, 40, 358)
			Place(New Label, "labelStart", 12, 68, 95, "Start time:") : Place(dateStart, "dateStart", 110, 68, 180)
			Place(chkAllDay, "chkAllDay", 300, 68, 100)
			Place(New Label, "labelEnd", 12, 96, 95, "End time:") : Place(dateEnd, "dateEnd", 110, 96, 180)
			Place(New Label, "labelResource", 12, 124, 95, "Resource:") : Place(checkedCmbResource, "checkedCmbResource", 110, 124, 358)
			Place(New Label, "labelStatus", 12, 152, 95, "Show time as:") : Place(cmbShowTimeAs, "cmbShowTimeAs", 110, 152, 150)
			Place(New Label, "labelBackground", 268, 152, 80, "Background:") : Place(cmbBackground, "cmbBackground", 348, 152, 120)
			Place(New Label, "radLabelReminder", 12, 180, 95, "Reminder:") : Place(radDropDownListReminder, "radDropDownListReminder", 110, 180, 150)
			Place(New Label, "labelRecurrence", 12, 208, 95, "Repeat:") : Place(cmbRecurrence, "cmbRecurrence", 110, 208, 150)
			Place(New Label, "labelInterval", 268, 208, 80, "Every:") : Place(spinInterval, "spinInterval", 348, 208, 60)
			Place(textBoxDescription, "textBoxDescription", 12, 240, 456)
			Place(btnDelete, "btnDelete", 12, 404, 80) : Place(btnOK, "btnOK", 300, 404, 80) : Place(btnCancel, "btnCancel", 388, 404, 80)
			cmbRecurrence.Items.AddRange({"Never", "Every minute", "Hourly", "Daily", "Weekly", "Monthly", "Yearly"})
			radDropDownListReminder.Items.Add(New RadListDataItem With {.Text = "None"})
			radDropDownListReminder.Items.Add(New RadListDataItem With {.Text = "At start"})
			For Each t As TimeSpan In scheduler.Reminders
				radDropDownListReminder.Items.Add(New RadListDataItem With {.Text = If(t.TotalMinutes < 60, $"{t.TotalMinutes} minutes", $"{t.TotalHours} hours")})
			Next
		End Sub

		Public ReadOnly Property Appointment As IEvent

		Private Sub Place(ctl As Control, name As String, x As Integer, y As Integer, width As Integer, Optional caption As String = Nothing)
			ctl.Name = name
			ctl.Location = New Point(x, y)
			ctl.Width = width
			If caption IsNot Nothing Then ctl.Text = caption
			Controls.Add(ctl)
		End Sub

		Protected Overrides Sub OnLoad(e As EventArgs)
			Dim pattern As DateTimeFormatInfo = m_Scheduler.Culture.DateTimeFormat
			dateStart.CustomFormat = pattern.ShortDatePattern & " " & pattern.ShortTimePattern
			dateEnd.CustomFormat = dateStart.CustomFormat
			txtSubject.Text = Appointment.Summary
			txtLocation.Text = Appointment.Location
			textBoxDescription.Text = Appointment.Description
			dateStart.Value = Appointment.StartDateTime
			dateEnd.Value = Appointment.EndDateTime
			chkAllDay.Checked = Appointment.StartDateTime.TimeOfDay = TimeSpan.Zero AndAlso Appointment.EndDateTime.TimeOfDay = TimeSpan.Zero AndAlso Appointment.EndDateTime > Appointment.StartDateTime
			For Each r As SchedulerResource In m_Scheduler.Resources
				checkedCmbResource.Items.Add(New RadCheckedListDataItem With {.Text = r.Name, .Tag = r.Id, .Checked = Appointment.ResourceIds.Contains(r.Id)})
			Next
			cmbShowTimeAs.Items.AddRange(m_Scheduler.Statuses.ToArray())
			cmbShowTimeAs.SelectedItem = m_Scheduler.Statuses.FirstOrDefault(Function(s) s.Id = Appointment.StatusId)
			cmbBackground.Items.AddRange(m_Scheduler.Backgrounds.ToArray())
			cmbBackground.SelectedItem = m_Scheduler.Backgrounds.FirstOrDefault(Function(b) b.Id = Appointment.BackgroundId)
			Dim rule As Dictionary(Of String, String) = Global.Telerik.WinControls.UI.Appointment.ParseRule(Appointment.RecurrenceRule)
			cmbRecurrence.SelectedIndex = Math.Max(0, Array.IndexOf(Frequencies, If(rule.ContainsKey("FREQ"), rule("FREQ"), "")))
			spinInterval.Value = If(rule.ContainsKey("INTERVAL"), Math.Min(999, Math.Max(1, CInt(rule("INTERVAL")))), 1)
			loadedRule = EditedRule()
			btnDelete.Visible = m_Scheduler.Appointments.Contains(Appointment)
			MyBase.OnLoad(e)
		End Sub

		Private Function EditedRule() As String
			Return If(cmbRecurrence.SelectedIndex > 0, $"FREQ={Frequencies(cmbRecurrence.SelectedIndex)};INTERVAL={spinInterval.Value}", Nothing)
		End Function

		Private Sub chkAllDay_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllDay.CheckedChanged
			Dim pattern As DateTimeFormatInfo = m_Scheduler.Culture.DateTimeFormat
			dateStart.CustomFormat = pattern.ShortDatePattern & If(chkAllDay.Checked, "", " " & pattern.ShortTimePattern)
			dateEnd.CustomFormat = dateStart.CustomFormat
		End Sub

		''' <summary>Times are kept to whole minutes. A rule the user left as loaded is kept unchanged.</summary>
		Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
			Dim start As DateTime = dateStart.Value.AddTicks(-(dateStart.Value.Ticks Mod TimeSpan.TicksPerMinute))
			Dim finish As DateTime = dateEnd.Value.AddTicks(-(dateEnd.Value.Ticks Mod TimeSpan.TicksPerMinute))
			If chkAllDay.Checked Then
				start = start.Date
				finish = If(finish.Date > start, finish.Date, start.AddDays(1))
			End If
			Appointment.StartDateTime = start
			Appointment.EndDateTime = If(finish < start, start, finish)
			Appointment.Summary = txtSubject.Text
			Appointment.Location = txtLocation.Text
			Appointment.Description = textBoxDescription.Text
			Appointment.ResourceIds.Clear()
			For Each item As RadCheckedListDataItem In checkedCmbResource.Items
				If item.Checked Then Appointment.ResourceIds.Add(DirectCast(item.Tag, EventId))
			Next
			If cmbShowTimeAs.SelectedItem IsNot Nothing Then Appointment.StatusId = DirectCast(cmbShowTimeAs.SelectedItem, AppointmentStatusInfo).Id
			If cmbBackground.SelectedItem IsNot Nothing Then Appointment.BackgroundId = DirectCast(cmbBackground.SelectedItem, AppointmentBackgroundInfo).Id
			If EditedRule() <> loadedRule Then Appointment.RecurrenceRule = EditedRule()
			DialogResult = DialogResult.OK
		End Sub
	End Class
End Namespace

Namespace Telerik.WinControls.UI.Scheduler.ICalendar
	''' <summary>One NAME:VALUE line of an iCalendar object. Value is the text as written in the file.</summary>
	Public Class CalProperty
		Public Sub New(name As String, value As String)
			Me.Name = name
			Me.Value = value
		End Sub
		Public ReadOnly Property Name As String
		Public Property Value As String

		''' <summary>The value with the text escapes \\ \; \, and \n undone ("" for Nothing).</summary>
		Public Shared Function ToText(prop As CalProperty) As String
			If prop Is Nothing OrElse prop.Value Is Nothing Then Return ""
			Dim sb As New StringBuilder
			Dim i As Integer = 0
			Do While i < prop.Value.Length
				Dim c As Char = prop.Value(i)
				If c = "\"c AndAlso i + 1 < prop.Value.Length Then
					i += 1
					c = prop.Value(i)
					If c = "n"c OrElse c = "N"c Then sb.Append(vbCrLf) Else sb.Append(c)
				Else
					sb.Append(c)
				End If
				i += 1
			Loop
			Return sb.ToString()
		End Function

		Friend Shared Function FromText(text As String) As String
			Return If(text, "").Replace("\", "\\").Replace(";", "\;").Replace(",", "\,").Replace(vbCrLf, "\n").Replace(vbLf, "\n").Replace(vbCr, "\n")
		End Function

		Friend Shared Function FromDate(value As DateTime) As String
			Return value.ToString("yyyyMMdd\THHmmss", CultureInfo.InvariantCulture)
		End Function

		''' <summary>Reads a DATE, a local DATE-TIME, or a UTC DATE-TIME (trailing Z, returned as local time).</summary>
		Friend Shared Function ToDate(value As String) As DateTime
			value = value.Trim()
			If value.Length = 8 Then Return DateTime.ParseExact(value, "yyyyMMdd", CultureInfo.InvariantCulture)
			Dim utc As Boolean = value.EndsWith("Z", StringComparison.OrdinalIgnoreCase)
			Dim d As DateTime = DateTime.ParseExact(value.TrimEnd("Z"c, "z"c), "yyyyMMdd\THHmmss", CultureInfo.InvariantCulture)
			Return If(utc, DateTime.SpecifyKind(d, DateTimeKind.Utc).ToLocalTime(), d)
		End Function
	End Class

	''' <summary>A BEGIN:NAME ... END:NAME block with its properties and nested blocks.</summary>
	Public Class CalObject
		Public Sub New(name As String)
			Me.Name = name
		End Sub
		Public ReadOnly Property Name As String
		Friend ReadOnly Property Properties As New List(Of CalProperty)
		Friend ReadOnly Property Children As New List(Of CalObject)

		''' <summary>The first property with this name (any case), or Nothing.</summary>
		Default Public ReadOnly Property Item(name As String) As CalProperty
			Get
				Return Properties.FirstOrDefault(Function(p) String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))
			End Get
		End Property

		Public Sub AddProperty(name As String, value As String)
			Properties.Add(New CalProperty(name, value))
		End Sub

		''' <summary>iCalendar text: CRLF line ends, lines folded after 74 characters.</summary>
		Public Overrides Function ToString() As String
			Dim sb As New StringBuilder
			Write(sb)
			Return sb.ToString()
		End Function

		Private Sub Write(sb As StringBuilder)
			sb.Append("BEGIN:").Append(Name).Append(vbCrLf)
			For Each p As CalProperty In Properties
				Dim line As String = p.Name & ":" & p.Value
				Do While line.Length > 74
					sb.Append(line, 0, 74).Append(vbCrLf)
					line = " " & line.Substring(74)
				Loop
				sb.Append(line).Append(vbCrLf)
			Next
			For Each child As CalObject In Children
				child.Write(sb)
			Next
			sb.Append("END:").Append(Name).Append(vbCrLf)
		End Sub

		''' <summary>The top-level blocks of iCalendar text. Folded lines are joined; parameters after ';' in a name are dropped.</summary>
		Friend Shared Function Parse(text As String) As List(Of CalObject)
			Dim lines As New List(Of String)
			For Each raw As String In text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
				If raw.Length > 0 AndAlso (raw(0) = " "c OrElse raw(0) = ControlChars.Tab) AndAlso lines.Count > 0 Then
					lines(lines.Count - 1) &= raw.Substring(1)
				ElseIf raw.Trim() <> "" Then
					lines.Add(raw)
				End If
			Next
			Dim roots As New List(Of CalObject)
			Dim open As New Stack(Of CalObject)
			For Each line As String In lines
				Dim colon As Integer = line.IndexOf(":"c)
				If colon < 0 Then Continue For
				Dim name As String = line.Substring(0, colon).Split(";"c)(0).Trim().ToUpperInvariant()
				Dim value As String = line.Substring(colon + 1)
				If name = "BEGIN" Then
					Dim obj As New CalObject(value.Trim().ToUpperInvariant())
					If open.Count = 0 Then roots.Add(obj) Else open.Peek().Children.Add(obj)
					open.Push(obj)
				ElseIf name = "END" Then
					If open.Count > 0 Then open.Pop()
				ElseIf open.Count > 0 Then
					open.Peek().AddProperty(name, value)
				End If
			Next
			Return roots
		End Function
	End Class

	Public Class SchedulerICalendarExporter
		Implements ISchedulerExporter

		''' <summary>Writes the appointments as UTF-8 iCalendar text: one VCALENDAR holding a VEVENT each.</summary>
		Public Sub Export(scheduler As RadScheduler, stream As Stream) Implements ISchedulerExporter.Export
			Dim calendar As New CalObject("VCALENDAR")
			calendar.AddProperty("VERSION", "2.0")
			calendar.AddProperty("PRODID", "-//Scheduler stand-in//EN")
			For Each appointment As IEvent In scheduler.Appointments
				Dim ev As New CalObject("VEVENT")
				ev.AddProperty("UID", appointment.UniqueId.ToString())
				ev.AddProperty("DTSTART", CalProperty.FromDate(appointment.StartDateTime))
				ev.AddProperty("DTEND", CalProperty.FromDate(appointment.EndDateTime))
				ev.AddProperty("SUMMARY", CalProperty.FromText(appointment.Summary))
				WriteAdditionalDataForAppointment(appointment, ev)
				calendar.Children.Add(ev)
			Next
			Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(calendar.ToString())
			stream.Write(bytes, 0, bytes.Length)
		End Sub

		''' <summary>Writes the optional fields DESCRIPTION, LOCATION and RRULE when set; subclasses add theirs.</summary>
		Protected Overridable Sub WriteAdditionalDataForAppointment(appointment As IEvent, calObject As CalObject)
			If Not String.IsNullOrEmpty(appointment.Description) Then calObject.AddProperty("DESCRIPTION", CalProperty.FromText(appointment.Description))
			If Not String.IsNullOrEmpty(appointment.Location) Then calObject.AddProperty("LOCATION", CalProperty.FromText(appointment.Location))
			If Not String.IsNullOrEmpty(appointment.RecurrenceRule) Then calObject.AddProperty("RRULE", appointment.RecurrenceRule)
		End Sub
	End Class

	Public Class SchedulerICalendarImporter
		Implements ISchedulerImporter

		''' <summary>Reads iCalendar text and adds the events of each VCALENDAR to the scheduler's appointments.</summary>
		Public Sub Import(scheduler As RadScheduler, stream As Stream) Implements ISchedulerImporter.Import
			Dim text As String
			Using reader As New StreamReader(stream, Encoding.UTF8, True, 4096, True)
				text = reader.ReadToEnd()
			End Using
			Dim events As New List(Of IEvent)
			For Each calendar As CalObject In CalObject.Parse(text).Where(Function(c) c.Name = "VCALENDAR")
				GetAppointments(calendar, events)
			Next
			For Each appointment As IEvent In events
				scheduler.Appointments.Add(appointment)
			Next
		End Sub

		''' <summary>Adds an appointment for each VEVENT in calendar that has a DTSTART.</summary>
		Protected Overridable Sub GetAppointments(calendar As CalObject, collection As ICollection(Of IEvent))
			For Each ev As CalObject In calendar.Children.Where(Function(c) c.Name = "VEVENT" AndAlso c("DTSTART") IsNot Nothing)
				Dim start As DateTime = CalProperty.ToDate(ev("DTSTART").Value)
				Dim finish As DateTime = If(ev("DTEND") Is Nothing, start, CalProperty.ToDate(ev("DTEND").Value))
				Dim appointment As New Appointment(start, finish - start, CalProperty.ToText(ev("SUMMARY")), "")
				If ev("UID") IsNot Nothing Then appointment.UniqueId = New EventId(ev("UID").Value)
				ApplyAdditionalData(appointment, ev)
				collection.Add(appointment)
			Next
		End Sub

		''' <summary>Reads the optional fields DESCRIPTION, LOCATION and RRULE; subclasses read theirs.</summary>
		Protected Overridable Sub ApplyAdditionalData(appointment As IEvent, calObject As CalObject)
			appointment.Description = CalProperty.ToText(calObject("DESCRIPTION"))
			appointment.Location = CalProperty.ToText(calObject("LOCATION"))
			appointment.RecurrenceRule = calObject("RRULE")?.Value
		End Sub
	End Class
End Namespace
