Imports System.IO

''' <summary>The program's start, on an empty data folder, as a new user sees it.</summary>
Public Class StartTests

	<Fact>
	Public Sub StartShowsTheAgreementOffersToCreateAServerThenOpensTheMainWindowAndCreatesTheDB()
		Dim main = StartProgram()

		Assert.True(AgreementSeen)
		Assert.True(CreateServerOffered)
		Assert.True(main.Visible)
		Assert.True(File.Exists(GetRATDataFolder() & "\7d2d_rat4.db"))
		Assert.Equal("1", Scalar("SELECT rat_version FROM rat"))
		For Each table In {"servers", "discord_settings", "server_voting"}
			Assert.Equal("1", Scalar($"SELECT COUNT(*) FROM {table}"))
		Next
		Assert.NotEqual("", GetGroupAttr("DEFAULT", "check_inventory_interval"))
		Assert.Contains("RAT Startup, Completed", File.ReadAllText(Directory.GetFiles(GetRATDataFolder() & "\logs").Single))
	End Sub

End Class
