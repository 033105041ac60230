Imports System.IO
Imports System.Runtime.InteropServices

Namespace RAT4
Module ComObjects
	''' <summary>
	''' There is no COM here: CreateObject makes the program's own class whose ProgId, or full name,
	''' is the one asked for. Code in the program reaches this one before the VB runtime's.
	''' </summary>
	Friend Function CreateObject(progId As String, Optional serverName As String = "") As Object
		For Each t In GetType(ComObjects).Assembly.GetTypes()
			Dim id = TryCast(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
			If (id IsNot Nothing AndAlso String.Equals(id.Value, progId, StringComparison.OrdinalIgnoreCase)) OrElse t.FullName = progId Then Return Activator.CreateInstance(t)
		Next
		Throw New Exception("Cannot create ActiveX component.")
	End Function
End Module

''' <summary>The shell object whose shortcuts the program makes.</summary>
<ProgId("WScript.Shell")>
Public Class WshShell
	Public Function CreateShortcut(pathLink As String) As WshShortcut
		Return New WshShortcut(pathLink)
	End Function
End Class

''' <summary>
''' A shortcut: Save writes it as a shell script that starts the target with its arguments in its
''' working folder (a managed .exe under mono), so "sh &lt;shortcut&gt;" opens what it points at.
''' </summary>
Public Class WshShortcut
	Public ReadOnly FullName As String
	Public Property TargetPath As String = ""
	Public Property Arguments As String = ""
	Public Property WorkingDirectory As String = ""
	Public Property WindowStyle As Integer = 1

	Public Sub New(pathLink As String)
		FullName = pathLink
	End Sub

	Public Sub Save()
		Dim target As String = TargetPath.Trim(""""c)
		Dim run As String = If(target.EndsWith(".exe", StringComparison.OrdinalIgnoreCase), "MONO_IOMAP=all exec mono ", "exec ")
		Directory.CreateDirectory(Path.GetDirectoryName(FullName))
		File.WriteAllText(FullName, "#!/bin/sh" & vbLf &
			If(WorkingDirectory <> "", "cd """ & WorkingDirectory & """ || exit 1" & vbLf, "") &
			run & """" & target & """ " & Arguments & vbLf)
	End Sub
End Class
End Namespace
