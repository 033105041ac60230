Imports System.IO

''' <summary>The program's start, on an empty data folder, as a new user sees it.</summary>
Public Class StartTests

	<Fact>
	Public Sub StartShowsTheAgreementThenOpensTheMainWindowAndCreatesTheDB()
		Dim agreementSeen As Boolean = False
		' The user agrees when the licence dialog appears.
		Dim user As New Timer With {.Interval = 100}
		AddHandler user.Tick, Sub()
								  For Each f In Application.OpenForms.OfType(Of FrmEULA).ToList
									  agreementSeen = True
									  f.btnAgree.PerformClick()
								  Next
							  End Sub
		user.Start()

		Dim main As frmMain = My.MyProject.Forms.frmMain
		main.Show()
		TestHelpers.WaitFor(Function() Not main.IsRATStartup, 60)
		user.Stop()

		Assert.True(agreementSeen)
		Assert.True(main.Visible)
		Assert.True(File.Exists(GetRATDataFolder() & "\7d2d_rat4.db"))
		Assert.Equal("1", TestHelpers.Scalar("SELECT rat_version FROM rat"))
		For Each table In {"servers", "discord_settings", "server_voting"}
			Assert.Equal("1", TestHelpers.Scalar($"SELECT COUNT(*) FROM {table}"))
		Next
		Assert.NotEqual("", GetGroupAttr("DEFAULT", "check_inventory_interval"))
		Assert.Contains("RAT Startup, Completed", File.ReadAllText(Directory.GetFiles(GetRATDataFolder() & "\logs").Single))
	End Sub

End Class
