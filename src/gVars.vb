Imports System.Collections.Concurrent
Imports Newtonsoft.Json

Namespace RAT4
''' <summary>
''' Two separate string-keyed stores, globalVars and globalCVars, each saved to its own file per
''' server.
''' </summary>
Module gVars
    Friend globalVars As New ConcurrentDictionary(Of String, Object)
    Friend globalCVars As New ConcurrentDictionary(Of String, Object)

    Friend Sub SetGlobalVar(eKey As Object, eValue As Object)

        Try

            Dim _lock As New Object
            SyncLock _lock
                ' A Nothing key is logged and ignored, so nothing is stored.
                If IsNothing(eKey) Then
                    RATLog("Error in SetGlobalVar: eKey is nothing")
                    Return
                End If
                If IsNothing(globalVars) Then
                    RATLog("Error in SetGlobalVar: globalVars is nothing")
                End If

                ' Set through the indexer, so an existing key gets the new value rather than TryAdd
                ' leaving the old one.
                globalVars(eKey) = eValue
            End SyncLock
        Catch ex As Exception
            Try
                RATLog("Error in SetGlobalVar: " & eKey & " - Error: " & ex.Message)
                RATLog($"Error in SetGlobalVar, key: {eKey.ToString}, Value: {eValue.ToString}")

            Catch ex2 As Exception
                RATLog("Error in SetGlobalVar: " & eKey & " - Error: " & ex2.Message)
            End Try
        End Try

    End Sub

    Friend Function ListGlobalVars()
        Return globalVars.Keys
    End Function

    ''' <summary>
    ''' A missing key returns an empty string; stored values come back converted to String.
    ''' </summary>
    Friend Function GetGlobalVar(eKey) As String

        Dim value = ""
        Dim found As Object = Nothing
        If globalVars.TryGetValue(eKey, found) Then
            value = found
        End If
        Return value

    End Function

    Friend Sub RemoveGlobalVar(eKey As Object)

        Dim _lock As New Object
        SyncLock _lock

            If globalVars.ContainsKey(eKey) Then
                globalVars.TryRemove(eKey, "")
            End If
        End SyncLock

    End Sub

    Friend Sub ClearGlobalVars()
        Dim _lock As New Object
        SyncLock _lock
            globalVars.Clear()
        End SyncLock
    End Sub

    Friend Sub SetCGlobalVar(eKey As Object, eValue As Object)

        Dim _lock As New Object
        SyncLock _lock
            Try
                If IsNothing(eKey) Then
                    RATLog("Error in SetCGlobalVar: eKey is nothing")
                    Return
                End If
                If IsNothing(globalCVars) Then
                    RATLog("Error in SetCGlobalVar: SetCGlobalVar is nothing")
                End If

                globalCVars(eKey) = eValue
            Catch ex As Exception
                RATLog("Error in SetCGlobalVar: " & eKey & " - Error: " & ex.Message)
            End Try
        End SyncLock

    End Sub

    Friend Function ListCGlobalVars()
        Return globalCVars.Keys
    End Function

    ''' <summary>
    ''' A missing key returns an empty string, the same as GetGlobalVar.
    ''' </summary>
    Friend Function GetCGlobalVar(eKey) As String

        Dim value = ""
        If globalCVars.ContainsKey(eKey) Then
            value = globalCVars(eKey)
        End If
        Return value

    End Function

    Friend Sub RemoveCGlobalVar(eKey As Object)

        Dim _lock As New Object
        SyncLock _lock
            If globalCVars.ContainsKey(eKey) Then
                globalCVars.TryRemove(eKey, "")
            End If
        End SyncLock

    End Sub

    Friend Sub ClearCGlobalVars()
        Dim _lock As New Object
        SyncLock _lock
            globalCVars.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' The file name is the server display name plus a suffix, e.g. "Main" gives
    ''' "Main_globalvars.dat" in the data folder. Errors are logged, not thrown.
    ''' </summary>
    Friend Function WriteGlobalVarsToFile() As Boolean

        Try
            IO.File.WriteAllText(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalvars.dat",
                        JsonConvert.SerializeObject(globalVars,
                    Newtonsoft.Json.Formatting.Indented))

            IO.File.WriteAllText(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalcvars.dat",
                        JsonConvert.SerializeObject(globalCVars,
                    Newtonsoft.Json.Formatting.Indented))

        Catch ex As Exception
            RATLog("Error writing global vars to file: " & ex.Message)
            LogException(ex)
            Return False
        End Try
        Return True

    End Function

    Friend Function ReadGlobalVarsFromFile() As Boolean

        Try
            ' A missing file leaves the current dictionary as it is. A present file replaces the
            ' whole dictionary, so keys set before loading and absent from the file are dropped.
            If IO.File.Exists(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalvars.dat") Then
                ' Values typed Object come back as JSON primitives (Int64, Double, String,
                ' Boolean) or JSON tokens, not their original .NET types.
                globalVars = JsonConvert.DeserializeObject(Of ConcurrentDictionary(Of String, Object))(
                        IO.File.ReadAllText(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalvars.dat"))
            End If

            If IO.File.Exists(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalcvars.dat") Then
                globalCVars = JsonConvert.DeserializeObject(Of ConcurrentDictionary(Of String, Object))(
                        IO.File.ReadAllText(GetRATDataFolder() + "\" + Server.Config.DisplayName + "_globalcvars.dat"))
            End If
        Catch ex As Exception
            RATLog("Error reading global vars from file: " & ex.Message)
            LogException(ex)
            Return False
        End Try

        Return True

    End Function


End Module
End Namespace
