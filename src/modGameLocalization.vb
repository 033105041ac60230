' Loads the game's Localization.txt into a case-insensitive key lookup for the chosen language and
' supplies display text for items, buffs and entities. SetCurrentLanguage records the language,
' rebuilds GameLocalization, then refreshes the buff and entity lists, which call back into
' GetLocalString. Keys with no localization row fall back to database descriptions read when the
' module first initialises.
Imports SharpCompress.Archives
Namespace RAT4

Module modGameLocalization
	Private CurrentLanguage As String

	' Pick from: English, German, Latam, French, Italian, Japanese, Korean, Polish, Brazilian, Russian, Turkish, Simplified Chinese, Traditional Chinese, Spanish
	Friend GameLocalization As Dictionary(Of String, _GameLocalization) = New Dictionary(Of String, _GameLocalization)(StringComparer.OrdinalIgnoreCase)
	Private AllItems As Dictionary(Of String, String) = modItems.GetAll()
	Private AllBuffs As Dictionary(Of String, String) = Buffs.GetAll()
	Private AllEntities As Dictionary(Of String, String) = modEntities.GetAll()


	''' <summary>
	''' Built once at module initialisation, so later imports do not change it. Union drops only
	''' identical key/value pairs, so one key with different values in two sources makes
	''' ToDictionary throw.
	''' </summary>
	Private AllStrings As Dictionary(Of String, String) = AllItems.
		Union(AllBuffs).
		ToDictionary(Function(p) p.Key, Function(p) p.Value).
		Union(AllEntities).
		ToDictionary(Function(p) p.Key, Function(p) p.Value)
	Friend Sub SetCurrentLanguage(Optional Language As String = "English")
		' The language is set first because ImportLocalizations reads it for every row; the
		' screens refresh last to pick up the new text.
		CurrentLanguage = Language
		ImportLocalizations()
		UpdateScreenValues()
	End Sub

	Private Sub UpdateScreenValues()
		Call Buffs.DisplayBuffs(frmMain)
		Call modEntities.DisplayEntities(frmMain)
	End Sub

	Friend Function GetLocalString(keyName As String) As String
		' if we have a printable value then use it, otherwise use the key
		If GameLocalization.ContainsKey(keyName) Then
			' Order is localized text, then database description, then the key; a key with no
			' localization row and an empty description returns the key itself.
			Return If(GameLocalization(keyName).PrimaryText <> "", GameLocalization(keyName).PrimaryText, keyName)
		Else
			If Not AllStrings.ContainsKey(keyName) Then
				Return keyName
			End If
			Return If(AllStrings(keyName) <> "", AllStrings(keyName), keyName)
		End If
	End Function


	Friend Sub ImportLocalizations()
		Dim localizationLines As String()
		Dim LocalizationDataPath As String = Server.Config.ServerPath & "\Data\Config\Localization.txt"
		Dim DefaultLocalizationPath = GetRATDataFolder() & "\Localization.txt"

		' The server's file is preferred; if neither file exists the current dictionary is left as
		' it was.
		If IO.File.Exists(LocalizationDataPath) Then
			localizationLines = IO.File.ReadAllLines(LocalizationDataPath)
		ElseIf IO.File.Exists(DefaultLocalizationPath) Then
			localizationLines = IO.File.ReadAllLines(DefaultLocalizationPath)
		Else
			RATLog("Error importing game localization file, file not found in either " & LocalizationDataPath & " or " & DefaultLocalizationPath, False, Nothing, False)
			RATLog("Please manually copy the file for things like items in the spawn window and such to be localized.", False, Nothing, False)
			Exit Sub
		End If

		Try

			' An exception partway through leaves only the rows added so far.
			GameLocalization.Clear()
			Dim tmpDict As New Dictionary(Of String, Object)
			Dim rc%

			For Each line As String In localizationLines
				' A plain comma split, so a quoted cell holding commas shifts later columns; rows
				' whose column 5 starts with a quote are skipped below.
				Dim words = line.Split(",")
				'if there's a twitch line in localization (the one for custom entries, 'twitch']) then skip adding anything else
				If line.ToLower.StartsWith("twitch") And Not line.ToLower.StartsWith("twitchaction_") And Not line.ToLower.StartsWith("twitchbuff_") Then
					Continue For
				End If

				' Eighteen fields make indexes up to 17 valid; 18 and 19 are checked separately
				' below.
				If words.Length < 18 Then Continue For
				If words(0) = "Key" Then
					Continue For
				End If

				Dim item As New _GameLocalization
				item.Key = words(0)
				If words(0).ToLower.StartsWith("buff") And words(0).ToLower.EndsWith("name") Then
					words(0) = words(0) & "Name"
				Else
					item.Key = words(0)
				End If
				item.File = words(1)
				item.LType = words(2)
				item.UsedInMainMenu = words(3)
				' Only an exact "x" sets this.
				item.NoTranslate = words(4) = "x"
				item.PrimaryText = words(5)
				If item.PrimaryText.StartsWith(ControlChars.Quote) Then
					Continue For
				End If
				item.AltText = words(6)
				' Column 5 holds the English text, and columns 7 to 19 hold the languages in the
				' order listed above. An empty or missing cell or an unknown language keeps the
				' English text.
				Select Case CurrentLanguage.ToUpper
					Case "GERMAN"
						item.PrimaryText = If(words(7) <> "", words(7), item.PrimaryText)
					Case "LATAM"
						item.PrimaryText = If(words(8) <> "", words(8), item.PrimaryText)
					Case "FRENCH"
						item.PrimaryText = If(words(9) <> "", words(9), item.PrimaryText)
					Case "ITALIAN"
						item.PrimaryText = If(words(10) <> "", words(10), item.PrimaryText)
					Case "JAPANESE"
						item.PrimaryText = If(words(11) <> "", words(11), item.PrimaryText)
					Case "KOREAN"
						item.PrimaryText = If(words(12) <> "", words(12), item.PrimaryText)
					Case "POLISH"
						item.PrimaryText = If(words(13) <> "", words(13), item.PrimaryText)
					Case "BRAZILIAN"
						item.PrimaryText = If(words(14) <> "", words(14), item.PrimaryText)
					Case "RUSSIAN"
						item.PrimaryText = If(words(15) <> "", words(15), item.PrimaryText)
					Case "TURKISH"
						item.PrimaryText = If(words(16) <> "", words(16), item.PrimaryText)
					Case "SIMPLIFIED CHINESE"
						item.PrimaryText = If(words(17) <> "", words(17), item.PrimaryText)
					Case "TRADITIONAL CHINESE"
						item.PrimaryText = If(words.Length > 18 AndAlso words(18) <> "", words(18), item.PrimaryText)
					Case "SPANISH"
						item.PrimaryText = If(words.Length > 19 AndAlso words(19) <> "", words(19), item.PrimaryText)
				End Select

				' The first row for a key wins; later ones, compared ignoring case, are dropped.
				If Not GameLocalization.ContainsKey(item.Key) Then
					GameLocalization.Add(item.Key, item)
				End If

			Next
			rc = 1
		Catch ex As Exception
			RATLog("Error importing localizations: " & ex.Message, False, Nothing, False)
		End Try
	End Sub


	''' <summary>
	''' One localization row, columns 0 to 6, with PrimaryText replaced by the chosen language's
	''' text.
	''' </summary>
	Friend Structure _GameLocalization
		Friend Key As String
		Friend File As String
		Friend LType As String
		Friend UsedInMainMenu As String
		Friend NoTranslate As Boolean
		Friend PrimaryText As String
		Friend AltText As String
	End Structure
End Module
End Namespace
