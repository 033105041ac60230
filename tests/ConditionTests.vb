''' <summary>The conditionals of events: each one lets the script run or stops it.</summary>
Public Class ConditionTests
	Implements IDisposable

	''' <summary>The program's telnet and events are left as the other tests expect them.</summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		SetEvents()
		DisconnectTelnet()
	End Sub

	''' <summary>True when the conditionals let the event of the player run, for this chat text or event content.</summary>
	Friend Shared Function Passes(conds As String, Optional chat As String = Nothing, Optional content As String = "",
							Optional p As Players._player = Nothing) As Boolean
		If chat Is Nothing Then cev.RemoveEventVar("chat_content") Else cev.SetEventVar("chat_content", chat)
		Dim ev As New cev._event With {.Name = "T cond", .Parameters = conds, .EventContent = content, .PlayerInfo = If(p, AddPlayer("Kim"))}
		cev.AddPlayerToEvars(ev.PlayerInfo)       ' as the event's handler does
		Return Not Done(conditionals.StartProcess(ev)).Result
	End Function

	<Theory>
	<InlineData("CONTAINS:xyz abc", "say abc now", True)>
	<InlineData("CONTAINS:xyz", "say abc now", False)>
	<InlineData("STARTSWITH:/bank /money", "/money 5", True)>
	<InlineData("ENDSWITH:!", "hi", False)>
	<InlineData("EQUALS:HELLO", "hello", True)>
	<InlineData("CSEQUALS:HELLO", "hello", False)>
	<InlineData("ISVAR:{player_level}:>:5", "", True)>
	<InlineData("ISVAR:{player_level}:<:5", "", False)>
	<InlineData("ISVAR:abc:=:ABC", "", True)>
	<InlineData("ISVARC:abc:=:ABC", "", False)>
	<InlineData("ISVAR:abc:!=:abd", "", True)>
	<InlineData("LEVEL:>5", "", True)>
	<InlineData("LEVEL:=8", "", False)>
	<InlineData("ADMINLEVEL:<1", "", True)>
	<InlineData("ADMINLEVEL:>1", "", False)>
	<InlineData("ISGROUP:admin, default", "", True)>
	<InlineData("ISGROUP:ADMIN", "", False)>
	<InlineData("ISMATCH:^/tp \d+$", "/tp 12", True)>
	<InlineData("ISMATCH:^/tp \d+$", "/tp x", False)>
	<InlineData("CONTAINS:abc||STARTSWITH:say", "say abc", True)>
	<InlineData("CONTAINS:abc||STARTSWITH:x", "say abc", False)>
	<InlineData("CONTAINS:abc" & vbCrLf & "STARTSWITH:x", "say abc", False)>
	Public Sub ConditionLetsTheEventRunOrStopsIt(conds As String, chat As String, runs As Boolean)
		Assert.Equal(runs, Passes(conds, chat))
	End Sub

	<Fact>
	Public Sub TimerConditionMatchesTheTimerOfTheTick()
		Assert.True(Passes("TIMER:GENERIC1MINTIMER", content:="GENERIC1MINTIMER"))
		Assert.False(Passes("TIMER:OTHERTIMER", content:="GENERIC1MINTIMER"))
	End Sub

	<Fact>
	Public Sub BloodMoonConditionHoldsOnlyDuringTheBloodMoon()
		gVars.SetGlobalVar("bloodmoon_now", True)
		Assert.True(Passes("ISBLOODMOON"))
		gVars.SetGlobalVar("bloodmoon_now", False)
		Assert.False(Passes("ISBLOODMOON"))
	End Sub

	<Fact>
	Public Sub HasFundsComparesThePriceWithTheBalance()
		Dim lea = AddPlayer("Lea", 50)
		ConnectTelnet()
		Assert.True(Passes("HASFUNDS:50", p:=lea))
		Assert.False(Passes("HASFUNDS:51", p:=lea))
		Assert.Contains("say ""Lea, you do not have enough funds. Balance: 50.""", Sent())
		Assert.False(Passes("HASFUNDS:3@20", p:=lea))          ' 3 items at 20
	End Sub

	<Fact>
	Public Sub CooldownRefusesASecondUseUntilItExpiresAndIsKeptInItsFile()
		Dim max = AddPlayer("Max")
		SetEvents({"Is Cooling Down", "", ".SVAR:cooling:yes"})
		Assert.True(Passes("COOLDOWN:1M", p:=max))
		Assert.False(Passes("COOLDOWN:1M", p:=max))
		Assert.Equal("yes", cev.GetEventVar("cooling"))
		cooldown.Export()
		cooldown.CoolDowns.Clear()
		cooldown.Import()
		Dim entry = cooldown.CoolDowns.Single(Function(c) c.PlayerName = "Max")
		entry.ExpireTime = GetEpochTime(DateTime.UtcNow) - 1
		Assert.True(Passes("COOLDOWN:1M", p:=max))
	End Sub

	<Fact>
	Public Sub HasFundsIsReadOnALineOfItsOwn()
		Dim lea = AddPlayer("Lea", 50)
		Assert.True(Passes("CONTAINS:buy" & vbCrLf & "HASFUNDS:50", "buy", p:=lea))
		Assert.True(Passes("HASFUNDS:2@25" & vbCrLf & "CONTAINS:buy", "buy", p:=lea))
	End Sub

End Class
