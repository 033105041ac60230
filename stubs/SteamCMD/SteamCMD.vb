' Stand-in for SteamCMD.exe, the command-line updater the program runs to install, update and check
' the game server (app 294420). It serves one app from files beside it: depot\ is the game-server
' stand-in's build and install tree, and branches.txt names each branch and its build id (raise one
' to publish an update). Commands are read in order, as the updater takes them:
'   +force_install_dir <dir>   +login <user>   +app_update 294420 [-beta <branch>] [validate]
'   +app_info_update 1         +app_info_print 294420       +quit
Imports System.IO

Module SteamCMD
	Const AppId As String = "294420"
	ReadOnly Home As String = AppDomain.CurrentDomain.BaseDirectory

	Function Main(args As String()) As Integer
		' The program splits the answer on CR, so lines end with CR LF as on Windows.
		Console.Out.NewLine = vbCrLf
		Console.WriteLine("Steam Console Client (stand-in)")
		Dim installDir As String = Nothing
		Dim i As Integer = 0
		While i < args.Length
			Select Case args(i).ToLowerInvariant
				Case "+force_install_dir"
					i += 1
					installDir = args(i)
				Case "+login"
					i += 1
					Console.WriteLine("Logging in user '" & args(i) & "' to Steam Public...OK")
				Case "+app_info_update"
					i += 1
					Console.WriteLine("App info updated.")
				Case "+app_info_print"
					i += 1
					If args(i) <> AppId Then Return Fail("No app info for AppID " & args(i))
					PrintAppInfo()
				Case "+app_update"
					i += 1
					If args(i) <> AppId Then Return Fail("Failed to install app '" & args(i) & "' (No subscription)")
					Dim branch As String = "public"
					If i + 2 < args.Length AndAlso args(i + 1).ToLowerInvariant = "-beta" Then
						branch = args(i + 2)
						i += 2
					End If
					If installDir Is Nothing Then Return Fail("Failed to install app '" & AppId & "' (Missing install dir, use +force_install_dir first)")
					Dim result As Integer = Install(installDir, branch)
					If result <> 0 Then Return result
				Case "validate", "+quit"
				Case Else
					Console.WriteLine("Unknown command """ & args(i) & """")
			End Select
			i += 1
		End While
		Return 0
	End Function

	Function Fail(message As String) As Integer
		Console.WriteLine("ERROR! " & message)
		Return 8
	End Function

	''' <summary>The branches and their build ids, from branches.txt ("branch buildid" a line).</summary>
	Function Branches() As Dictionary(Of String, String)
		Dim list As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
		For Each line In File.ReadAllLines(Path.Combine(Home, "branches.txt"))
			Dim parts = line.Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
			If parts.Length = 2 AndAlso Not parts(0).StartsWith("#") Then list(parts(0)) = parts(1)
		Next
		Return list
	End Function

	''' <summary>Prints the app's info as a VDF text, with depots.branches.&lt;name&gt;.buildid.</summary>
	Sub PrintAppInfo()
		Dim changeNumber As Long = (File.GetLastWriteTimeUtc(Path.Combine(Home, "branches.txt")) - New Date(2020, 1, 1)).Ticks \ TimeSpan.TicksPerMinute
		Console.WriteLine("AppID : " & AppId & ", change number : " & changeNumber & "/0, last change : " & Now.ToString("ddd MMM d HH:mm:ss yyyy"))
		Console.WriteLine(Q(AppId))
		Console.WriteLine("{")
		Console.WriteLine(vbTab & Q("common"))
		Console.WriteLine(vbTab & "{")
		Console.WriteLine(vbTab & vbTab & Q("name") & vbTab & vbTab & Q("Dedicated Server"))
		Console.WriteLine(vbTab & "}")
		Console.WriteLine(vbTab & Q("depots"))
		Console.WriteLine(vbTab & "{")
		' A depot with its manifest, nested two deep before the branches, as in the real answer.
		Console.WriteLine(vbTab & vbTab & Q("294422") & vbCrLf & vbTab & vbTab & "{" & vbCrLf & vbTab & vbTab & vbTab & Q("manifests") & vbCrLf & vbTab & vbTab & vbTab & "{")
		Console.WriteLine(vbTab & vbTab & vbTab & vbTab & Q("public") & vbTab & vbTab & Q(changeNumber.ToString) & vbCrLf & vbTab & vbTab & vbTab & "}" & vbCrLf & vbTab & vbTab & "}")
		Console.WriteLine(vbTab & vbTab & Q("branches"))
		Console.WriteLine(vbTab & vbTab & "{")
		For Each b In Branches()
			Console.WriteLine(vbTab & vbTab & vbTab & Q(b.Key))
			Console.WriteLine(vbTab & vbTab & vbTab & "{")
			Console.WriteLine(vbTab & vbTab & vbTab & vbTab & Q("buildid") & vbTab & vbTab & Q(b.Value))
			Console.WriteLine(vbTab & vbTab & vbTab & "}")
		Next
		Console.WriteLine(vbTab & vbTab & "}")
		Console.WriteLine(vbTab & "}")
		Console.WriteLine("}")
	End Sub

	Function Q(text As String) As String
		Return """" & text & """"
	End Function

	''' <summary>
	''' Copies the depot into the install folder, over what is there, then writes the app manifest
	''' with the branch's build id.
	''' </summary>
	Function Install(installDir As String, branch As String) As Integer
		Dim buildId As String = Nothing
		If Not Branches().TryGetValue(branch, buildId) Then Return Fail("Failed to install app '" & AppId & "' (Invalid beta branch '" & branch & "')")
		Dim depot As String = Path.Combine(Home, "depot")
		Console.WriteLine(" Update state (0x61) downloading, branch " & branch & ", build " & buildId)
		For Each source In Directory.GetFiles(depot, "*", SearchOption.AllDirectories)
			Dim target As String = Path.Combine(installDir, source.Substring(depot.Length + 1))
			Directory.CreateDirectory(Path.GetDirectoryName(target))
			File.Copy(source, target, True)
		Next
		Directory.CreateDirectory(Path.Combine(installDir, "steamapps"))
		' The manifest's lines end with LF alone, as the program reads them.
		File.WriteAllText(Path.Combine(installDir, "steamapps", "appmanifest_" & AppId & ".acf"), String.Join(vbLf, {
			Q("AppState"), "{",
			vbTab & Q("appid") & vbTab & vbTab & Q(AppId),
			vbTab & Q("name") & vbTab & vbTab & Q("Dedicated Server"),
			vbTab & Q("buildid") & vbTab & vbTab & Q(buildId),
			vbTab & Q("LastUpdated") & vbTab & vbTab & Q(CStr(CLng((Date.UtcNow - New Date(1970, 1, 1)).TotalSeconds))),
			vbTab & Q("UserConfig"), vbTab & "{",
			vbTab & vbTab & Q("betakey") & vbTab & vbTab & Q(If(branch = "public", "", branch)),
			vbTab & "}", "}", ""}))
		Console.WriteLine("Success! App '" & AppId & "' fully installed.")
		Return 0
	End Function
End Module
