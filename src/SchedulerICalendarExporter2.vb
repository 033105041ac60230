Imports Telerik.WinControls.UI.Scheduler.ICalendar
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data

Namespace RAT4
''' <summary>
''' iCalendar exporter that adds resource names and the RAT3 background and status ids to each
''' appointment.
''' </summary>
Public Class SchedulerICalendarExporter2 : Inherits SchedulerICalendarExporter

	Private m_Resources As SchedulerResourceCollection

	Public Sub New(ByVal resources As SchedulerResourceCollection)
		m_Resources = resources
	End Sub

	Protected Overrides Sub WriteAdditionalDataForAppointment(ByVal appointment As IEvent, ByVal calObject As CalObject)
		MyBase.WriteAdditionalDataForAppointment(appointment, calObject)
        ' RESOURCES is written only when the appointment has a resource. Its value lists the names
        ' joined by commas, for example "Alpha,Beta".
        If Not (appointment.ResourceId Is Nothing) Then
            calObject.AddProperty("RESOURCES", BuildResources(appointment.ResourceIds))
        End If
        ' These two fields are written for every appointment.
        calObject.AddProperty("X-RAT3-BACKGROUND", CStr(appointment.BackgroundId))
        calObject.AddProperty("X-RAT3-STATUS", CStr(appointment.StatusId))

    End Sub

	Private Function BuildResources(ByVal resourceIds As ObservableCollection(Of EventId)) As String
		Dim result As String = String.Empty

		For Each currentId As EventId In resourceIds
			' Each id is expected to exist in m_Resources.
			Dim resource As SchedulerResource = m_Resources.GetById(currentId.KeyValue)
			Dim resName As String = resource.Name
			If result = String.Empty Then
				result &= resName
			Else
				result &= "," & resName
			End If
		Next
        Return result
    End Function

End Class
End Namespace
