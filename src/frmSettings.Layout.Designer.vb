Imports Telerik.WinControls.UI

Namespace RAT4
Partial Class frmSettings
    Inherits Telerik.WinControls.UI.RadForm

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The window's layout: the top tabs (connection, local server, Discord, RAT), the local
    ''' server's pages on the left (local server, server config, install/update, backups, create
    ''' server), and on each page its panels, each a column of caption and input rows.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.Images.SetKeyName(0, "GreenLight.png")
        Me.ilMain.Images.SetKeyName(1, "RedLight.png")
        Me.ttSettings = New System.Windows.Forms.ToolTip(Me.components)
        Me.ofdMain = New RadOpenFileDialog()
        Me.sfdMain = New RadSaveFileDialog()
        Me.VisualStudio2022LightTheme1 = New Telerik.WinControls.Themes.VisualStudio2022LightTheme()
        'RadCommandBar1
        Me.menuSettingsSave = New CommandBarButton With {.Name = "menuSettingsSave", .Text = "Save", .DrawText = True, .ToolTipText = "Save the settings"}
        Me.menuReloadSettings = New CommandBarButton With {.Name = "menuReloadSettings", .Text = "Reload", .DrawText = True, .ToolTipText = "Show the saved settings again"}
        Me.CommandBarStripElement1 = New CommandBarStripElement With {.Name = "CommandBarStripElement1"}
        Me.CommandBarStripElement1.Items.AddRange(New RadCommandBarBaseItem() {Me.menuSettingsSave, Me.menuReloadSettings})
        Me.menuSettings = New CommandBarRowElement With {.Name = "menuSettings"}
        Me.menuSettings.Strips.AddRange(New CommandBarStripElement() {Me.CommandBarStripElement1})
        Me.RadCommandBar1 = New RadCommandBar With {.Name = "RadCommandBar1", .Dock = DockStyle.Top}
        Me.RadCommandBar1.Rows.AddRange(New CommandBarRowElement() {Me.menuSettings})
        'page views
        Me.pvSettingsTopNav = New RadPageView With {.Name = "pvSettingsTopNav", .Dock = DockStyle.Fill}
        Me.pvSettingsLeftNav = New RadPageView With {.Name = "pvSettingsLeftNav", .Dock = DockStyle.Fill, .Alignment = TabAlignment.Left}
        Me.RadPageView1 = New RadPageView With {.Name = "RadPageView1", .Dock = DockStyle.Fill}
        'settingsServerConnectionTab
        Me.settingsServerConnectionTab = New RadPageViewPage With {.Name = "settingsServerConnectionTab", .Text = "Server Connection", .AutoScroll = True}
        'RadPanel9
        Me.RadPanel9 = New RadPanel With {.Name = "RadPanel9", .Location = New Point(8, 8), .Size = New Size(720, 374)}
        Me.RadLabel1 = New RadLabel With {.Name = "RadLabel1", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Server Connection", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel2 = New RadLabel With {.Name = "RadLabel2", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Display name"}
        Me.txtDisplayName = New RadTextBox With {.Name = "txtDisplayName", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.RadLabel3 = New RadLabel With {.Name = "RadLabel3", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Host"}
        Me.txtRemoteHost = New RadTextBox With {.Name = "txtRemoteHost", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel4 = New RadLabel With {.Name = "RadLabel4", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Telnet port"}
        Me.txtRemotePort = New RadTextBox With {.Name = "txtRemotePort", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel5 = New RadLabel With {.Name = "RadLabel5", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Telnet password"}
        Me.txtRemotePassword = New RadTextBox With {.Name = "txtRemotePassword", .Location = New Point(220, 116), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        Me.btnShowRemotePassword = New RadButton With {.Name = "btnShowRemotePassword", .Location = New Point(446, 116), .Size = New Size(70, 22), .Text = "Show"}
        Me.RadLabel6 = New RadLabel With {.Name = "RadLabel6", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Web API port"}
        Me.txtRemoteWDPort = New RadTextBox With {.Name = "txtRemoteWDPort", .Location = New Point(220, 144), .Size = New Size(220, 22)}
        Me.RadLabel7 = New RadLabel With {.Name = "RadLabel7", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Connect timeout"}
        Me.nudConnectTimeout = New RadSpinEditor With {.Name = "nudConnectTimeout", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel8 = New RadLabel With {.Name = "RadLabel8", .Location = New Point(326, 174), .Size = New Size(260, 20), .Text = "seconds"}
        Me.RadLabel9 = New RadLabel With {.Name = "RadLabel9", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Auto reconnect"}
        Me.swRemoteAutoReconnect = New RadToggleSwitch With {.Name = "swRemoteAutoReconnect", .Location = New Point(220, 200), .Size = New Size(60, 22)}
        Me.RadLabel10 = New RadLabel With {.Name = "RadLabel10", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Connect on startup"}
        Me.swRemoteAutoConnectOnStartup = New RadToggleSwitch With {.Name = "swRemoteAutoConnectOnStartup", .Location = New Point(220, 228), .Size = New Size(60, 22)}
        Me.RadLabel11 = New RadLabel With {.Name = "RadLabel11", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Override server settings"}
        Me.swRemoteOverride = New RadToggleSwitch With {.Name = "swRemoteOverride", .Location = New Point(220, 256), .Size = New Size(60, 22)}
        Me.RadLabel12 = New RadLabel With {.Name = "RadLabel12", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Commands sent on connect"}
        Me.txtRemoteOnConnectionCommands = New RadTextBox With {.Name = "txtRemoteOnConnectionCommands", .Location = New Point(220, 284), .Size = New Size(380, 80), .Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical}
        'settingsLocalServerTab
        Me.settingsLocalServerTab = New RadPageViewPage With {.Name = "settingsLocalServerTab", .Text = "Local Server", .AutoScroll = True}
        'RadPageViewPage1
        Me.RadPageViewPage1 = New RadPageViewPage With {.Name = "RadPageViewPage1", .Text = "Local Server", .AutoScroll = True}
        'RadPanel1
        Me.RadPanel1 = New RadPanel With {.Name = "RadPanel1", .Location = New Point(8, 8), .Size = New Size(720, 316)}
        Me.RadLabel13 = New RadLabel With {.Name = "RadLabel13", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Local Game Server", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel14 = New RadLabel With {.Name = "RadLabel14", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Enable local server"}
        Me.swLocalServerEnabled = New RadToggleSwitch With {.Name = "swLocalServerEnabled", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel15 = New RadLabel With {.Name = "RadLabel15", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Server folder"}
        Me.txtServerPath = New RadTextBox With {.Name = "txtServerPath", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.btnSetServerPath = New RadButton With {.Name = "btnSetServerPath", .Location = New Point(446, 60), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel16 = New RadLabel With {.Name = "RadLabel16", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Executable name"}
        Me.txtServerExecutableName = New RadTextBox With {.Name = "txtServerExecutableName", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel17 = New RadLabel With {.Name = "RadLabel17", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Config file name"}
        Me.txtServerConfigFilename = New RadTextBox With {.Name = "txtServerConfigFilename", .Location = New Point(220, 116), .Size = New Size(220, 22)}
        Me.RadLabel18 = New RadLabel With {.Name = "RadLabel18", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "User data folder"}
        Me.txtServerUserDataFolder = New RadTextBox With {.Name = "txtServerUserDataFolder", .Location = New Point(220, 144), .Size = New Size(220, 22)}
        Me.btnServerSetUserDataFolder = New RadButton With {.Name = "btnServerSetUserDataFolder", .Location = New Point(446, 144), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel19 = New RadLabel With {.Name = "RadLabel19", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Extra start parameters"}
        Me.txtServerParams = New RadTextBox With {.Name = "txtServerParams", .Location = New Point(220, 172), .Size = New Size(220, 22)}
        Me.RadLabel20 = New RadLabel With {.Name = "RadLabel20", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Telnet connect delay"}
        Me.txtStartUpConnectionDelay = New RadTextBox With {.Name = "txtStartUpConnectionDelay", .Location = New Point(220, 200), .Size = New Size(220, 22)}
        Me.RadLabel21 = New RadLabel With {.Name = "RadLabel21", .Location = New Point(446, 202), .Size = New Size(260, 20), .Text = "seconds after start"}
        Me.RadLabel22 = New RadLabel With {.Name = "RadLabel22", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Keep alive"}
        Me.swLocalServerKeepAlive = New RadToggleSwitch With {.Name = "swLocalServerKeepAlive", .Location = New Point(220, 228), .Size = New Size(60, 22)}
        Me.RadLabel23 = New RadLabel With {.Name = "RadLabel23", .Location = New Point(286, 230), .Size = New Size(260, 20), .Text = "restart the server when it stops"}
        Me.RadLabel24 = New RadLabel With {.Name = "RadLabel24", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Write serverconfig on start"}
        Me.swLocalServerWriteServerConfigOnStart = New RadToggleSwitch With {.Name = "swLocalServerWriteServerConfigOnStart", .Location = New Point(220, 256), .Size = New Size(60, 22)}
        Me.RadLabel25 = New RadLabel With {.Name = "RadLabel25", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Server config file"}
        Me.btnImportServerConfigFile = New RadButton With {.Name = "btnImportServerConfigFile", .Location = New Point(220, 284), .Size = New Size(194, 22), .Text = "Import serverconfig.xml"}
        Me.btnExportServerConfigFile = New RadButton With {.Name = "btnExportServerConfigFile", .Location = New Point(420, 284), .Size = New Size(194, 22), .Text = "Export serverconfig.xml"}
        'RadPanel25
        Me.RadPanel25 = New RadPanel With {.Name = "RadPanel25", .Location = New Point(8, 334), .Size = New Size(720, 258)}
        Me.RadLabel26 = New RadLabel With {.Name = "RadLabel26", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Custom Start File", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.chkUseCustomStartup = New RadCheckBox With {.Name = "chkUseCustomStartup", .Location = New Point(10, 32), .Size = New Size(300, 22), .Text = "Start the server with the custom start file below"}
        Me.RadLabel27 = New RadLabel With {.Name = "RadLabel27", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Start file"}
        Me.txtCustomServerStartup = New RadTextBox With {.Name = "txtCustomServerStartup", .Location = New Point(220, 60), .Size = New Size(380, 160), .Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical}
        Me.RadLabel28 = New RadLabel With {.Name = "RadLabel28", .Location = New Point(10, 228), .Size = New Size(200, 20), .Text = "Start file"}
        Me.btnImportRATStartup = New RadButton With {.Name = "btnImportRATStartup", .Location = New Point(220, 226), .Size = New Size(70, 22), .Text = "Import"}
        Me.btnExportRATStartup = New RadButton With {.Name = "btnExportRATStartup", .Location = New Point(296, 226), .Size = New Size(70, 22), .Text = "Export"}
        'settingsServerConfiguration
        Me.settingsServerConfiguration = New RadPageViewPage With {.Name = "settingsServerConfiguration", .Text = "Server Config", .AutoScroll = True}
        'RadPageViewPage5
        Me.RadPageViewPage5 = New RadPageViewPage With {.Name = "RadPageViewPage5", .Text = "Server", .AutoScroll = True}
        'RadPanel2
        Me.RadPanel2 = New RadPanel With {.Name = "RadPanel2", .Location = New Point(8, 8), .Size = New Size(720, 428)}
        Me.RadLabel29 = New RadLabel With {.Name = "RadLabel29", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Server", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel30 = New RadLabel With {.Name = "RadLabel30", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Visibility"}
        Me.cmbServerVisibility = New RadDropDownList With {.Name = "cmbServerVisibility", .Location = New Point(220, 32), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerVisibility.Items.AddRange(New RadListDataItem() {New RadListDataItem("Not Listed"), New RadListDataItem("Friends Only"), New RadListDataItem("Public")})
        Me.RadLabel31 = New RadLabel With {.Name = "RadLabel31", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Server name"}
        Me.txtServerName = New RadTextBox With {.Name = "txtServerName", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel32 = New RadLabel With {.Name = "RadLabel32", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Server port"}
        Me.txtServerPort = New RadTextBox With {.Name = "txtServerPort", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel33 = New RadLabel With {.Name = "RadLabel33", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Server password"}
        Me.txtServerPassword = New RadTextBox With {.Name = "txtServerPassword", .Location = New Point(220, 116), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        Me.btnShowServerPassword = New RadButton With {.Name = "btnShowServerPassword", .Location = New Point(446, 116), .Size = New Size(70, 22), .Text = "Show"}
        Me.RadLabel34 = New RadLabel With {.Name = "RadLabel34", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Description"}
        Me.txtServerDescription = New RadTextBox With {.Name = "txtServerDescription", .Location = New Point(220, 144), .Size = New Size(380, 50), .Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical}
        Me.RadLabel35 = New RadLabel With {.Name = "RadLabel35", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Website URL"}
        Me.txtServerWebsiteURL = New RadTextBox With {.Name = "txtServerWebsiteURL", .Location = New Point(220, 200), .Size = New Size(220, 22)}
        Me.RadLabel36 = New RadLabel With {.Name = "RadLabel36", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Region"}
        Me.cmbServerRegion = New RadDropDownList With {.Name = "cmbServerRegion", .Location = New Point(220, 228), .Size = New Size(220, 22)}
        Me.cmbServerRegion.Items.AddRange(New RadListDataItem() {New RadListDataItem("NorthAmericaEast"), New RadListDataItem("NorthAmericaWest"), New RadListDataItem("CentralAmerica"), New RadListDataItem("SouthAmerica"), New RadListDataItem("Europe"), New RadListDataItem("Russia"), New RadListDataItem("Asia"), New RadListDataItem("MiddleEast"), New RadListDataItem("Africa"), New RadListDataItem("Oceania")})
        Me.RadLabel37 = New RadLabel With {.Name = "RadLabel37", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Login confirmation text"}
        Me.txtServerLoginConfirmation = New RadTextBox With {.Name = "txtServerLoginConfirmation", .Location = New Point(220, 256), .Size = New Size(220, 22)}
        Me.RadLabel38 = New RadLabel With {.Name = "RadLabel38", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Disabled network protocols"}
        Me.ddDisabledProtocols = New RadCheckedDropDownList With {.Name = "ddDisabledProtocols", .Location = New Point(220, 284), .Size = New Size(220, 22)}
        Me.ddDisabledProtocols.Items.AddRange(New RadListDataItem() {New RadListDataItem("SteamNetworking"), New RadListDataItem("SteamNetworkingSockets"), New RadListDataItem("LiteNetLib")})
        Me.RadLabel39 = New RadLabel With {.Name = "RadLabel39", .Location = New Point(10, 314), .Size = New Size(200, 20), .Text = "Admin file name"}
        Me.txtServerAdminFilename = New RadTextBox With {.Name = "txtServerAdminFilename", .Location = New Point(220, 312), .Size = New Size(220, 22)}
        Me.RadLabel40 = New RadLabel With {.Name = "RadLabel40", .Location = New Point(10, 342), .Size = New Size(200, 20), .Text = "Max players"}
        Me.nudServerPlayerCount = New RadSpinEditor With {.Name = "nudServerPlayerCount", .Location = New Point(220, 340), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel41 = New RadLabel With {.Name = "RadLabel41", .Location = New Point(10, 370), .Size = New Size(200, 20), .Text = "EAC enabled"}
        Me.swServerEACEnabled = New RadToggleSwitch With {.Name = "swServerEACEnabled", .Location = New Point(220, 368), .Size = New Size(60, 22)}
        Me.RadLabel42 = New RadLabel With {.Name = "RadLabel42", .Location = New Point(10, 398), .Size = New Size(200, 20), .Text = "Ignore EOS sanctions"}
        Me.swIgnoreEOSSanctions = New RadToggleSwitch With {.Name = "swIgnoreEOSSanctions", .Location = New Point(220, 396), .Size = New Size(60, 22)}
        'RadPanel8
        Me.RadPanel8 = New RadPanel With {.Name = "RadPanel8", .Location = New Point(8, 446), .Size = New Size(720, 204)}
        Me.RadLabel43 = New RadLabel With {.Name = "RadLabel43", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Telnet", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel44 = New RadLabel With {.Name = "RadLabel44", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Telnet enabled"}
        Me.swTelnetEnabled = New RadToggleSwitch With {.Name = "swTelnetEnabled", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel45 = New RadLabel With {.Name = "RadLabel45", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Telnet port"}
        Me.txtTelnetPort = New RadTextBox With {.Name = "txtTelnetPort", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel46 = New RadLabel With {.Name = "RadLabel46", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Telnet password"}
        Me.txtTelnetPassword = New RadTextBox With {.Name = "txtTelnetPassword", .Location = New Point(220, 88), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        Me.btnShowTelnetPassword = New RadButton With {.Name = "btnShowTelnetPassword", .Location = New Point(446, 88), .Size = New Size(70, 22), .Text = "Show"}
        Me.RadLabel47 = New RadLabel With {.Name = "RadLabel47", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Failed login limit"}
        Me.nudTelnetMaxConnectionAttempts = New RadSpinEditor With {.Name = "nudTelnetMaxConnectionAttempts", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel48 = New RadLabel With {.Name = "RadLabel48", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Block failed logins for"}
        Me.nudTelnetBlockFailedConnectionsFor = New RadSpinEditor With {.Name = "nudTelnetBlockFailedConnectionsFor", .Location = New Point(220, 144), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel49 = New RadLabel With {.Name = "RadLabel49", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Terminal window"}
        Me.swTelnetShowTerminalWindow = New RadToggleSwitch With {.Name = "swTelnetShowTerminalWindow", .Location = New Point(220, 172), .Size = New Size(60, 22)}
        'RadPanel7
        Me.RadPanel7 = New RadPanel With {.Name = "RadPanel7", .Location = New Point(8, 660), .Size = New Size(720, 232)}
        Me.RadLabel50 = New RadLabel With {.Name = "RadLabel50", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Web Dashboard", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel51 = New RadLabel With {.Name = "RadLabel51", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Web dashboard enabled"}
        Me.swWDEnabled = New RadToggleSwitch With {.Name = "swWDEnabled", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel52 = New RadLabel With {.Name = "RadLabel52", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Web dashboard port"}
        Me.txtWDPort = New RadTextBox With {.Name = "txtWDPort", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel53 = New RadLabel With {.Name = "RadLabel53", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Web dashboard URL"}
        Me.txtWDURL = New RadTextBox With {.Name = "txtWDURL", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel54 = New RadLabel With {.Name = "RadLabel54", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Reset web token on connect"}
        Me.swLocalServerResetWebtokenOnConnect = New RadToggleSwitch With {.Name = "swLocalServerResetWebtokenOnConnect", .Location = New Point(220, 116), .Size = New Size(60, 22)}
        Me.RadLabel55 = New RadLabel With {.Name = "RadLabel55", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Web token"}
        Me.btnResetWDToken = New RadButton With {.Name = "btnResetWDToken", .Location = New Point(220, 144), .Size = New Size(130, 22), .Text = "Reset Web Token"}
        Me.RadLabel56 = New RadLabel With {.Name = "RadLabel56", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Allocs mod"}
        Me.btnInstallAllocsMod = New RadButton With {.Name = "btnInstallAllocsMod", .Location = New Point(220, 172), .Size = New Size(154, 22), .Text = "Install Allocs Mod"}
        Me.lblAllocsDownload = New RadLabel With {.Name = "lblAllocsDownload", .Location = New Point(10, 200), .Size = New Size(380, 22), .Text = "Allocs mod: server_fixes (downloaded from its site)"}
        'RadPageViewPage7
        Me.RadPageViewPage7 = New RadPageViewPage With {.Name = "RadPageViewPage7", .Text = "World", .AutoScroll = True}
        'RadPanel10
        Me.RadPanel10 = New RadPanel With {.Name = "RadPanel10", .Location = New Point(8, 8), .Size = New Size(720, 148)}
        Me.RadLabel57 = New RadLabel With {.Name = "RadLabel57", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Game World", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel58 = New RadLabel With {.Name = "RadLabel58", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Game world"}
        Me.cmbGameWorldName = New RadDropDownList With {.Name = "cmbGameWorldName", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.btnRefreshGameWorlds = New RadButton With {.Name = "btnRefreshGameWorlds", .Location = New Point(446, 32), .Size = New Size(70, 22), .Text = "Refresh"}
        Me.RadLabel59 = New RadLabel With {.Name = "RadLabel59", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Game name"}
        Me.cmbServerGameName = New RadDropDownList With {.Name = "cmbServerGameName", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel60 = New RadLabel With {.Name = "RadLabel60", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "World seed"}
        Me.txtServerWorldGenSeed = New RadTextBox With {.Name = "txtServerWorldGenSeed", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel61 = New RadLabel With {.Name = "RadLabel61", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "World size (RWG only)"}
        Me.nudServerWorldGenSize = New RadSpinEditor With {.Name = "nudServerWorldGenSize", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPanel12
        Me.RadPanel12 = New RadPanel With {.Name = "RadPanel12", .Location = New Point(8, 166), .Size = New Size(720, 428)}
        Me.RadLabel62 = New RadLabel With {.Name = "RadLabel62", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Game Play", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel63 = New RadLabel With {.Name = "RadLabel63", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Game mode"}
        Me.cmbServerGameMode = New RadDropDownList With {.Name = "cmbServerGameMode", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.cmbServerGameMode.Items.AddRange(New RadListDataItem() {New RadListDataItem("GameModeSurvival"), New RadListDataItem("GameModeSurvivalMP")})
        Me.RadLabel64 = New RadLabel With {.Name = "RadLabel64", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Difficulty"}
        Me.cmbServerDifficulty = New RadDropDownList With {.Name = "cmbServerDifficulty", .Location = New Point(220, 60), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerDifficulty.Items.AddRange(New RadListDataItem() {New RadListDataItem("Scavenger"), New RadListDataItem("Adventurer"), New RadListDataItem("Nomad"), New RadListDataItem("Warrior"), New RadListDataItem("Survivalist"), New RadListDataItem("Insane")})
        Me.RadLabel65 = New RadLabel With {.Name = "RadLabel65", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Day length (real minutes)"}
        Me.nudServerDayLength = New RadSpinEditor With {.Name = "nudServerDayLength", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel66 = New RadLabel With {.Name = "RadLabel66", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Daylight length"}
        Me.nudServerDaylightLength = New RadSpinEditor With {.Name = "nudServerDaylightLength", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel67 = New RadLabel With {.Name = "RadLabel67", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Max view distance"}
        Me.nudServerMaxAllowedViewDistance = New RadSpinEditor With {.Name = "nudServerMaxAllowedViewDistance", .Location = New Point(220, 144), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel68 = New RadLabel With {.Name = "RadLabel68", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Max world transfer speed"}
        Me.nudServerMaxWorldTranferSpeed = New RadSpinEditor With {.Name = "nudServerMaxWorldTranferSpeed", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel69 = New RadLabel With {.Name = "RadLabel69", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Safe zone level"}
        Me.nudServerPlayerSafeZoneLevel = New RadSpinEditor With {.Name = "nudServerPlayerSafeZoneLevel", .Location = New Point(220, 200), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel70 = New RadLabel With {.Name = "RadLabel70", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Safe zone hours"}
        Me.nudServerPlayerSafeZoneHours = New RadSpinEditor With {.Name = "nudServerPlayerSafeZoneHours", .Location = New Point(220, 228), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel71 = New RadLabel With {.Name = "RadLabel71", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Build / create mode"}
        Me.swServerCreateMode = New RadToggleSwitch With {.Name = "swServerCreateMode", .Location = New Point(220, 256), .Size = New Size(60, 22)}
        Me.RadLabel72 = New RadLabel With {.Name = "RadLabel72", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Persistent player profiles"}
        Me.swServerPersistentPlayerProfiles = New RadToggleSwitch With {.Name = "swServerPersistentPlayerProfiles", .Location = New Point(220, 284), .Size = New Size(60, 22)}
        Me.RadLabel73 = New RadLabel With {.Name = "RadLabel73", .Location = New Point(10, 314), .Size = New Size(200, 20), .Text = "Player killing"}
        Me.cmbServerPKMode = New RadDropDownList With {.Name = "cmbServerPKMode", .Location = New Point(220, 312), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerPKMode.Items.AddRange(New RadListDataItem() {New RadListDataItem("No Killing"), New RadListDataItem("Kill Allies Only"), New RadListDataItem("Kill Strangers Only"), New RadListDataItem("Kill Everyone")})
        Me.RadLabel74 = New RadLabel With {.Name = "RadLabel74", .Location = New Point(10, 342), .Size = New Size(200, 20), .Text = "Air drop every (game hours)"}
        Me.nudServerAirDropHours = New RadSpinEditor With {.Name = "nudServerAirDropHours", .Location = New Point(220, 340), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel75 = New RadLabel With {.Name = "RadLabel75", .Location = New Point(10, 370), .Size = New Size(200, 20), .Text = "Air drop marker"}
        Me.swServerAirDropMarker = New RadToggleSwitch With {.Name = "swServerAirDropMarker", .Location = New Point(220, 368), .Size = New Size(60, 22)}
        Me.RadLabel76 = New RadLabel With {.Name = "RadLabel76", .Location = New Point(10, 398), .Size = New Size(200, 20), .Text = "Map rendering"}
        Me.swServerEnableMapRendering = New RadToggleSwitch With {.Name = "swServerEnableMapRendering", .Location = New Point(220, 396), .Size = New Size(60, 22)}
        'RadPanel16
        Me.RadPanel16 = New RadPanel With {.Name = "RadPanel16", .Location = New Point(8, 604), .Size = New Size(720, 372)}
        Me.RadLabel77 = New RadLabel With {.Name = "RadLabel77", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Enemies and Loot", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel78 = New RadLabel With {.Name = "RadLabel78", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Enemy spawning"}
        Me.swServerEnemySpawn = New RadToggleSwitch With {.Name = "swServerEnemySpawn", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel79 = New RadLabel With {.Name = "RadLabel79", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Enemy difficulty"}
        Me.cmbServerEnemyDifficulty = New RadDropDownList With {.Name = "cmbServerEnemyDifficulty", .Location = New Point(220, 60), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerEnemyDifficulty.Items.AddRange(New RadListDataItem() {New RadListDataItem("Normal"), New RadListDataItem("Feral"), New RadListDataItem("Nightmare")})
        Me.RadLabel80 = New RadLabel With {.Name = "RadLabel80", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Drop on death"}
        Me.cmbServerDropOnDeath = New RadDropDownList With {.Name = "cmbServerDropOnDeath", .Location = New Point(220, 88), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerDropOnDeath.Items.AddRange(New RadListDataItem() {New RadListDataItem("Nothing"), New RadListDataItem("Everything"), New RadListDataItem("Toolbelt Only"), New RadListDataItem("Backpack Only"), New RadListDataItem("Delete All")})
        Me.RadLabel81 = New RadLabel With {.Name = "RadLabel81", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Drop on quit"}
        Me.cmbServerDropOnQuit = New RadDropDownList With {.Name = "cmbServerDropOnQuit", .Location = New Point(220, 116), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerDropOnQuit.Items.AddRange(New RadListDataItem() {New RadListDataItem("Nothing"), New RadListDataItem("Everything"), New RadListDataItem("Toolbelt Only"), New RadListDataItem("Backpack Only")})
        Me.RadLabel82 = New RadLabel With {.Name = "RadLabel82", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Loot abundance (%)"}
        Me.nudServerLootAbundance = New RadSpinEditor With {.Name = "nudServerLootAbundance", .Location = New Point(220, 144), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel83 = New RadLabel With {.Name = "RadLabel83", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Loot respawn (days)"}
        Me.nudServerLootRespawn = New RadSpinEditor With {.Name = "nudServerLootRespawn", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel84 = New RadLabel With {.Name = "RadLabel84", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Max zombies"}
        Me.nudServerMaxZombies = New RadSpinEditor With {.Name = "nudServerMaxZombies", .Location = New Point(220, 200), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel85 = New RadLabel With {.Name = "RadLabel85", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Max animals"}
        Me.nudServerMaxAnimals = New RadSpinEditor With {.Name = "nudServerMaxAnimals", .Location = New Point(220, 228), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel86 = New RadLabel With {.Name = "RadLabel86", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Bedroll expiry (days)"}
        Me.nudServerBedrollExpiryTime = New RadSpinEditor With {.Name = "nudServerBedrollExpiryTime", .Location = New Point(220, 256), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel87 = New RadLabel With {.Name = "RadLabel87", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Bedroll dead zone (blocks)"}
        Me.nudServerBedrollDeadZoneSize = New RadSpinEditor With {.Name = "nudServerBedrollDeadZoneSize", .Location = New Point(220, 284), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel88 = New RadLabel With {.Name = "RadLabel88", .Location = New Point(10, 314), .Size = New Size(200, 20), .Text = "Party shared XP range"}
        Me.nudServerPartyXPRange = New RadSpinEditor With {.Name = "nudServerPartyXPRange", .Location = New Point(220, 312), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel89 = New RadLabel With {.Name = "RadLabel89", .Location = New Point(10, 342), .Size = New Size(200, 20), .Text = "Max uncovered map chunks"}
        Me.nudServerMaxUncoveredPlayerMapChunks = New RadSpinEditor With {.Name = "nudServerMaxUncoveredPlayerMapChunks", .Location = New Point(220, 340), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPageViewPage8
        Me.RadPageViewPage8 = New RadPageViewPage With {.Name = "RadPageViewPage8", .Text = "Advanced", .AutoScroll = True}
        'RadPanel11
        Me.RadPanel11 = New RadPanel With {.Name = "RadPanel11", .Location = New Point(8, 8), .Size = New Size(720, 316)}
        Me.RadLabel90 = New RadLabel With {.Name = "RadLabel90", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Zombies and Blood Moon", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel91 = New RadLabel With {.Name = "RadLabel91", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Zombie speed (day)"}
        Me.cmbZombieSpeedNormal = New RadDropDownList With {.Name = "cmbZombieSpeedNormal", .Location = New Point(220, 32), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbZombieSpeedNormal.Items.AddRange(New RadListDataItem() {New RadListDataItem("Walk"), New RadListDataItem("Jog"), New RadListDataItem("Run"), New RadListDataItem("Sprint"), New RadListDataItem("Nightmare")})
        Me.RadLabel92 = New RadLabel With {.Name = "RadLabel92", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Zombie speed (night)"}
        Me.cmbZombieSpeedNight = New RadDropDownList With {.Name = "cmbZombieSpeedNight", .Location = New Point(220, 60), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbZombieSpeedNight.Items.AddRange(New RadListDataItem() {New RadListDataItem("Walk"), New RadListDataItem("Jog"), New RadListDataItem("Run"), New RadListDataItem("Sprint"), New RadListDataItem("Nightmare")})
        Me.RadLabel93 = New RadLabel With {.Name = "RadLabel93", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Zombie speed (feral)"}
        Me.cmbZombieSpeedFeral = New RadDropDownList With {.Name = "cmbZombieSpeedFeral", .Location = New Point(220, 88), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbZombieSpeedFeral.Items.AddRange(New RadListDataItem() {New RadListDataItem("Walk"), New RadListDataItem("Jog"), New RadListDataItem("Run"), New RadListDataItem("Sprint"), New RadListDataItem("Nightmare")})
        Me.RadLabel94 = New RadLabel With {.Name = "RadLabel94", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Zombie speed (blood moon)"}
        Me.cmbZombieSpeedBloodmoon = New RadDropDownList With {.Name = "cmbZombieSpeedBloodmoon", .Location = New Point(220, 116), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbZombieSpeedBloodmoon.Items.AddRange(New RadListDataItem() {New RadListDataItem("Walk"), New RadListDataItem("Jog"), New RadListDataItem("Run"), New RadListDataItem("Sprint"), New RadListDataItem("Nightmare")})
        Me.RadLabel95 = New RadLabel With {.Name = "RadLabel95", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Feral sense"}
        Me.cmbFeralSense = New RadDropDownList With {.Name = "cmbFeralSense", .Location = New Point(220, 144), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbFeralSense.Items.AddRange(New RadListDataItem() {New RadListDataItem("Off"), New RadListDataItem("Day"), New RadListDataItem("Night"), New RadListDataItem("All")})
        Me.RadLabel96 = New RadLabel With {.Name = "RadLabel96", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Blood moon enemies"}
        Me.nudServerBloodmoonMaxEnemyCount = New RadSpinEditor With {.Name = "nudServerBloodmoonMaxEnemyCount", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel97 = New RadLabel With {.Name = "RadLabel97", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Blood moon frequency (days)"}
        Me.nudServerBloodmoonFrequency = New RadSpinEditor With {.Name = "nudServerBloodmoonFrequency", .Location = New Point(220, 200), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel98 = New RadLabel With {.Name = "RadLabel98", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Blood moon deviation (days)"}
        Me.nudServerBloodmoonDeviation = New RadSpinEditor With {.Name = "nudServerBloodmoonDeviation", .Location = New Point(220, 228), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel99 = New RadLabel With {.Name = "RadLabel99", .Location = New Point(10, 258), .Size = New Size(200, 20), .Text = "Blood moon warning"}
        Me.nudServerBloodmoonWarning = New RadSpinEditor With {.Name = "nudServerBloodmoonWarning", .Location = New Point(220, 256), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel100 = New RadLabel With {.Name = "RadLabel100", .Location = New Point(10, 286), .Size = New Size(200, 20), .Text = "Command execution log"}
        Me.cmbServerCommandExecutionLogDisplay = New RadDropDownList With {.Name = "cmbServerCommandExecutionLogDisplay", .Location = New Point(220, 284), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerCommandExecutionLogDisplay.Items.AddRange(New RadListDataItem() {New RadListDataItem("Show Everything"), New RadListDataItem("Hide From Telnet/Control Panel"), New RadListDataItem("Also Hide From Remote Clients"), New RadListDataItem("Hide Everything")})
        'RadPanel15
        Me.RadPanel15 = New RadPanel With {.Name = "RadPanel15", .Location = New Point(8, 334), .Size = New Size(720, 232)}
        Me.RadLabel101 = New RadLabel With {.Name = "RadLabel101", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Land Claims", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel102 = New RadLabel With {.Name = "RadLabel102", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Claims per player"}
        Me.nudServerClaimMaxPerPlayer = New RadSpinEditor With {.Name = "nudServerClaimMaxPerPlayer", .Location = New Point(220, 32), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel103 = New RadLabel With {.Name = "RadLabel103", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Claim size (blocks)"}
        Me.nudServerClaimSize = New RadSpinEditor With {.Name = "nudServerClaimSize", .Location = New Point(220, 60), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel104 = New RadLabel With {.Name = "RadLabel104", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Claim dead zone (blocks)"}
        Me.nudServerClaimDeadZone = New RadSpinEditor With {.Name = "nudServerClaimDeadZone", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel105 = New RadLabel With {.Name = "RadLabel105", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Claim expiry (days)"}
        Me.nudServerClaimExpiryTime = New RadSpinEditor With {.Name = "nudServerClaimExpiryTime", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel106 = New RadLabel With {.Name = "RadLabel106", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Claim decay"}
        Me.cmbServerClaimDecayMode = New RadDropDownList With {.Name = "cmbServerClaimDecayMode", .Location = New Point(220, 144), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbServerClaimDecayMode.Items.AddRange(New RadListDataItem() {New RadListDataItem("Slow (Linear)"), New RadListDataItem("Fast (Exponential)"), New RadListDataItem("None (Full Protection)")})
        Me.RadLabel107 = New RadLabel With {.Name = "RadLabel107", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Online durability (x)"}
        Me.nudServerClaimOnlineDurability = New RadSpinEditor With {.Name = "nudServerClaimOnlineDurability", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel108 = New RadLabel With {.Name = "RadLabel108", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Offline durability (x)"}
        Me.nudServerClaimOfflineDurability = New RadSpinEditor With {.Name = "nudServerClaimOfflineDurability", .Location = New Point(220, 200), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPanel14
        Me.RadPanel14 = New RadPanel With {.Name = "RadPanel14", .Location = New Point(8, 576), .Size = New Size(720, 148)}
        Me.RadLabel109 = New RadLabel With {.Name = "RadLabel109", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Damage and XP", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel110 = New RadLabel With {.Name = "RadLabel110", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Block damage (player) (%)"}
        Me.nudServerBlockDamagePlayer = New RadSpinEditor With {.Name = "nudServerBlockDamagePlayer", .Location = New Point(220, 32), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel111 = New RadLabel With {.Name = "RadLabel111", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Block damage (AI) (%)"}
        Me.nudServerBlockDamageAI = New RadSpinEditor With {.Name = "nudServerBlockDamageAI", .Location = New Point(220, 60), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel112 = New RadLabel With {.Name = "RadLabel112", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Block damage (AI, BM) (%)"}
        Me.nudServerBlockDamageAIBloodmoon = New RadSpinEditor With {.Name = "nudServerBlockDamageAIBloodmoon", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel113 = New RadLabel With {.Name = "RadLabel113", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "XP multiplier (%)"}
        Me.nudServerPlayerXPMultiplier = New RadSpinEditor With {.Name = "nudServerPlayerXPMultiplier", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPanel17
        Me.RadPanel17 = New RadPanel With {.Name = "RadPanel17", .Location = New Point(8, 734), .Size = New Size(720, 64)}
        Me.RadLabel114 = New RadLabel With {.Name = "RadLabel114", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Quests", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel115 = New RadLabel With {.Name = "RadLabel115", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Quests per day"}
        Me.nudServerQuestProgressionDailyLimit = New RadSpinEditor With {.Name = "nudServerQuestProgressionDailyLimit", .Location = New Point(220, 32), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPanel21
        Me.RadPanel21 = New RadPanel With {.Name = "RadPanel21", .Location = New Point(8, 808), .Size = New Size(720, 92)}
        Me.RadLabel116 = New RadLabel With {.Name = "RadLabel116", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Twitch", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel117 = New RadLabel With {.Name = "RadLabel117", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Twitch permission"}
        Me.nudServerTwitchPermission = New RadSpinEditor With {.Name = "nudServerTwitchPermission", .Location = New Point(220, 32), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel118 = New RadLabel With {.Name = "RadLabel118", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Twitch on blood moon"}
        Me.swServerTwitchBloodMoonAllowed = New RadToggleSwitch With {.Name = "swServerTwitchBloodMoonAllowed", .Location = New Point(220, 60), .Size = New Size(60, 22)}
        'RadPanel99
        Me.RadPanel99 = New RadPanel With {.Name = "RadPanel99", .Location = New Point(8, 910), .Size = New Size(720, 176)}
        Me.RadLabel119 = New RadLabel With {.Name = "RadLabel119", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Dynamic Mesh", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel120 = New RadLabel With {.Name = "RadLabel120", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Dynamic mesh"}
        Me.swServerDynamicMeshEnabled = New RadToggleSwitch With {.Name = "swServerDynamicMeshEnabled", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel121 = New RadLabel With {.Name = "RadLabel121", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Land claims only"}
        Me.swServerDynamicMeshLandClaimOnly = New RadToggleSwitch With {.Name = "swServerDynamicMeshLandClaimOnly", .Location = New Point(220, 60), .Size = New Size(60, 22)}
        Me.RadLabel122 = New RadLabel With {.Name = "RadLabel122", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Land claim buffer (chunks)"}
        Me.nudServerDynamicMeshLandClaimBuffer = New RadSpinEditor With {.Name = "nudServerDynamicMeshLandClaimBuffer", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel123 = New RadLabel With {.Name = "RadLabel123", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Max item cache"}
        Me.nudServerDynamicMeshMaxItemCache = New RadSpinEditor With {.Name = "nudServerDynamicMeshMaxItemCache", .Location = New Point(220, 116), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel124 = New RadLabel With {.Name = "RadLabel124", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Max queued mesh layers"}
        Me.swServerMaxQueuedMeshLayers = New RadSpinEditor With {.Name = "swServerMaxQueuedMeshLayers", .Location = New Point(220, 144), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        'RadPanel13
        Me.RadPanel13 = New RadPanel With {.Name = "RadPanel13", .Location = New Point(8, 1096), .Size = New Size(720, 92)}
        Me.RadLabel125 = New RadLabel With {.Name = "RadLabel125", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Save Data", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel126 = New RadLabel With {.Name = "RadLabel126", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Max chunk age"}
        Me.swServerMaxChunkAge = New RadSpinEditor With {.Name = "swServerMaxChunkAge", .Location = New Point(220, 32), .Size = New Size(100, 22), .Minimum = -1, .Maximum = 1000000}
        Me.RadLabel127 = New RadLabel With {.Name = "RadLabel127", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Save data limit"}
        Me.swServerSaveDataLimit = New RadSpinEditor With {.Name = "swServerSaveDataLimit", .Location = New Point(220, 60), .Size = New Size(100, 22), .Minimum = -1, .Maximum = 1000000}
        'pvInstallUpdateServer
        Me.pvInstallUpdateServer = New RadPageViewPage With {.Name = "pvInstallUpdateServer", .Text = "Install / Update", .AutoScroll = True}
        'RadPanel6
        Me.RadPanel6 = New RadPanel With {.Name = "RadPanel6", .Location = New Point(8, 8), .Size = New Size(720, 148)}
        Me.RadLabel128 = New RadLabel With {.Name = "RadLabel128", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "SteamCMD", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel129 = New RadLabel With {.Name = "RadLabel129", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "SteamCMD folder"}
        Me.txtSteamCMDPath = New RadTextBox With {.Name = "txtSteamCMDPath", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.btnSetSteamCMDPath = New RadButton With {.Name = "btnSetSteamCMDPath", .Location = New Point(446, 32), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel130 = New RadLabel With {.Name = "RadLabel130", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "SteamCMD"}
        Me.btnSteamCMDInstall = New RadButton With {.Name = "btnSteamCMDInstall", .Location = New Point(220, 60), .Size = New Size(138, 22), .Text = "Install SteamCMD"}
        Me.RadLabel131 = New RadLabel With {.Name = "RadLabel131", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Game version"}
        Me.cmbSteamCMDGameVersion = New RadDropDownList With {.Name = "cmbSteamCMDGameVersion", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.cmbSteamCMDGameVersion.Items.AddRange(New RadListDataItem() {New RadListDataItem("Release"), New RadListDataItem("Latest Experimental")})
        Me.RadLabel132 = New RadLabel With {.Name = "RadLabel132", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Custom branch"}
        Me.txtSteamCMDCustomGameVersion = New RadTextBox With {.Name = "txtSteamCMDCustomGameVersion", .Location = New Point(220, 116), .Size = New Size(220, 22)}
        'RadPanel5
        Me.RadPanel5 = New RadPanel With {.Name = "RadPanel5", .Location = New Point(8, 166), .Size = New Size(720, 120)}
        Me.RadLabel133 = New RadLabel With {.Name = "RadLabel133", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Game Server Files", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel134 = New RadLabel With {.Name = "RadLabel134", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Install folder"}
        Me.txtServerInstallPath = New RadTextBox With {.Name = "txtServerInstallPath", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.btnServerInstallPath = New RadButton With {.Name = "btnServerInstallPath", .Location = New Point(446, 32), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel135 = New RadLabel With {.Name = "RadLabel135", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Installed build"}
        Me.lblBuildID = New RadLabel With {.Name = "lblBuildID", .Location = New Point(220, 60), .Size = New Size(380, 22), .Text = "0"}
        Me.RadLabel136 = New RadLabel With {.Name = "RadLabel136", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Updates"}
        Me.btnServerCheckForUpdate = New RadButton With {.Name = "btnServerCheckForUpdate", .Location = New Point(220, 88), .Size = New Size(138, 22), .Text = "Check For Update"}
        Me.btnServerForceUpdate = New RadButton With {.Name = "btnServerForceUpdate", .Location = New Point(364, 88), .Size = New Size(106, 22), .Text = "Force Update"}
        'RadPageViewPage6
        Me.RadPageViewPage6 = New RadPageViewPage With {.Name = "RadPageViewPage6", .Text = "Backups", .AutoScroll = True}
        'RadPanel18
        Me.RadPanel18 = New RadPanel With {.Name = "RadPanel18", .Location = New Point(8, 8), .Size = New Size(720, 232)}
        Me.RadLabel137 = New RadLabel With {.Name = "RadLabel137", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Backups", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel138 = New RadLabel With {.Name = "RadLabel138", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Backups enabled"}
        Me.swBackupEnabled = New RadToggleSwitch With {.Name = "swBackupEnabled", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel139 = New RadLabel With {.Name = "RadLabel139", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Backup folder"}
        Me.txtBackupDestinationPath = New RadTextBox With {.Name = "txtBackupDestinationPath", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.btnBackupOutputLocation = New RadButton With {.Name = "btnBackupOutputLocation", .Location = New Point(446, 60), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel140 = New RadLabel With {.Name = "RadLabel140", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Backup every"}
        Me.nudBackupInterval = New RadSpinEditor With {.Name = "nudBackupInterval", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel141 = New RadLabel With {.Name = "RadLabel141", .Location = New Point(326, 90), .Size = New Size(260, 20), .Text = "minutes"}
        Me.RadLabel142 = New RadLabel With {.Name = "RadLabel142", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Compression"}
        Me.swBackupCompressionEnabled = New RadToggleSwitch With {.Name = "swBackupCompressionEnabled", .Location = New Point(220, 116), .Size = New Size(60, 22)}
        Me.cmbBackupCompressionType = New RadDropDownList With {.Name = "cmbBackupCompressionType", .Location = New Point(286, 116), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbBackupCompressionType.Items.AddRange(New RadListDataItem() {New RadListDataItem("None"), New RadListDataItem("Zip (Deflate)")})
        Me.RadLabel143 = New RadLabel With {.Name = "RadLabel143", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Delete old backups"}
        Me.swBackupDeleteEnabled = New RadToggleSwitch With {.Name = "swBackupDeleteEnabled", .Location = New Point(220, 144), .Size = New Size(60, 22)}
        Me.RadLabel144 = New RadLabel With {.Name = "RadLabel144", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Keep the last (backups)"}
        Me.nudBackupKeepMax = New RadSpinEditor With {.Name = "nudBackupKeepMax", .Location = New Point(220, 172), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel145 = New RadLabel With {.Name = "RadLabel145", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Last backup"}
        Me.lblLastBackupTime = New RadLabel With {.Name = "lblLastBackupTime", .Location = New Point(220, 200), .Size = New Size(380, 22), .Text = "Never"}
        Me.btnBackupNow = New RadButton With {.Name = "btnBackupNow", .Location = New Point(606, 200), .Size = New Size(90, 22), .Text = "Backup Now"}
        'RadPanel19
        Me.RadPanel19 = New RadPanel With {.Name = "RadPanel19", .Location = New Point(8, 250), .Size = New Size(720, 210)}
        Me.RadLabel146 = New RadLabel With {.Name = "RadLabel146", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Restore", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel147 = New RadLabel With {.Name = "RadLabel147", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Backup sets"}
        Me.lstBackups = New RadListControl With {.Name = "lstBackups", .Location = New Point(220, 32), .Size = New Size(380, 140)}
        Me.RadLabel148 = New RadLabel With {.Name = "RadLabel148", .Location = New Point(10, 180), .Size = New Size(200, 20), .Text = "Backup sets"}
        Me.RadButton2 = New RadButton With {.Name = "RadButton2", .Location = New Point(220, 178), .Size = New Size(70, 22), .Text = "Refresh"}
        Me.btnBackupRestore = New RadButton With {.Name = "btnBackupRestore", .Location = New Point(296, 178), .Size = New Size(90, 22), .Text = "Restore..."}
        'RadPanel20
        Me.RadPanel20 = New RadPanel With {.Name = "RadPanel20", .Location = New Point(8, 470), .Size = New Size(720, 120)}
        Me.RadLabel149 = New RadLabel With {.Name = "RadLabel149", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Archive Inactive Players", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel150 = New RadLabel With {.Name = "RadLabel150", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Archive on backup"}
        Me.swArchiveInactivePlayers = New RadToggleSwitch With {.Name = "swArchiveInactivePlayers", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel151 = New RadLabel With {.Name = "RadLabel151", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Inactive for"}
        Me.nudArchiveInactivePlayerDays = New RadSpinEditor With {.Name = "nudArchiveInactivePlayerDays", .Location = New Point(220, 60), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel152 = New RadLabel With {.Name = "RadLabel152", .Location = New Point(326, 62), .Size = New Size(260, 20), .Text = "days"}
        Me.RadLabel153 = New RadLabel With {.Name = "RadLabel153", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Archive"}
        Me.btnArchiveInactivePlayers = New RadButton With {.Name = "btnArchiveInactivePlayers", .Location = New Point(220, 88), .Size = New Size(98, 22), .Text = "Archive Now"}
        'pvCreateServer
        Me.pvCreateServer = New RadPageViewPage With {.Name = "pvCreateServer", .Text = "Create Server", .AutoScroll = True}
        'RadPanel22
        Me.RadPanel22 = New RadPanel With {.Name = "RadPanel22", .Location = New Point(8, 8), .Size = New Size(720, 92)}
        Me.RadLabel154 = New RadLabel With {.Name = "RadLabel154", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Step 1: SteamCMD", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel155 = New RadLabel With {.Name = "RadLabel155", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "SteamCMD folder"}
        Me.txtCreateServerSteamCMDPath = New RadTextBox With {.Name = "txtCreateServerSteamCMDPath", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.btnCreateServerSetSteamCMDPath = New RadButton With {.Name = "btnCreateServerSetSteamCMDPath", .Location = New Point(446, 32), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel156 = New RadLabel With {.Name = "RadLabel156", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "SteamCMD"}
        Me.btnCreateServerInstallSteamCMD = New RadButton With {.Name = "btnCreateServerInstallSteamCMD", .Location = New Point(220, 60), .Size = New Size(138, 22), .Text = "Install SteamCMD"}
        'RadPanel23
        Me.RadPanel23 = New RadPanel With {.Name = "RadPanel23", .Location = New Point(8, 110), .Size = New Size(720, 260)}
        Me.RadLabel157 = New RadLabel With {.Name = "RadLabel157", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Step 2: Server", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel158 = New RadLabel With {.Name = "RadLabel158", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Server folder"}
        Me.txtCSServerPath = New RadTextBox With {.Name = "txtCSServerPath", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.btnCSServerPath = New RadButton With {.Name = "btnCSServerPath", .Location = New Point(446, 32), .Size = New Size(30, 22), .Text = "..."}
        Me.RadLabel159 = New RadLabel With {.Name = "RadLabel159", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Game version"}
        Me.rdoCSStableVersion = New RadRadioButton With {.Name = "rdoCSStableVersion", .Location = New Point(220, 60), .Size = New Size(150, 22), .Text = "Stable (Release)", .Tag = "Release", .Checked = True}
        Me.rdoCSExperimentalVersion = New RadRadioButton With {.Name = "rdoCSExperimentalVersion", .Location = New Point(376, 60), .Size = New Size(150, 22), .Text = "Latest Experimental", .Tag = "Latest Experimental"}
        Me.RadLabel160 = New RadLabel With {.Name = "RadLabel160", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Visibility"}
        Me.cmbCSServerVisibility = New RadDropDownList With {.Name = "cmbCSServerVisibility", .Location = New Point(220, 88), .Size = New Size(220, 22), .DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList}
        Me.cmbCSServerVisibility.Items.AddRange(New RadListDataItem() {New RadListDataItem("Not Listed"), New RadListDataItem("Friends Only"), New RadListDataItem("Public")})
        Me.RadLabel161 = New RadLabel With {.Name = "RadLabel161", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Server name"}
        Me.txtCSServerName = New RadTextBox With {.Name = "txtCSServerName", .Location = New Point(220, 116), .Size = New Size(220, 22)}
        Me.RadLabel162 = New RadLabel With {.Name = "RadLabel162", .Location = New Point(10, 146), .Size = New Size(200, 20), .Text = "Server port"}
        Me.txtCSServerPort = New RadTextBox With {.Name = "txtCSServerPort", .Location = New Point(220, 144), .Size = New Size(220, 22)}
        Me.RadLabel163 = New RadLabel With {.Name = "RadLabel163", .Location = New Point(10, 174), .Size = New Size(200, 20), .Text = "Server password"}
        Me.txtCSServerPassword = New RadTextBox With {.Name = "txtCSServerPassword", .Location = New Point(220, 172), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        Me.btnCreateServerShowPassword = New RadButton With {.Name = "btnCreateServerShowPassword", .Location = New Point(446, 172), .Size = New Size(70, 22), .Text = "Show"}
        Me.RadLabel164 = New RadLabel With {.Name = "RadLabel164", .Location = New Point(10, 202), .Size = New Size(200, 20), .Text = "Telnet port"}
        Me.txtCSTelnetPort = New RadTextBox With {.Name = "txtCSTelnetPort", .Location = New Point(220, 200), .Size = New Size(220, 22)}
        Me.RadLabel165 = New RadLabel With {.Name = "RadLabel165", .Location = New Point(10, 230), .Size = New Size(200, 20), .Text = "Telnet password"}
        Me.txtCSTelnetPassword = New RadTextBox With {.Name = "txtCSTelnetPassword", .Location = New Point(220, 228), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        'RadPanel24
        Me.RadPanel24 = New RadPanel With {.Name = "RadPanel24", .Location = New Point(8, 380), .Size = New Size(720, 148)}
        Me.RadLabel166 = New RadLabel With {.Name = "RadLabel166", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Step 3: World", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel167 = New RadLabel With {.Name = "RadLabel167", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Save game name"}
        Me.txtCSSaveGameName = New RadTextBox With {.Name = "txtCSSaveGameName", .Location = New Point(220, 32), .Size = New Size(220, 22)}
        Me.RadLabel168 = New RadLabel With {.Name = "RadLabel168", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "World seed"}
        Me.txtCSWorldGenSeed = New RadTextBox With {.Name = "txtCSWorldGenSeed", .Location = New Point(220, 60), .Size = New Size(220, 22)}
        Me.RadLabel169 = New RadLabel With {.Name = "RadLabel169", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "World size"}
        Me.spnCSWorldGenSize = New RadSpinEditor With {.Name = "spnCSWorldGenSize", .Location = New Point(220, 88), .Size = New Size(100, 22), .Minimum = 0, .Maximum = 1000000}
        Me.RadLabel170 = New RadLabel With {.Name = "RadLabel170", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Create"}
        Me.btnCSCreateServer = New RadButton With {.Name = "btnCSCreateServer", .Location = New Point(220, 116), .Size = New Size(114, 22), .Text = "Create Server"}
        'settingsDiscordTab
        Me.settingsDiscordTab = New RadPageViewPage With {.Name = "settingsDiscordTab", .Text = "Discord", .AutoScroll = True}
        'RadPanel3
        Me.RadPanel3 = New RadPanel With {.Name = "RadPanel3", .Location = New Point(8, 8), .Size = New Size(720, 148)}
        Me.RadLabel171 = New RadLabel With {.Name = "RadLabel171", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Discord Bot", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel172 = New RadLabel With {.Name = "RadLabel172", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Bot enabled"}
        Me.tsDiscordEnableBot = New RadToggleSwitch With {.Name = "tsDiscordEnableBot", .Location = New Point(220, 32), .Size = New Size(60, 22)}
        Me.RadLabel173 = New RadLabel With {.Name = "RadLabel173", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Auto connect"}
        Me.tsDiscordAutoConnect = New RadToggleSwitch With {.Name = "tsDiscordAutoConnect", .Location = New Point(220, 60), .Size = New Size(60, 22)}
        Me.RadLabel174 = New RadLabel With {.Name = "RadLabel174", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Bot name"}
        Me.txtDiscordBotName = New RadTextBox With {.Name = "txtDiscordBotName", .Location = New Point(220, 88), .Size = New Size(220, 22)}
        Me.RadLabel175 = New RadLabel With {.Name = "RadLabel175", .Location = New Point(10, 118), .Size = New Size(200, 20), .Text = "Bot token"}
        Me.txtDiscordBotToken = New RadTextBox With {.Name = "txtDiscordBotToken", .Location = New Point(220, 116), .Size = New Size(220, 22), .UseSystemPasswordChar = True}
        'RadPanel4
        Me.RadPanel4 = New RadPanel With {.Name = "RadPanel4", .Location = New Point(8, 166), .Size = New Size(720, 120)}
        Me.RadLabel176 = New RadLabel With {.Name = "RadLabel176", .Location = New Point(8, 6), .Size = New Size(400, 20), .Text = "Connection Test", .Font = New Font(Me.Font, FontStyle.Bold)}
        Me.RadLabel177 = New RadLabel With {.Name = "RadLabel177", .Location = New Point(10, 34), .Size = New Size(200, 20), .Text = "Gateway"}
        Me.lblDiscordGatewayConnection = New RadLabel With {.Name = "lblDiscordGatewayConnection", .Location = New Point(220, 32), .Size = New Size(380, 22), .Text = "Gateway"}
        Me.RadLabel178 = New RadLabel With {.Name = "RadLabel178", .Location = New Point(10, 62), .Size = New Size(200, 20), .Text = "Discord server"}
        Me.lblDiscordServerConnection = New RadLabel With {.Name = "lblDiscordServerConnection", .Location = New Point(220, 60), .Size = New Size(380, 22), .Text = "Server"}
        Me.RadLabel179 = New RadLabel With {.Name = "RadLabel179", .Location = New Point(10, 90), .Size = New Size(200, 20), .Text = "Test"}
        Me.btnDiscordTestConnection = New RadButton With {.Name = "btnDiscordTestConnection", .Location = New Point(220, 88), .Size = New Size(130, 22), .Text = "Test Connection"}
        Me.RadLabel180 = New RadLabel With {.Name = "RadLabel180", .Location = New Point(356, 90), .Size = New Size(260, 20), .Text = "save the token first"}
        'settingsRATTab
        Me.settingsRATTab = New RadPageViewPage With {.Name = "settingsRATTab", .Text = "RAT", .AutoScroll = True}
        Me.RadLabel181 = New RadLabel With {.Name = "RadLabel181", .Location = New Point(10, 10), .Size = New Size(200, 20), .Text = "Language"}
        Me.ddLanguage = New RadDropDownList With {.Name = "ddLanguage", .Location = New Point(220, 8), .Size = New Size(220, 22)}
        Me.ddLanguage.Items.AddRange(New RadListDataItem() {New RadListDataItem("English"), New RadListDataItem("German"), New RadListDataItem("Latam"), New RadListDataItem("French"), New RadListDataItem("Italian"), New RadListDataItem("Japanese"), New RadListDataItem("Korean"), New RadListDataItem("Polish"), New RadListDataItem("Brazilian"), New RadListDataItem("Russian"), New RadListDataItem("Turkish"), New RadListDataItem("Simplified Chinese"), New RadListDataItem("Traditional Chinese"), New RadListDataItem("Spanish")})
        Me.RadLabel182 = New RadLabel With {.Name = "RadLabel182", .Location = New Point(10, 38), .Size = New Size(200, 20), .Text = "Prompt on close"}
        Me.swPromptOnRatClose = New RadToggleSwitch With {.Name = "swPromptOnRatClose", .Location = New Point(220, 36), .Size = New Size(60, 22)}
        Me.chkRATMinimizeToTray = New RadCheckBox With {.Name = "chkRATMinimizeToTray", .Location = New Point(10, 64), .Size = New Size(300, 22), .Text = "Minimize to tray"}
        Me.chkRATTrayPopup = New RadCheckBox With {.Name = "chkRATTrayPopup", .Location = New Point(10, 92), .Size = New Size(300, 22), .Text = "Show a tray balloon"}
        Me.chkRATMinimizeOnClose = New RadCheckBox With {.Name = "chkRATMinimizeOnClose", .Location = New Point(10, 120), .Size = New Size(300, 22), .Text = "Minimize on close"}
        'placing
        Me.RadPanel9.Controls.AddRange(New Control() {Me.RadLabel1, Me.RadLabel2, Me.txtDisplayName, Me.RadLabel3, Me.txtRemoteHost, Me.RadLabel4, Me.txtRemotePort, Me.RadLabel5, Me.txtRemotePassword, Me.btnShowRemotePassword, Me.RadLabel6, Me.txtRemoteWDPort, Me.RadLabel7, Me.nudConnectTimeout, Me.RadLabel8, Me.RadLabel9, Me.swRemoteAutoReconnect, Me.RadLabel10, Me.swRemoteAutoConnectOnStartup, Me.RadLabel11, Me.swRemoteOverride, Me.RadLabel12, Me.txtRemoteOnConnectionCommands})
        Me.RadPanel1.Controls.AddRange(New Control() {Me.RadLabel13, Me.RadLabel14, Me.swLocalServerEnabled, Me.RadLabel15, Me.txtServerPath, Me.btnSetServerPath, Me.RadLabel16, Me.txtServerExecutableName, Me.RadLabel17, Me.txtServerConfigFilename, Me.RadLabel18, Me.txtServerUserDataFolder, Me.btnServerSetUserDataFolder, Me.RadLabel19, Me.txtServerParams, Me.RadLabel20, Me.txtStartUpConnectionDelay, Me.RadLabel21, Me.RadLabel22, Me.swLocalServerKeepAlive, Me.RadLabel23, Me.RadLabel24, Me.swLocalServerWriteServerConfigOnStart, Me.RadLabel25, Me.btnImportServerConfigFile, Me.btnExportServerConfigFile})
        Me.RadPanel25.Controls.AddRange(New Control() {Me.RadLabel26, Me.chkUseCustomStartup, Me.RadLabel27, Me.txtCustomServerStartup, Me.RadLabel28, Me.btnImportRATStartup, Me.btnExportRATStartup})
        Me.RadPanel2.Controls.AddRange(New Control() {Me.RadLabel29, Me.RadLabel30, Me.cmbServerVisibility, Me.RadLabel31, Me.txtServerName, Me.RadLabel32, Me.txtServerPort, Me.RadLabel33, Me.txtServerPassword, Me.btnShowServerPassword, Me.RadLabel34, Me.txtServerDescription, Me.RadLabel35, Me.txtServerWebsiteURL, Me.RadLabel36, Me.cmbServerRegion, Me.RadLabel37, Me.txtServerLoginConfirmation, Me.RadLabel38, Me.ddDisabledProtocols, Me.RadLabel39, Me.txtServerAdminFilename, Me.RadLabel40, Me.nudServerPlayerCount, Me.RadLabel41, Me.swServerEACEnabled, Me.RadLabel42, Me.swIgnoreEOSSanctions})
        Me.RadPanel8.Controls.AddRange(New Control() {Me.RadLabel43, Me.RadLabel44, Me.swTelnetEnabled, Me.RadLabel45, Me.txtTelnetPort, Me.RadLabel46, Me.txtTelnetPassword, Me.btnShowTelnetPassword, Me.RadLabel47, Me.nudTelnetMaxConnectionAttempts, Me.RadLabel48, Me.nudTelnetBlockFailedConnectionsFor, Me.RadLabel49, Me.swTelnetShowTerminalWindow})
        Me.RadPanel7.Controls.AddRange(New Control() {Me.RadLabel50, Me.RadLabel51, Me.swWDEnabled, Me.RadLabel52, Me.txtWDPort, Me.RadLabel53, Me.txtWDURL, Me.RadLabel54, Me.swLocalServerResetWebtokenOnConnect, Me.RadLabel55, Me.btnResetWDToken, Me.RadLabel56, Me.btnInstallAllocsMod, Me.lblAllocsDownload})
        Me.RadPanel10.Controls.AddRange(New Control() {Me.RadLabel57, Me.RadLabel58, Me.cmbGameWorldName, Me.btnRefreshGameWorlds, Me.RadLabel59, Me.cmbServerGameName, Me.RadLabel60, Me.txtServerWorldGenSeed, Me.RadLabel61, Me.nudServerWorldGenSize})
        Me.RadPanel12.Controls.AddRange(New Control() {Me.RadLabel62, Me.RadLabel63, Me.cmbServerGameMode, Me.RadLabel64, Me.cmbServerDifficulty, Me.RadLabel65, Me.nudServerDayLength, Me.RadLabel66, Me.nudServerDaylightLength, Me.RadLabel67, Me.nudServerMaxAllowedViewDistance, Me.RadLabel68, Me.nudServerMaxWorldTranferSpeed, Me.RadLabel69, Me.nudServerPlayerSafeZoneLevel, Me.RadLabel70, Me.nudServerPlayerSafeZoneHours, Me.RadLabel71, Me.swServerCreateMode, Me.RadLabel72, Me.swServerPersistentPlayerProfiles, Me.RadLabel73, Me.cmbServerPKMode, Me.RadLabel74, Me.nudServerAirDropHours, Me.RadLabel75, Me.swServerAirDropMarker, Me.RadLabel76, Me.swServerEnableMapRendering})
        Me.RadPanel16.Controls.AddRange(New Control() {Me.RadLabel77, Me.RadLabel78, Me.swServerEnemySpawn, Me.RadLabel79, Me.cmbServerEnemyDifficulty, Me.RadLabel80, Me.cmbServerDropOnDeath, Me.RadLabel81, Me.cmbServerDropOnQuit, Me.RadLabel82, Me.nudServerLootAbundance, Me.RadLabel83, Me.nudServerLootRespawn, Me.RadLabel84, Me.nudServerMaxZombies, Me.RadLabel85, Me.nudServerMaxAnimals, Me.RadLabel86, Me.nudServerBedrollExpiryTime, Me.RadLabel87, Me.nudServerBedrollDeadZoneSize, Me.RadLabel88, Me.nudServerPartyXPRange, Me.RadLabel89, Me.nudServerMaxUncoveredPlayerMapChunks})
        Me.RadPanel11.Controls.AddRange(New Control() {Me.RadLabel90, Me.RadLabel91, Me.cmbZombieSpeedNormal, Me.RadLabel92, Me.cmbZombieSpeedNight, Me.RadLabel93, Me.cmbZombieSpeedFeral, Me.RadLabel94, Me.cmbZombieSpeedBloodmoon, Me.RadLabel95, Me.cmbFeralSense, Me.RadLabel96, Me.nudServerBloodmoonMaxEnemyCount, Me.RadLabel97, Me.nudServerBloodmoonFrequency, Me.RadLabel98, Me.nudServerBloodmoonDeviation, Me.RadLabel99, Me.nudServerBloodmoonWarning, Me.RadLabel100, Me.cmbServerCommandExecutionLogDisplay})
        Me.RadPanel15.Controls.AddRange(New Control() {Me.RadLabel101, Me.RadLabel102, Me.nudServerClaimMaxPerPlayer, Me.RadLabel103, Me.nudServerClaimSize, Me.RadLabel104, Me.nudServerClaimDeadZone, Me.RadLabel105, Me.nudServerClaimExpiryTime, Me.RadLabel106, Me.cmbServerClaimDecayMode, Me.RadLabel107, Me.nudServerClaimOnlineDurability, Me.RadLabel108, Me.nudServerClaimOfflineDurability})
        Me.RadPanel14.Controls.AddRange(New Control() {Me.RadLabel109, Me.RadLabel110, Me.nudServerBlockDamagePlayer, Me.RadLabel111, Me.nudServerBlockDamageAI, Me.RadLabel112, Me.nudServerBlockDamageAIBloodmoon, Me.RadLabel113, Me.nudServerPlayerXPMultiplier})
        Me.RadPanel17.Controls.AddRange(New Control() {Me.RadLabel114, Me.RadLabel115, Me.nudServerQuestProgressionDailyLimit})
        Me.RadPanel21.Controls.AddRange(New Control() {Me.RadLabel116, Me.RadLabel117, Me.nudServerTwitchPermission, Me.RadLabel118, Me.swServerTwitchBloodMoonAllowed})
        Me.RadPanel99.Controls.AddRange(New Control() {Me.RadLabel119, Me.RadLabel120, Me.swServerDynamicMeshEnabled, Me.RadLabel121, Me.swServerDynamicMeshLandClaimOnly, Me.RadLabel122, Me.nudServerDynamicMeshLandClaimBuffer, Me.RadLabel123, Me.nudServerDynamicMeshMaxItemCache, Me.RadLabel124, Me.swServerMaxQueuedMeshLayers})
        Me.RadPanel13.Controls.AddRange(New Control() {Me.RadLabel125, Me.RadLabel126, Me.swServerMaxChunkAge, Me.RadLabel127, Me.swServerSaveDataLimit})
        Me.RadPanel6.Controls.AddRange(New Control() {Me.RadLabel128, Me.RadLabel129, Me.txtSteamCMDPath, Me.btnSetSteamCMDPath, Me.RadLabel130, Me.btnSteamCMDInstall, Me.RadLabel131, Me.cmbSteamCMDGameVersion, Me.RadLabel132, Me.txtSteamCMDCustomGameVersion})
        Me.RadPanel5.Controls.AddRange(New Control() {Me.RadLabel133, Me.RadLabel134, Me.txtServerInstallPath, Me.btnServerInstallPath, Me.RadLabel135, Me.lblBuildID, Me.RadLabel136, Me.btnServerCheckForUpdate, Me.btnServerForceUpdate})
        Me.RadPanel18.Controls.AddRange(New Control() {Me.RadLabel137, Me.RadLabel138, Me.swBackupEnabled, Me.RadLabel139, Me.txtBackupDestinationPath, Me.btnBackupOutputLocation, Me.RadLabel140, Me.nudBackupInterval, Me.RadLabel141, Me.RadLabel142, Me.swBackupCompressionEnabled, Me.cmbBackupCompressionType, Me.RadLabel143, Me.swBackupDeleteEnabled, Me.RadLabel144, Me.nudBackupKeepMax, Me.RadLabel145, Me.lblLastBackupTime, Me.btnBackupNow})
        Me.RadPanel19.Controls.AddRange(New Control() {Me.RadLabel146, Me.RadLabel147, Me.lstBackups, Me.RadLabel148, Me.RadButton2, Me.btnBackupRestore})
        Me.RadPanel20.Controls.AddRange(New Control() {Me.RadLabel149, Me.RadLabel150, Me.swArchiveInactivePlayers, Me.RadLabel151, Me.nudArchiveInactivePlayerDays, Me.RadLabel152, Me.RadLabel153, Me.btnArchiveInactivePlayers})
        Me.RadPanel22.Controls.AddRange(New Control() {Me.RadLabel154, Me.RadLabel155, Me.txtCreateServerSteamCMDPath, Me.btnCreateServerSetSteamCMDPath, Me.RadLabel156, Me.btnCreateServerInstallSteamCMD})
        Me.RadPanel23.Controls.AddRange(New Control() {Me.RadLabel157, Me.RadLabel158, Me.txtCSServerPath, Me.btnCSServerPath, Me.RadLabel159, Me.rdoCSStableVersion, Me.rdoCSExperimentalVersion, Me.RadLabel160, Me.cmbCSServerVisibility, Me.RadLabel161, Me.txtCSServerName, Me.RadLabel162, Me.txtCSServerPort, Me.RadLabel163, Me.txtCSServerPassword, Me.btnCreateServerShowPassword, Me.RadLabel164, Me.txtCSTelnetPort, Me.RadLabel165, Me.txtCSTelnetPassword})
        Me.RadPanel24.Controls.AddRange(New Control() {Me.RadLabel166, Me.RadLabel167, Me.txtCSSaveGameName, Me.RadLabel168, Me.txtCSWorldGenSeed, Me.RadLabel169, Me.spnCSWorldGenSize, Me.RadLabel170, Me.btnCSCreateServer})
        Me.RadPanel3.Controls.AddRange(New Control() {Me.RadLabel171, Me.RadLabel172, Me.tsDiscordEnableBot, Me.RadLabel173, Me.tsDiscordAutoConnect, Me.RadLabel174, Me.txtDiscordBotName, Me.RadLabel175, Me.txtDiscordBotToken})
        Me.RadPanel4.Controls.AddRange(New Control() {Me.RadLabel176, Me.RadLabel177, Me.lblDiscordGatewayConnection, Me.RadLabel178, Me.lblDiscordServerConnection, Me.RadLabel179, Me.btnDiscordTestConnection, Me.RadLabel180})
        Me.settingsServerConnectionTab.Controls.AddRange(New Control() {Me.RadPanel9})
        Me.RadPageViewPage1.Controls.AddRange(New Control() {Me.RadPanel1, Me.RadPanel25})
        Me.RadPageViewPage5.Controls.AddRange(New Control() {Me.RadPanel2, Me.RadPanel8, Me.RadPanel7})
        Me.RadPageViewPage7.Controls.AddRange(New Control() {Me.RadPanel10, Me.RadPanel12, Me.RadPanel16})
        Me.RadPageViewPage8.Controls.AddRange(New Control() {Me.RadPanel11, Me.RadPanel15, Me.RadPanel14, Me.RadPanel17, Me.RadPanel21, Me.RadPanel99, Me.RadPanel13})
        Me.pvInstallUpdateServer.Controls.AddRange(New Control() {Me.RadPanel6, Me.RadPanel5})
        Me.RadPageViewPage6.Controls.AddRange(New Control() {Me.RadPanel18, Me.RadPanel19, Me.RadPanel20})
        Me.pvCreateServer.Controls.AddRange(New Control() {Me.RadPanel22, Me.RadPanel23, Me.RadPanel24})
        Me.settingsDiscordTab.Controls.AddRange(New Control() {Me.RadPanel3, Me.RadPanel4})
        Me.settingsRATTab.Controls.AddRange(New Control() {Me.RadLabel181, Me.ddLanguage, Me.RadLabel182, Me.swPromptOnRatClose, Me.chkRATMinimizeToTray, Me.chkRATTrayPopup, Me.chkRATMinimizeOnClose})
        Me.RadPageView1.Controls.AddRange(New Control() {Me.RadPageViewPage5, Me.RadPageViewPage7, Me.RadPageViewPage8})
        Me.pvSettingsLeftNav.Controls.AddRange(New Control() {Me.RadPageViewPage1, Me.settingsServerConfiguration, Me.pvInstallUpdateServer, Me.RadPageViewPage6, Me.pvCreateServer})
        Me.pvSettingsTopNav.Controls.AddRange(New Control() {Me.settingsServerConnectionTab, Me.settingsLocalServerTab, Me.settingsDiscordTab, Me.settingsRATTab})
        Me.settingsLocalServerTab.Controls.Add(Me.pvSettingsLeftNav)
        Me.settingsServerConfiguration.Controls.Add(Me.RadPageView1)
        'frmSettings
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(920, 760)
        Me.Controls.Add(Me.pvSettingsTopNav)
        Me.Controls.Add(Me.RadCommandBar1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettings"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Settings"
    End Sub

End Class
End Namespace
