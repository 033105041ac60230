' Turns game-server log lines into event variables, one handler per kind of player event, then
' hands the event on for scripting. Each handler cuts its fields out of EventContent by plain
' string splitting on fixed markers such as parentheses, "@ " and " with ". It then records the
' raw line as RAT_MESSAGE, the player's data and the parsed fields through SetEventVar,
' AddPlayerToEvars and ParseCoords. All variables are set before conditionals.StartProcess(ev) is
' awaited, so conditions and scripts can read them. ProcessEventScript runs only when StartProcess
' returns False.
Namespace RAT4
Module modCPM

    Friend Async Sub PlayerLeveled(ev As cev._event, EventContent As String)
        Dim playerId As String = Split(EventContent, "(")(1).Split(")")(0)
        Dim oPlayer As Players._player = Players.GetPlayer(playerId)

        Dim _newLevel As String = Split(EventContent, " made level ")(1).Split(" ")(0)
        Dim _oldLevel As String = Split(EventContent, " (was ")(1).Split(")")(0)

        SetEventVar("RAT_MESSAGE", EventContent)

        ' An empty prefix stores the player's variables without a role name.
        AddPlayerToEvars(ev.PlayerInfo, "")

        SetEventVar("player_old_level", _oldLevel)
        SetEventVar("player_new_level", _newLevel)

        ' A True result from the conditionals skips the event script.
        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If

    End Sub

    Friend Async Sub PlayerKilledPlayer(ev As cev._event, EventContent As String)
        ' The killer id comes from the first parenthesized group and the victim id from the
        ' second, each with its label removed, so "(offenderSteamId=111)" yields "111".
        Dim _killerSteamID As String = Split(EventContent, "(")(1).Split(")")(0).Replace("offenderSteamId=", "") ' splits first "(" at split[1], then gets result from first ")" after "("
        Dim _killedSteamID As String = Split(EventContent, "(")(2).Split(")")(0).Replace("victimSteamId=", "") ' might want to change this with later builds of experiance
        Dim _killerPlayerObject As Players._player = Players.GetPlayer(_killerSteamID)
        Dim _killedPlayerObject As Players._player = Players.GetPlayer(_killedSteamID)

        ' e.g. PlayerA (10-*)(-474.4 37.3 -397.8) killed PlayerB (109-*)(-636.5 48.0 -1170.5) with VehicleMinibike

        Dim _killerLocationStr As String = Split(Split(EventContent, "@ ")(1), " killed ")(0)

        ' The killer location is the text between the first "@ " and " killed ", stored under the
        ' "player_killer_" prefix.
        ParseCoords(_killerLocationStr, "player_killer_")

        ' The victim location is taken from after the second "@ " up to " with ".
        Dim _killedLocationStr As String = Split(Split(EventContent, "@ ")(2), " with ")(0)

        ParseCoords(_killedLocationStr, "player_killed_")

        ' Everything after the first " with " is kept as the weapon, including any trailing text.
        Dim _weapon As String = Split(EventContent, " with ")(1)

        SetEventVar("RAT_MESSAGE", EventContent)
        SetEventVar("player_killer_weapon", _weapon)

        ' The prefixes keep the two players' variables apart in the same event.
        AddPlayerToEvars(_killerPlayerObject, "killer")
        AddPlayerToEvars(_killedPlayerObject, "killed")

        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If

    End Sub

    Friend Async Sub PlayerKilledZombie(ev As cev._event, EventContent As String)

        Dim _steamID As String = Split(EventContent, "(")(1).Split(")")(0)
        Dim _playerObject As Players._player = Players.GetPlayer(_steamID)
        ' Only the first word after ") killed zombie " is kept as the tag.
        Dim _zombieTag As String = Split(EventContent, ") killed zombie ")(1).Split(" ")(0)

        ' Up to ten space-separated words after " with " are rejoined, so "with Iron Axe" gives
        ' "Iron Axe".
        Dim _weapon As String = Join(Split(EventContent, " with ")(1).Split(" ").Take(10).ToArray(), " ")

        SetEventVar("RAT_MESSAGE", EventContent)

        AddPlayerToEvars(ev.PlayerInfo, "killer")

        SetEventVar("cpm_zombie_tag", _zombieTag)
        SetEventVar("cpm_zombie_name", GetLocalString(_zombieTag))
        SetEventVar("cpm_zombie_weapon", _weapon)

        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If

    End Sub

    Friend Async Sub PlayerKilledAnimal(ev As cev._event, EventContent As String)

        Dim _steamID As String = Split(EventContent, "(")(1).Split(")")(0)
        Dim _playerObject As Players._player = Players.GetPlayer(_steamID)
        ' The animal tag is the first word after ") killed animal ".
        Dim _animalTag As String = Split(EventContent, ") killed animal ")(1).Split(" ")(0)

        Dim _weapon As String = Join(Split(EventContent, " with ")(1).Split(" ").Take(10).ToArray(), " ")


        SetEventVar("RAT_MESSAGE", EventContent)

        AddPlayerToEvars(ev.PlayerInfo, "killer")

        SetEventVar("cpm_animal_tag", _animalTag)
        SetEventVar("cpm_animal_name", GetLocalString(_animalTag))
        SetEventVar("cpm_animal_weapon", _weapon)

        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If
    End Sub

    Friend Async Sub PlayerKilledByZombie(ev As cev._event, EventContent As String)

        Dim _steamID As String = Split(EventContent, "(")(2).Split(")")(0)
        Dim _playerObject As Players._player = Players.GetPlayer(_steamID)
        Dim _locationStr As String = Split(EventContent, "@ ")(1)

        ' The zombie tag is taken by position, as the fifth space-separated word of the line.
        Dim _zombieTag As String = Split(EventContent, " ")(4)
        Dim _zombieLocation As String = Split(EventContent, "(")(1).Split(")")(0)

        SetEventVar("RAT_MESSAGE", EventContent)

        AddPlayerToEvars(ev.PlayerInfo, "killed")

        ParseCoords(_locationStr, "")

        SetEventVar("cpm_zombie_name", GetLocalString(_zombieTag))
        SetEventVar("cpm_zombie_location", _zombieLocation)

        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If

    End Sub

    Friend Async Sub PlayerDied(ev As cev._event, EventContent As String)

        Dim _steamID As String = Split(EventContent, "(")(1).Split(")")(0)
        Dim _playerObject As Players._player = Players.GetPlayer(_steamID)
        Dim _locationStr As String = Split(EventContent, "@ ")(1)

        SetEventVar("RAT_MESSAGE", EventContent)

        AddPlayerToEvars(ev.PlayerInfo, "killed")

        SetEventVar("cpm_player_location_full", _locationStr)
        ' The location splits on spaces into three fields; "-474.4 37.3 -397.8" gives location
        ' "-474.4 -397.8", x -474.4, y -397.8 and z 37.3.
        SetEventVar("cpm_player_location", Split(_locationStr, " ")(0) & " " & Split(_locationStr, " ")(2))

        SetEventVar("cpm_player_location_x", Split(_locationStr, " ")(0))
        SetEventVar("cpm_player_location_y", Split(_locationStr, " ")(2))
        SetEventVar("cpm_player_location_z", Split(_locationStr, " ")(1))

        If Not Await conditionals.StartProcess(ev) Then
            ProcessEventScript(ev)
        End If

    End Sub

End Module
End Namespace
