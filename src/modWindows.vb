Imports System.IO
Imports Newtonsoft.Json

Namespace RAT4
Module modWindows

    ''' <summary>
    ''' Starts with empty default objects so callers can read it before Import runs. Import replaces
    ''' the whole object.
    ''' </summary>
    Friend WinLoc As New WinLocs

    ''' <summary>
    ''' If windows.dat is missing or does not parse, the error is logged and WinLoc keeps its
    ''' previous value.
    ''' </summary>
    Friend Sub Import()
        Try
            Dim jsonData As String = File.ReadAllText(GetRATDataFolder() & "\windows.dat")
            Dim loaded As WinLocs = JsonConvert.DeserializeObject(Of WinLocs)(jsonData)
            If loaded IsNot Nothing Then WinLoc = loaded
        Catch ex As Exception
            RATLog("Error importing window positions, error: " & ex.Message, False, Nothing, False)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites windows.dat with the whole of WinLoc as indented JSON.
    ''' </summary>
    Friend Sub Export()
        Try
            File.WriteAllText(GetRATDataFolder() & "\windows.dat", JsonConvert.SerializeObject(WinLoc, Formatting.Indented))
        Catch ex As Exception
            RATLog("Error exporting window positions, error: " & ex.Message, False, Nothing, False)
        End Try
    End Sub

    ''' <summary>
    ''' Property names are the keys in windows.dat. A renamed key is ignored on import, and that
    ''' window gets empty defaults. All values are kept as strings, and the caller converts them.
    ''' </summary>
    Public Class WinLocs
        Public Property main As New Main
        Public Property settings As New Settings
        Public Property event_editor As New EventEditor
        Public Property group_editor As New GroupEditor
        Public Property item_spawner As New ItemSpawner
        Public Property player_inventory As New PlayerInventory
    End Class

    Public Class Main
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

    Public Class Settings
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

    Public Class EventEditor
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

    Public Class GroupEditor
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

    Public Class ItemSpawner
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

    Public Class PlayerInventory
        Public Property location_x As String
        Public Property location_y As String
        Public Property size_w As String
        Public Property size_h As String
    End Class

End Module
End Namespace
