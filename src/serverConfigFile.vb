' Copies server settings between an XML settings file and the Server._config values, in both
' directions. The file's layout is a ServerSettings root holding property elements with name and
' value attributes, and both methods match names against the same fixed set of keys, ignoring
' case. ReadServerConfigFile starts from Server.Config and overlays every recognised entry it
' finds. WriteServerConfigFile loads an existing file, overwrites the values of recognised
' entries, adds or removes the UserDataFolder entry, and saves the result. Neither method throws
' to its caller: each failure is reported through RATLog, and the read returns Nothing instead of
' a config.
Imports System.IO
Imports System.Xml

Namespace RAT4
Module serverConfigFile

    ''' <summary>
    ''' Rewrites an existing settings file from a config: every argument left out falls back to
    ''' Server.Config and its own file path. The file is only edited, never built from nothing, so
    ''' entries missing from the source stay missing in the output, except UserDataFolder. Comments,
    ''' unknown entries and element order all pass through, because the loaded document is changed
    ''' in place and saved whole.
    ''' </summary>
    Public Sub WriteServerConfigFile(Optional TempConfig As Server._config = Nothing, Optional sourceFile As String = Nothing, Optional outputFile As String = Nothing)
        ' Every later step reads TempConfig, so once this fallback is taken the live Server.Config
        ' supplies every written value.
        If IsNothing(TempConfig) Then TempConfig = Server.Config
        ' Built by joining the server folder and filename with a backslash, so a folder value that
        ' already ends in one gives a doubled separator in the path.
        If IsNothing(outputFile) Then outputFile = TempConfig.ServerPath & "\" & TempConfig.ServerConfigFilename
        ' This is the same default as outputFile, so a call with no paths rewrites the server's
        ' own settings file in place.
        If IsNothing(sourceFile) Then sourceFile = TempConfig.ServerPath & "\" & TempConfig.ServerConfigFilename
        Dim settingsDoc As New System.Xml.XmlDocument
        Try
            ' The output folder is checked before the source file, and a missing folder ends the
            ' call after logging. Nothing is created, and no exception reaches the caller.
            If Not Directory.Exists(Path.GetDirectoryName(outputFile)) Then
                RATLog("Unable to write to output location(" & Path.GetDirectoryName(outputFile) & "), please verify the path and try again.", False, Nothing, False)
                Exit Sub
            End If

            ' A source file is required even when only the output path was supplied, because all
            ' the XML that gets saved comes from this file.
            If Not File.Exists(sourceFile) Then
                RATLog("Error, missing input configuration file: (" & sourceFile & "), please verify the path and try again.", False, Nothing, False)
                Exit Sub
            End If

            Dim serverSettings As Dictionary(Of String, String) = New Dictionary(Of String, String)
            ' The whole source is parsed into memory here, so saving later over the same path
            ' cannot clash with reading it.
            settingsDoc.Load(sourceFile)

            ' Only property elements that are direct children of a root named ServerSettings and
            ' carry a name attribute are visited. XPath names are case-sensitive, so a root or
            ' element spelled in other case yields no matches, and the file is saved with no
            ' values changed.
            For Each xmlElem As System.Xml.XmlElement In settingsDoc.SelectNodes("/ServerSettings/property[@name]")
                ' Only the name is folded to upper case, so "ServerPort", "serverport" and
                ' "SERVERPORT" all reach the SERVERPORT case. The value written keeps whatever
                ' case the config field holds.
                Select Case xmlElem.Attributes("name").Value.ToUpper
                    ' The config field is turned into the attribute's text on assignment; a port
                    ' of 25000 becomes the string "25000". An entry that has a name but no value
                    ' attribute has no node to assign to, so it throws, lands in the Catch, and
                    ' leaves the output file unwritten.
                    Case "SERVERPORT" : xmlElem.Attributes("value").Value = TempConfig.ServerPort
                    Case "SERVERVISIBILITY" : xmlElem.Attributes("value").Value = TempConfig.ServerVisibility
                    Case "SERVERNAME" : xmlElem.Attributes("value").Value = TempConfig.ServerName
                    Case "SERVERPASSWORD" : xmlElem.Attributes("value").Value = TempConfig.ServerPassword
                    Case "SERVERMAXPLAYERCOUNT" : xmlElem.Attributes("value").Value = TempConfig.MaxPlayers
                    Case "SERVERDESCRIPTION" : xmlElem.Attributes("value").Value = TempConfig.Description
                    Case "SERVERWEBSITEURL" : xmlElem.Attributes("value").Value = TempConfig.WebsiteUrl
                    Case "GAMEWORLD" : xmlElem.Attributes("value").Value = TempConfig.GameWorld
                    Case "WORLDGENSEED" : xmlElem.Attributes("value").Value = TempConfig.WorldGenSeed
                    Case "WORLDGENSIZE" : xmlElem.Attributes("value").Value = TempConfig.WorldGenSize
                    Case "GAMENAME" : xmlElem.Attributes("value").Value = TempConfig.GameName
                    Case "GAMEDIFFICULTY" : xmlElem.Attributes("value").Value = TempConfig.GameDifficulty
                    Case "GAMEMODE" : xmlElem.Attributes("value").Value = TempConfig.GameMode
                    Case "ZOMBIEMOVE" : xmlElem.Attributes("value").Value = TempConfig.ZombieSpeedNormal
                    Case "ZOMBIEMOVENIGHT" : xmlElem.Attributes("value").Value = TempConfig.ZombieSpeedNight
                    Case "ZOMBIEFERALMOVE" : xmlElem.Attributes("value").Value = TempConfig.ZombieSpeedFeral
                    Case "ZOMBIEBMMOVE" : xmlElem.Attributes("value").Value = TempConfig.ZombieSpeedBloodmoon
                    Case "BUILDCREATE" : xmlElem.Attributes("value").Value = TempConfig.BuildCreateMode
                    Case "DAYNIGHTLENGTH" : xmlElem.Attributes("value").Value = TempConfig.DayNightLength
                    Case "DAYLIGHTLENGTH" : xmlElem.Attributes("value").Value = TempConfig.DaylightLength
                    Case "PLAYERKILLINGMODE" : xmlElem.Attributes("value").Value = TempConfig.PkMode
                    Case "PERSISTENTPLAYERPROFILES" : xmlElem.Attributes("value").Value = TempConfig.PersistentPlayerProfiles
                    Case "PLAYERSAFEZONELEVEL" : xmlElem.Attributes("value").Value = TempConfig.PlayerSafeZoneLevel
                    Case "PLAYERSAFEZONEHOURS" : xmlElem.Attributes("value").Value = TempConfig.PlayerSafeZoneHours
                    Case "WEBDASHBOARDENABLED" : xmlElem.Attributes("value").Value = TempConfig.WDEnabled
                    Case "WEBDASHBOARDURL" : xmlElem.Attributes("value").Value = TempConfig.WDUrl
                    Case "WEBDASHBOARDPORT" : xmlElem.Attributes("value").Value = TempConfig.WDPort
                    Case "ENABLEMAPRENDERING" : xmlElem.Attributes("value").Value = TempConfig.EnableMapRendering
                    Case "MAXQUEUEDMESHLAYERS" : xmlElem.Attributes("value").Value = TempConfig.MaxQueuedMeshLayers
                    Case "MAXCHUNKAGE" : xmlElem.Attributes("value").Value = TempConfig.MaxChunkAge
                    Case "SAVEDATALIMIT" : xmlElem.Attributes("value").Value = TempConfig.SaveDataLimit
                    Case "TELNETENABLED" : xmlElem.Attributes("value").Value = TempConfig.TelnetEnabled
                    Case "TELNETPORT" : xmlElem.Attributes("value").Value = TempConfig.TelnetPort
                    Case "TELNETPASSWORD" : xmlElem.Attributes("value").Value = TempConfig.TelnetPassword
                    Case "TELNETFAILEDLOGINLIMIT" : xmlElem.Attributes("value").Value = TempConfig.TelnetMaxFailedConnectionAttempts
                    Case "TELNETFAILEDLOGINSBLOCKTIME" : xmlElem.Attributes("value").Value = TempConfig.TelnetFailedConnectionsBlockTime
                    Case "TERMINALWINDOWENABLED" : xmlElem.Attributes("value").Value = TempConfig.ShowTerminalWindow
                    Case "ADMINFILENAME" : xmlElem.Attributes("value").Value = TempConfig.AdminFilename
                    Case "DROPONDEATH" : xmlElem.Attributes("value").Value = TempConfig.DropOnDeath
                    Case "DROPONQUIT" : xmlElem.Attributes("value").Value = TempConfig.DropOnQuit
                    Case "ENEMYSPAWNMODE" : xmlElem.Attributes("value").Value = TempConfig.EnemySpawnMode
                    Case "ENEMYDIFFICULTY" : xmlElem.Attributes("value").Value = TempConfig.EnemyDifficulty
                    Case "ZOMBIEFERALSENSE" : xmlElem.Attributes("value").Value = TempConfig.FeralSense
                    Case "LOOTABUNDANCE" : xmlElem.Attributes("value").Value = TempConfig.LootAbundance
                    Case "LOOTRESPAWNDAYS" : xmlElem.Attributes("value").Value = TempConfig.LootRespawnDays
                    Case "LANDCLAIMCOUNT" : xmlElem.Attributes("value").Value = TempConfig.ClaimMaxPerPlayer
                    Case "LANDCLAIMSIZE" : xmlElem.Attributes("value").Value = TempConfig.LandClaimSize
                    Case "LANDCLAIMDEADZONE" : xmlElem.Attributes("value").Value = TempConfig.LandClaimDeadZone
                    Case "LANDCLAIMEXPIRYTIME" : xmlElem.Attributes("value").Value = TempConfig.LandClaimExpiryTime
                    Case "LANDCLAIMDECAYMODE" : xmlElem.Attributes("value").Value = TempConfig.LandClaimDecayMode
                    Case "LANDCLAIMONLINEDURABILITYMODIFIER" : xmlElem.Attributes("value").Value = TempConfig.LandClaimOnlineDurability
                    Case "LANDCLAIMOFFLINEDURABILITYMODIFIER" : xmlElem.Attributes("value").Value = TempConfig.LandClaimOfflineDurability
                    Case "AIRDROPFREQUENCY" : xmlElem.Attributes("value").Value = TempConfig.AirDropHours
                    Case "MAXSPAWNEDZOMBIES" : xmlElem.Attributes("value").Value = TempConfig.MaxZombies
                    Case "MAXSPAWNEDANIMALS" : xmlElem.Attributes("value").Value = TempConfig.MaxAnimals
                    Case "AIRDROPMARKER" : xmlElem.Attributes("value").Value = TempConfig.AirDropMarker
                    Case "EACENABLED" : xmlElem.Attributes("value").Value = TempConfig.EacEnabled
                    Case "BLOODMOONENEMYCOUNT" : xmlElem.Attributes("value").Value = TempConfig.BloodmoonEnemyCount
                    Case "BEDROLLDEADZONESIZE" : xmlElem.Attributes("value").Value = TempConfig.BedrollDeadZoneSize
                    Case "MAXUNCOVEREDMAPCHUNKSPERPLAYER" : xmlElem.Attributes("value").Value = TempConfig.MaxUncoveredPlayerMapChunks
                    Case "HIDECOMMANDEXECUTIONLOG" : xmlElem.Attributes("value").Value = TempConfig.HideCommandExecutionLog
                    Case "PARTYSHAREDKILLRANGE" : xmlElem.Attributes("value").Value = TempConfig.PartySharedXPRange
                    Case "SERVERLOGINCONFIRMATIONTEXT" : xmlElem.Attributes("value").Value = TempConfig.ServerLoginConfirmationText
                    Case "SERVERDISABLEDNETWORKPROTOCOLS" : xmlElem.Attributes("value").Value = TempConfig.ServerDisabledProtocols
                    Case "XPMULTIPLIER" : xmlElem.Attributes("value").Value = TempConfig.PlayerXPMultiplier
                    Case "BLOODMOONFREQUENCY" : xmlElem.Attributes("value").Value = TempConfig.BloodmoonFrequency
                    Case "BLOODMOONRANGE" : xmlElem.Attributes("value").Value = TempConfig.BloodmoonDeviation
                    Case "BLOCKDAMAGEPLAYER" : xmlElem.Attributes("value").Value = TempConfig.BlockDamagePlayer
                    Case "BLOCKDAMAGEAI" : xmlElem.Attributes("value").Value = TempConfig.BlockDamageAI
                    Case "BLOCKDAMAGEAIBM" : xmlElem.Attributes("value").Value = TempConfig.BlockDamageAIBloodmoon
                    Case "USERDATAFOLDER" : xmlElem.Attributes("value").Value = TempConfig.UserDataFolder
                    Case "BLOODMOONWARNING" : xmlElem.Attributes("value").Value = TempConfig.BloodmoonWarning
                    Case "BEDROLLEXPIRYTIME" : xmlElem.Attributes("value").Value = TempConfig.BedrollExpiryTime
                    Case "SERVERMAXALLOWEDVIEWDISTANCE" : xmlElem.Attributes("value").Value = TempConfig.MaxAllowedViewDistance
                    Case "SERVERMAXWORLDTRANSFERSPEEDKIBS" : xmlElem.Attributes("value").Value = TempConfig.MaxWorldTransferSpeed
                    Case "DYNAMICMESHENABLED" : xmlElem.Attributes("value").Value = TempConfig.DynamicMeshEnabled
                    Case "DYNAMICMESHLANDCLAIMONLY" : xmlElem.Attributes("value").Value = TempConfig.DynamicMeshLandClaimOnly
                    Case "DYNAMICMESHLANDCLAIMBUFFER" : xmlElem.Attributes("value").Value = TempConfig.DynamicMeshLandClaimBuffer
                    Case "DYNAMICMESHMAXITEMCACHE" : xmlElem.Attributes("value").Value = TempConfig.DynamicMeshMaxItemCache
                    Case "TWITCHSERVERPERMISSION" : xmlElem.Attributes("value").Value = TempConfig.TwitchServerPermission
                    Case "TWITCHBLOODMOONALLOWED" : xmlElem.Attributes("value").Value = TempConfig.TwitchBloodMoonAllowed
                    Case "IGNOREEOSSANCTIONS" : xmlElem.Attributes("value").Value = TempConfig.IgnoreEOSSanctions
                    Case "REGION" : xmlElem.Attributes("value").Value = TempConfig.Region
                    Case "QUESTPROGRESSIONDAILYLIMIT" : xmlElem.Attributes("value").Value = TempConfig.QuestProgressionDailyLimit
                    ' Each unmatched entry is collected under its exact name, and the element
                    ' itself is left untouched in the document. A name that appears twice keeps
                    ' its last value, and a missing value attribute is collected as "".
                    Case Else : serverSettings(xmlElem.Attributes("name").Value) = xmlElem.GetAttribute("value")
                End Select
            Next

            'get things ready to either write to the doc, or remove the entry
            Dim root As XmlElement = settingsDoc.DocumentElement
            Dim saveGameFolder As XmlElement = settingsDoc.SelectSingleNode("/ServerSettings/property[@name='SaveGameFolder']")
            ' This XPath compares the name exactly, unlike the upper-cased Select Case above. Only
            ' an entry spelled UserDataFolder is found, and if several match, only the first is
            ' returned.
            Dim userDataFolder As XmlElement = settingsDoc.SelectSingleNode("/ServerSettings/property[@name='UserDataFolder']")

            ' UserDataFolder is the only key whose entry this method adds or removes. The loop
            ' above has already copied its value if the entry existed, so this block just settles
            ' whether the entry should be there at all.
            If TempConfig.UserDataFolder = "" Then
                ' RemoveChild below goes through the entry's own parent node, so the entry is
                ' removed wherever the ServerSettings element sits among the document's child
                ' nodes.
                If userDataFolder IsNot Nothing Then
                    ' Remove the node if TempConfig.UserDataFolder is "" and the node exists
                    userDataFolder.ParentNode.RemoveChild(userDataFolder)
                End If
            Else
                ' The new entry is written with the same name and value attribute layout the loop
                ' expects, so a later read or write of the saved file picks it up.
                If userDataFolder Is Nothing Then
                    ' Create a new node if TempConfig.UserDataFolder is not "" and the node does not exist
                    Dim newUserDataFolder As XmlElement = settingsDoc.CreateElement("property", "")
                    newUserDataFolder.SetAttribute("name", "UserDataFolder")
                    newUserDataFolder.SetAttribute("value", TempConfig.UserDataFolder)
                    ' Appended as the last child of the root, so it follows every existing
                    ' property in the saved file.
                    root.AppendChild(newUserDataFolder)
                Else
                    ' Update the existing node if TempConfig.UserDataFolder is not ""
                    userDataFolder.Attributes("value").Value = TempConfig.UserDataFolder
                End If
            End If

            ' Save runs even when no entry matched, so the output is still written as a
            ' reformatted copy of the source. Any existing file at the output path is replaced.
            settingsDoc.Save(outputFile)


        Catch ex As Exception
            ' Load, parse, path and save failures all end here. The Sub has no return value, so
            ' the caller cannot tell a failed write from a successful one except through this log
            ' line.
            RATLog("Error during WriteServerConfigFile: " & ex.Message, False, Nothing, False)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a config from a settings file by overlaying its recognised entries onto the values
    ''' Server.Config currently holds. It returns Nothing when the file is missing or any step of
    ''' reading it fails, so callers must check for Nothing before using the result.
    ''' </summary>
    Friend Function ReadServerConfigFile(configFile As String) As Server._config
        Dim settingsDoc As New System.Xml.XmlDocument
        ' Starting from Server.Config means any key the file leaves out keeps its current value in
        ' the result, instead of falling to a type default.
        Dim tempConfig As Server._config = Server.Config
        Try
            ' A missing file is logged and answered with Nothing before any parsing. The separate
            ' Try keeps this check's error message apart from the one given for a bad file.
            If Not File.Exists(configFile) Then
                RATLog("Unable to locate config file(" & configFile & ").  Folder name or filename are invalid.", False, Nothing, False)
                Return Nothing
            End If
        Catch ex As Exception
            RATLog("Error in ReadServerConfigFile: " & ex.Message, False, Nothing, False)
            ' Also goes to the debugger output, but Debug.WriteLine only runs in builds with DEBUG
            ' defined.
            Debug.WriteLine("Error in ReadServerConfigFile: " & ex.Message)
            Return Nothing
        End Try

        Try
            ' A file that is not well-formed XML throws here, and the function returns Nothing
            ' from the Catch below.
            settingsDoc.Load(configFile)

            ' Same selection as in WriteServerConfigFile: only name-bearing property children of a
            ' ServerSettings root, so a file with any other root yields Server.Config's values
            ' unchanged.
            For Each xmlElem As System.Xml.XmlElement In settingsDoc.SelectNodes("/ServerSettings/property[@name]")
                ' The key set is the same as the write loop's, though listed in a slightly
                ' different order, so a key added to one should be added to the other for values
                ' to round-trip. There is no Case Else, so unknown names are skipped, and a key
                ' that appears twice ends with its later value.
                Select Case xmlElem.Attributes("name").Value.ToUpper
                    ' The attribute text is converted to the field's type on assignment. If a
                    ' field is not a String, text that cannot be converted throws, as does an
                    ' entry with no value attribute, and either way the function returns Nothing.
                    Case "SERVERPORT" : tempConfig.ServerPort = xmlElem.Attributes("value").Value
                    Case "SERVERVISIBILITY" : tempConfig.ServerVisibility = xmlElem.Attributes("value").Value
                    Case "SERVERNAME" : tempConfig.ServerName = xmlElem.Attributes("value").Value
                    Case "SERVERPASSWORD" : tempConfig.ServerPassword = xmlElem.Attributes("value").Value
                    Case "SERVERMAXPLAYERCOUNT" : tempConfig.MaxPlayers = xmlElem.Attributes("value").Value
                    Case "SERVERDESCRIPTION" : tempConfig.Description = xmlElem.Attributes("value").Value
                    Case "SERVERWEBSITEURL" : tempConfig.WebsiteUrl = xmlElem.Attributes("value").Value
                    Case "GAMEWORLD" : tempConfig.GameWorld = xmlElem.Attributes("value").Value
                    Case "GAMENAME" : tempConfig.GameName = xmlElem.Attributes("value").Value
                    Case "WORLDGENSEED" : tempConfig.WorldGenSeed = xmlElem.Attributes("value").Value
                    Case "WORLDGENSIZE" : tempConfig.WorldGenSize = xmlElem.Attributes("value").Value
                    Case "GAMEDIFFICULTY" : tempConfig.GameDifficulty = xmlElem.Attributes("value").Value
                    Case "GAMEMODE" : tempConfig.GameMode = xmlElem.Attributes("value").Value
                    Case "ZOMBIEMOVE" : tempConfig.ZombieSpeedNormal = xmlElem.Attributes("value").Value
                    Case "ZOMBIEMOVENIGHT" : tempConfig.ZombieSpeedNight = xmlElem.Attributes("value").Value
                    Case "ZOMBIEFERALMOVE" : tempConfig.ZombieSpeedFeral = xmlElem.Attributes("value").Value
                    Case "ZOMBIEBMMOVE" : tempConfig.ZombieSpeedBloodmoon = xmlElem.Attributes("value").Value
                    Case "BUILDCREATE" : tempConfig.BuildCreateMode = xmlElem.Attributes("value").Value
                    Case "DAYNIGHTLENGTH" : tempConfig.DayNightLength = xmlElem.Attributes("value").Value
                    Case "DAYLIGHTLENGTH" : tempConfig.DaylightLength = xmlElem.Attributes("value").Value
                    Case "PLAYERKILLINGMODE" : tempConfig.PkMode = xmlElem.Attributes("value").Value
                    Case "PERSISTENTPLAYERPROFILES" : tempConfig.PersistentPlayerProfiles = xmlElem.Attributes("value").Value
                    Case "PLAYERSAFEZONELEVEL" : tempConfig.PlayerSafeZoneLevel = xmlElem.Attributes("value").Value
                    Case "PLAYERSAFEZONEHOURS" : tempConfig.PlayerSafeZoneHours = xmlElem.Attributes("value").Value
                    Case "WEBDASHBOARDENABLED" : tempConfig.WDEnabled = xmlElem.Attributes("value").Value
                    Case "WEBDASHBOARDPORT" : tempConfig.WDPort = xmlElem.Attributes("value").Value
                    Case "WEBDASHBOARDURL" : tempConfig.WDUrl = xmlElem.Attributes("value").Value
                    Case "ENABLEMAPRENDERING" : tempConfig.EnableMapRendering = xmlElem.Attributes("value").Value
                    Case "MAXQUEUEDMESHLAYERS" : tempConfig.MaxQueuedMeshLayers = xmlElem.Attributes("value").Value
                    Case "MAXCHUNKAGE" : tempConfig.MaxChunkAge = xmlElem.Attributes("value").Value
                    Case "SAVEDATALIMIT" : tempConfig.SaveDataLimit = xmlElem.Attributes("value").Value
                    Case "TELNETENABLED" : tempConfig.TelnetEnabled = xmlElem.Attributes("value").Value
                    Case "TELNETPORT" : tempConfig.TelnetPort = xmlElem.Attributes("value").Value
                    Case "TELNETPASSWORD" : tempConfig.TelnetPassword = xmlElem.Attributes("value").Value
                    Case "TELNETFAILEDLOGINLIMIT" : tempConfig.TelnetMaxFailedConnectionAttempts = xmlElem.Attributes("value").Value
                    Case "TELNETFAILEDLOGINSBLOCKTIME" : tempConfig.TelnetFailedConnectionsBlockTime = xmlElem.Attributes("value").Value
                    Case "TERMINALWINDOWENABLED" : tempConfig.ShowTerminalWindow = xmlElem.Attributes("value").Value
                    Case "ADMINFILENAME" : tempConfig.AdminFilename = xmlElem.Attributes("value").Value
                    Case "DROPONDEATH" : tempConfig.DropOnDeath = xmlElem.Attributes("value").Value
                    Case "DROPONQUIT" : tempConfig.DropOnQuit = xmlElem.Attributes("value").Value
                    Case "ENEMYSPAWNMODE" : tempConfig.EnemySpawnMode = xmlElem.Attributes("value").Value
                    Case "ENEMYDIFFICULTY" : tempConfig.EnemyDifficulty = xmlElem.Attributes("value").Value
                    Case "ZOMBIEFERALSENSE" : tempConfig.FeralSense = xmlElem.Attributes("value").Value
                    Case "LOOTABUNDANCE" : tempConfig.LootAbundance = xmlElem.Attributes("value").Value
                    Case "LOOTRESPAWNDAYS" : tempConfig.LootRespawnDays = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMSIZE" : tempConfig.LandClaimSize = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMDEADZONE" : tempConfig.LandClaimDeadZone = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMEXPIRYTIME" : tempConfig.LandClaimExpiryTime = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMDECAYMODE" : tempConfig.LandClaimDecayMode = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMONLINEDURABILITYMODIFIER" : tempConfig.LandClaimOnlineDurability = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMOFFLINEDURABILITYMODIFIER" : tempConfig.LandClaimOfflineDurability = xmlElem.Attributes("value").Value
                    Case "LANDCLAIMCOUNT" : tempConfig.ClaimMaxPerPlayer = xmlElem.Attributes("value").Value
                    Case "AIRDROPFREQUENCY" : tempConfig.AirDropHours = xmlElem.Attributes("value").Value
                    Case "MAXSPAWNEDZOMBIES" : tempConfig.MaxZombies = xmlElem.Attributes("value").Value
                    Case "MAXSPAWNEDANIMALS" : tempConfig.MaxAnimals = xmlElem.Attributes("value").Value
                    Case "AIRDROPMARKER" : tempConfig.AirDropMarker = xmlElem.Attributes("value").Value
                    Case "EACENABLED" : tempConfig.EacEnabled = xmlElem.Attributes("value").Value
                    Case "BLOODMOONENEMYCOUNT" : tempConfig.BloodmoonEnemyCount = xmlElem.Attributes("value").Value
                    Case "BEDROLLDEADZONESIZE" : tempConfig.BedrollDeadZoneSize = xmlElem.Attributes("value").Value
                    Case "MAXUNCOVEREDMAPCHUNKSPERPLAYER" : tempConfig.MaxUncoveredPlayerMapChunks = xmlElem.Attributes("value").Value
                    Case "HIDECOMMANDEXECUTIONLOG" : tempConfig.HideCommandExecutionLog = xmlElem.Attributes("value").Value
                    Case "PARTYSHAREDKILLRANGE" : tempConfig.PartySharedXPRange = xmlElem.Attributes("value").Value
                    Case "SERVERLOGINCONFIRMATIONTEXT" : tempConfig.ServerLoginConfirmationText = xmlElem.Attributes("value").Value
                    Case "SERVERDISABLEDNETWORKPROTOCOLS" : tempConfig.ServerDisabledProtocols = xmlElem.Attributes("value").Value
                    Case "XPMULTIPLIER" : tempConfig.PlayerXPMultiplier = xmlElem.Attributes("value").Value
                    Case "BLOODMOONFREQUENCY" : tempConfig.BloodmoonFrequency = xmlElem.Attributes("value").Value
                    Case "BLOODMOONRANGE" : tempConfig.BloodmoonDeviation = xmlElem.Attributes("value").Value
                    Case "BLOCKDAMAGEPLAYER" : tempConfig.BlockDamagePlayer = xmlElem.Attributes("value").Value
                    Case "BLOCKDAMAGEAI" : tempConfig.BlockDamageAI = xmlElem.Attributes("value").Value
                    Case "BLOCKDAMAGEAIBM" : tempConfig.BlockDamageAIBloodmoon = xmlElem.Attributes("value").Value
                    ' This reads any casing of the name, while the write path's add-or-remove step
                    ' only finds the entry spelled UserDataFolder exactly.
                    Case "USERDATAFOLDER" : tempConfig.UserDataFolder = xmlElem.Attributes("value").Value
                    Case "BLOODMOONWARNING" : tempConfig.BloodmoonWarning = xmlElem.Attributes("value").Value
                    Case "BEDROLLEXPIRYTIME" : tempConfig.BedrollExpiryTime = xmlElem.Attributes("value").Value
                    Case "SERVERMAXALLOWEDVIEWDISTANCE" : tempConfig.MaxAllowedViewDistance = xmlElem.Attributes("value").Value
                    Case "SERVERMAXWORLDTRANSFERSPEEDKIBS" : tempConfig.MaxWorldTransferSpeed = xmlElem.Attributes("value").Value
                    Case "DYNAMICMESHENABLED" : tempConfig.DynamicMeshEnabled = xmlElem.Attributes("value").Value
                    Case "DYNAMICMESHLANDCLAIMONLY" : tempConfig.DynamicMeshLandClaimOnly = xmlElem.Attributes("value").Value
                    Case "DYNAMICMESHLANDCLAIMBUFFER" : tempConfig.DynamicMeshLandClaimBuffer = xmlElem.Attributes("value").Value
                    Case "DYNAMICMESHMAXITEMCACHE" : tempConfig.DynamicMeshMaxItemCache = xmlElem.Attributes("value").Value
                    Case "TWITCHSERVERPERMISSION" : tempConfig.TwitchServerPermission = xmlElem.Attributes("value").Value
                    Case "TWITCHBLOODMOONALLOWED" : tempConfig.TwitchBloodMoonAllowed = xmlElem.Attributes("value").Value
                    Case "IGNOREEOSSANCTIONS" : tempConfig.IgnoreEOSSanctions = xmlElem.Attributes("value").Value
                    Case "REGION" : tempConfig.Region = xmlElem.Attributes("value").Value
                    Case "QUESTPROGRESSIONDAILYLIMIT" : tempConfig.QuestProgressionDailyLimit = xmlElem.Attributes("value").Value
                End Select
            Next

        Catch ex As Exception
            ' The path and the parser's message go to the log together, so the failing file can be
            ' identified from the log alone.
            RATLog("Error reading file: " & configFile & vbCrLf &
                    " Error: " & ex.Message, False, Nothing, False)
            ' A single bad entry anywhere in the file makes the caller get Nothing rather than a
            ' config holding only the entries read before the error.
            Return Nothing
        End Try

        ' Reached only when every visited entry was read without error. The result holds the
        ' file's values for recognised keys and Server.Config's values for the rest.
        Return tempConfig

    End Function

End Module
End Namespace
