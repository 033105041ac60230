Imports Discord
Imports Telerik.WinControls.UI

Namespace RAT4
Partial Public Class frmMain
    Inherits RadForm

    ' -- async load of server config values
    Private Async Function ServerConnect(Optional connectionState As Boolean = True) As Task
        If connectionState = True Then
            Await Server.Connect(telCon)
        ElseIf connectionState = False Then
            ' The disconnect is started but not awaited, so the caller goes on before it finishes.
            Dim disconnectTask As Task = Server.Disconnect(telCon)
        End If

    End Function

    Friend Async Sub AppendTelnetOutput(outputText As String) Handles telCon.OnTelnetMessageReceived
        If InvokeRequired Then ' the form's: a control on a tab not yet shown answers False under Mono
            Try
                ' Reruns this handler on the UI thread, since the telnet event can fire on another
                ' thread.
                Await Invoke(New StringDelegate(AddressOf AppendTelnetOutput), {outputText})
            Catch exception As Exception
                Debug.WriteLine(exception.Source & " -- " & exception.Message)
            End Try
        Else
            Dim includesTimeStamp As Boolean = True
            ' -- Trim \n out of the text
            outputText = outputText.Trim()
            ' Removes every CR and LF, not only trailing ones, so each console message logs as one
            ' line.
            outputText = outputText.Replace(vbLf, "")
            outputText = outputText.Replace(vbCr, "")
            outputText = outputText.Replace(vbCrLf, "")
            outputText = outputText.Replace(ControlChars.CrLf, "")
            If outputText <> "" Then
                Dim currentUTCDateTime As Date = DateTime.UtcNow
                Dim currentLocalDateTime As String = currentUTCDateTime.ToLocalTime.ToString(My.Settings.DateTimeFormat)
                ' A leading date plus time is swapped for the local stamp, e.g. "<date> <time> INF
                ' Chat ..." becomes "<local stamp> INF Chat ...".
                If IsDate(outputText.Split(" "c)(0)) = True Then
                    Dim firstSpace As Integer = outputText.IndexOf(" ")
                    ' With only one space, secondSpace is -1 and Substring(0) keeps the whole line
                    ' behind the new stamp.
                    Dim secondSpace As Integer = outputText.IndexOf(" ", firstSpace + 1)
                    outputText = currentLocalDateTime & " " & outputText.Substring(secondSpace + 1)
                End If

                ' -- This should handle IGNORE messages
                For Each ignoreMessage In ConsoleIgnoreList
                    If outputText.Contains(ignoreMessage) Then
                        Return
                    End If
                Next
                If outputText.StartsWith("Web user with name=ratuser and password=") Then
                    Return
                End If
                If outputText.StartsWith("Message to player ") Then
                    Return
                End If
                If outputText.Contains("webtokens add") OrElse outputText.Contains("Web API token with name=") OrElse outputText.Contains("Web user with name=") OrElse
                    outputText.Contains("Executing command 'webtokens") OrElse outputText.Contains("Invalid Admintoken used") OrElse
                    outputText.Contains("removed from web API token permissions list.") Then
                    Return
                End If
                ConsoleLog(outputText)
            End If

            ' includesTimeStamp is always True here, so the parser also gets lines that were empty
            ' after trimming.
            If includesTimeStamp = True Then
                Primary_parser.ParseLogMessage(outputText)
            End If
        End If
    End Sub

    Private Async Sub cbServerConnection_Click(sender As Object, e As EventArgs) Handles cbServerConnection.Click
        If telCon.IsConnected = True Then

            ' Set before disconnecting so the flag already marks this disconnect as
            ' user-requested.
            Server.ManualDisconnect = True
            Await ServerConnect(False)
        Else
            Server.ManualDisconnect = False

            timers.RATInternalTimers("RATSTATUSCHECKS").Enabled = True


            Await ServerConnect()

        End If
    End Sub

    ' -- This causes a new line to be appended to the gridDiscordChat
    Friend Async Function AddToDiscordWindow(Content As String, ChannelId As ULong, Optional ChatUserName As String = Nothing) As Task
        Dim currentLocalDateTime As String = Now.ToString(My.Settings.DateTimeFormat)
        ' In VB an empty string also equals Nothing, so an empty name falls back to the bot name.
        If ChatUserName = Nothing Then
            ' -- this is NOT a player chat entry, so get the Server.Config.Discord.BotName
            ChatUserName = Server.Config.Discord.BotName
        End If
        ' A ChannelId of 0 means the selected channel; with no selection the row keeps 0.
        If ChannelId = 0 And IsNothing(lstDiscordChannels.SelectedItem) = False Then
            ChannelId = lstDiscordChannels.SelectedItem.Value
        End If
        gridDiscordChat.Rows.Add(ChannelId, currentLocalDateTime, ChatUserName, Content)
    End Function

    Friend Async Function iDiscordReady() As Task
        ' -- Set the bot's name to the one set in the Server.Config data
        '    I do this in code because I can't seem to set it to CurrentUser.Username in the Designer
        If Me.InvokeRequired = True Then

            Try
                ' Invoke returns once the delegate returns, which for an async function is at its
                ' first await.
                Me.Invoke(New DiscordReadyDelegate(AddressOf iDiscordReady))
            Catch exception As Exception
                Debug.WriteLine(exception.Source & " -- " & exception.Message)
            End Try
        Else
            Await DiscordReady()
        End If
    End Function


    Friend Async Function DiscordReady() As Task
        Try
            Await dBot.SetBotName(Server.Config.Discord.BotName)
            ' Only the first guild is used; with none, the next line throws and the catch below
            ' logs it.
            Dim discordServer As IGuild = dBot.Client.Guilds.FirstOrDefault()

            dBot.users = discordServer.GetUsersAsync()

            ' -- Get a listing of all the discord channel names and IDs and bind them to lstDiscordChannels

            With lstDiscordChannels
                .DataSource = New BindingSource(Await dBot.GetChannels, Nothing)
            End With
            lstDiscordChannels.SelectedIndex = 0
        Catch nullException As NullReferenceException
            RATLog("Method: GuildAvailable, dBot.Client.CurrentUser is not set.  Unable to set bot name.", False, Nothing, False)
            Return
        End Try
    End Function


    Friend Async Function iDiscordDisconnected(e As Exception) As Task
        If Me.InvokeRequired = True Then

            Try
                Me.Invoke(New DiscordDisconnectedDelegate(AddressOf iDiscordDisconnected), {e})
            Catch exception As Exception
                Debug.WriteLine(exception.Source & " -- " & exception.Message)
            End Try
        Else
            Await DiscordDisconnected()
        End If
    End Function


    Friend Async Function DiscordDisconnected() As Task
        RATLog("Discord: Disconnected from server", False, Nothing, False)

        If Server.Config.Discord.Enabled = False Then
            lblSBDiscord.Image = ilStatusBar.Images("GrayLight.png")
        Else
            If Not dBot.IsConnected() Then
                SetStatusBarImage(lblSBDiscord, False)
            Else
                SetStatusBarImage(lblSBDiscord, True)
            End If
        End If
    End Function


End Class
End Namespace
