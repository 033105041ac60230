''' <summary>The program started once for all tests, the UI loop, and the program's DB.</summary>
Friend Module TestHelpers

	''' <summary>True when the licence dialog was shown, and agreed, at the start.</summary>
	Friend AgreementSeen As Boolean
	''' <summary>True when the program offered to create a server at the start.</summary>
	Friend CreateServerOffered As Boolean

	''' <summary>
	''' Starts the program as a user does: its main form's default instance is shown, and the user
	''' agrees to the licence when the dialog appears. Later calls return the running window.
	''' </summary>
	Friend Function StartProgram() As frmMain
		Dim main As frmMain = My.MyProject.Forms.frmMain
		If main.Visible Then Return main
		Dim user As New Timer With {.Interval = 100}
		AddHandler user.Tick, Sub()
								  For Each f In Application.OpenForms.OfType(Of FrmEULA).ToList
									  AgreementSeen = True
									  f.btnAgree.PerformClick()
								  Next
								  ' A new DB has no server yet: the user declines to create one now.
								  For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Text = "Create Server").ToList
									  CreateServerOffered = True
									  f.DialogResult = DialogResult.No
								  Next
							  End Sub
		user.Start()
		main.Show()
		WaitFor(Function() Not main.IsRATStartup, 60)
		user.Stop()
		Return main
	End Function

	''' <summary>Runs the message loop until the condition holds; fails after the timeout.</summary>
	Friend Sub WaitFor(condition As Func(Of Boolean), seconds As Integer)
		Dim endTime = Now.AddSeconds(seconds)
		While Not condition()
			If Now > endTime Then Throw New TimeoutException("Condition not met in " & seconds & " s")
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		End While
	End Sub

	''' <summary>
	''' Waits for the program's task while the UI loop runs, as its awaits come back to the UI thread
	''' (blocking that thread with Wait or Result could hold them, and the telnet reader, for ever).
	''' </summary>
	Friend Function Done(Of T As Task)(run As T) As T
		WaitFor(Function() run Is Nothing OrElse run.IsCompleted, 30)
		Return run
	End Function

	''' <summary>A player in the DB (offline unless asked, so the player-list timer stays off; with a balance) and in Players.PlayerList.</summary>
	Friend Function AddPlayer(name As String, Optional balance As Integer = 100, Optional group As String = "DEFAULT", Optional online As Boolean = False) As Players._player
		StartProgram()
		Dim p As New Players._player
		p.Info.Name = name : p.Info.CrossID = "EOS_" & name : p.Info.SteamID = "Steam_" & name : p.Info.EntityID = CStr(name.Length)
		p.Info.Position = "10 20 30" : p.Info.Status = If(online, "Online", "Offline") : p.Info.Currency = balance : p.Info.GroupName = group
		p.Stats.Level = "7" : p.Stats.AdminLevel = "0"
		Done(Players.WritePlayerToDB(p))
		Players.GetPlayers()
		Return Players.GetPlayer(p.Info.CrossID)
	End Function

	Friend Function Scalar(sql As String) As String
		Dim r = frmMain.ratDB.QueryResultsNew(sql)
		r.Read()
		Return r(0).ToString
	End Function

	Friend Function FreePort() As Integer
		Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
		l.Start()
		FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
		l.Stop()
	End Function

	''' <summary>Runs action while a user answers every message box with result; returns their captions.</summary>
	Friend Function Answering(result As DialogResult, action As Action) As List(Of String)
		Dim seen As New List(Of String)
		Dim user As New Timer With {.Interval = 50}
		AddHandler user.Tick, Sub()
								  For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType.Name = "MessageBoxForm").ToList
									  seen.Add(box.Text)
									  box.DialogResult = result
								  Next
							  End Sub
		user.Start()
		Try
			action()
		Finally
			user.Stop()
		End Try
		Return seen
	End Function

	''' <summary>Raises a protected On... method, as the user's click or double click does.</summary>
	Friend Sub UserDoes(c As Control, onMethod As String)
		GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
	End Sub

	''' <summary>Edits a grid cell as a user does: begin edit, type, end edit.</summary>
	Friend Sub EditCell(grid As Telerik.WinControls.UI.RadGridView, row As DataGridViewRow, column As String, value As Object)
		Dim cell = row.Cells(grid.Columns(column).Index)
		' A click on the current cell leaves it current.
		If grid.CurrentCell IsNot cell Then grid.CurrentCell = cell
		grid.BeginEdit(True)
		If grid.EditingControl IsNot Nothing Then
			grid.EditingControl.Text = value.ToString
		Else
			DirectCast(grid.CurrentCell, IDataGridViewEditingCell).EditingCellFormattedValue = value
			grid.NotifyCurrentCellDirty(True)
		End If
		grid.EndEdit()
	End Sub

	''' <summary>Shows the window and waits until it is on screen.</summary>
	Friend Function Opened(Of T As Form)(f As T) As T
		f.Show()
		WaitFor(Function() f.Visible, 10)
		Return f
	End Function

End Module

''' <summary>
''' The game-server stand-in, started by a test class on free ports in a folder of its own (holding
''' the Allocs mod when asked, which serves inventories), and what it printed.
''' </summary>
Friend Class StandIn
	Friend ReadOnly TelnetPort As Integer = FreePort(), WebPort As Integer = FreePort()
	Private Proc As Process
	Private ReadOnly Printed As New Text.StringBuilder
	Private ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath, "standin_" & Guid.NewGuid.ToString("N"))

	Friend Sub New(Optional withAllocs As Boolean = False)
		IO.Directory.CreateDirectory(If(withAllocs, IO.Path.Combine(Folder, "Mods", "Allocs_CommandExtensions"), Folder))
		AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() [Stop]()
	End Sub

	''' <summary>Starts it when it is not running (its world is then new); True when it was started.</summary>
	Friend Function Start() As Boolean
		If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Return False
		SyncLock Printed
			Printed.Clear()
		End SyncLock
		Proc = New Process With {.StartInfo = New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GameServer.exe"),
			$"-telnetport={TelnetPort} -webport={WebPort} -password=secret") With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True, .WorkingDirectory = Folder}}
		AddHandler Proc.OutputDataReceived, Sub(sender, e)
												SyncLock Printed
													Printed.AppendLine(e.Data)
												End SyncLock
											End Sub
		Proc.Start()
		Proc.BeginOutputReadLine()
		WaitFor(Function() Said("stand-in started"), 20)
		Return True
	End Function

	''' <summary>The program connected to the stand-in from its toolbar, with a web token made over telnet.</summary>
	Friend Function Connect() As frmMain
		Dim main = StartProgram()
		' The program's awaits go back to its UI thread, as they do in the program; xunit swaps the context per test.
		Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
		Start()
		Server.Config.RemoteHost = "127.0.0.1"
		Server.Config.RemotePort = TelnetPort
		Server.Config.RemotePassword = "secret"
		Server.Config.WDPort = WebPort
		' The test makes the token, as the program's timer does after a refused request: one made on
		' connecting (the setting's default) can reach the server after the first web request, and a
		' refusal pauses the web requests for a minute.
		My.Settings.ResetWebTokenOnConnect = False : Server.Config.ResetWebtokenOnConnect = False
		If main.telCon.IsConnected AndAlso main.telCon.Port <> TelnetPort.ToString Then main.cbServerConnection.PerformClick()
		If Not main.telCon.IsConnected Then
			main.cbServerConnection.PerformClick()
			WaitFor(Function() main.telCon.IsConnected, 20)
			timers.WebTokenReset(Nothing, Nothing)
			WaitFor(Function() Said($"secret={GetGroupAttr("DEFAULT", "WebTokenAdminToken")} added"), 10)
		End If
		Return main
	End Function

	Friend Function Said(text As String) As Boolean
		SyncLock Printed
			Return Printed.ToString.Contains(text)
		End SyncLock
	End Function

	''' <summary>World input, typed on its standard input.</summary>
	Friend Sub Type(line As String)
		Proc.StandardInput.WriteLine(line)
	End Sub

	Friend Sub [Stop]()
		If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Proc.Kill() : Proc.WaitForExit()
	End Sub
End Class
