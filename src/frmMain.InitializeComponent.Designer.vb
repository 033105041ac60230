Namespace RAT4
Partial Class frmMain
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewImageColumn1 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewImageColumn2 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewImageColumn3 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewImageColumn4 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewImageColumn5 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewImageColumn6 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn17 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn18 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn19 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn20 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn21 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadMenuItem4 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem5 = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItem6 = New Telerik.WinControls.UI.RadMenuItem()
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.menuMainFile = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainExit = New Telerik.WinControls.UI.RadMenuItem()
        Me.mnuMainFileCreateRATInstance = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainClientModeToggle = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.menuMainTools = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainToolsUpdateInventoryImages = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainToolsExternalP = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem2 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.miToolsImportBuffs = New Telerik.WinControls.UI.RadMenuItem()
        Me.miToolsImportConsoleCommands = New Telerik.WinControls.UI.RadMenuItem()
        Me.miToolsImportEntities = New Telerik.WinControls.UI.RadMenuItem()
        Me.miToolsImportItems = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem3 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.miToolsDeleteAllPlayerData = New Telerik.WinControls.UI.RadMenuItem()
        Me.myToolsDeleteAllInGamePlayerData = New Telerik.WinControls.UI.RadMenuItem()
        Me.mnuToolsResetPlayerFlags = New Telerik.WinControls.UI.RadMenuItem()
        Me.miToolsDeleteAllPlayerTeleports = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuToolsClearWebtoken = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem8 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.menuToolsResetWindows = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuToolsCleanDatabase = New Telerik.WinControls.UI.RadMenuItem()
        Me.mnuNewRATInstance = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelp = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpAbout = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpDocs = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpDonate = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpUpdateCheck = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpNews = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpDiscord = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainHelpDebugInfo = New Telerik.WinControls.UI.RadMenuItem()
        Me.mnuiMainHelpToggleDebugMode = New Telerik.WinControls.UI.RadMenuItem()
        Me.mainTabs = New Telerik.WinControls.UI.RadPageView()
        Me.ConsoleView = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnConsoleClear = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.tbConsoleScrollLock = New Telerik.WinControls.UI.RadToggleButton()
        Me.txtRawTelnet = New Telerik.WinControls.UI.RadTextBox()
        Me.cmbConsoleCommands = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnConsoleCommandSend = New Telerik.WinControls.UI.RadButton()
        Me.txtConsoleCommand = New Telerik.WinControls.UI.RadTextBox()
        Me.playersView = New Telerik.WinControls.UI.RadPageViewPage()
        Me.cbPlayersList = New Telerik.WinControls.UI.RadCommandBar()
        Me.CommandBarRowElement2 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.cbStripPlayerFunctions = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarLabel1 = New Telerik.WinControls.UI.CommandBarLabel()
        Me.cbDropDownPlayerFilter = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.CommandBarSeparator4 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.cbPlayerListPagingEnabled = New Telerik.WinControls.UI.CommandBarToggleButton()
        Me.cbPlayerListResetLayout = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarPlayerListLayoutSave = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbsPlayerActions = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.cbPlayerBans = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.cbPlayerMenuBan = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayerMenuUnBan = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayersAdmin = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.cbPlayersMenuAdminAdd = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayersMenuAdminRemove = New Telerik.WinControls.UI.RadMenuItem()
        Me.txtNewAdminLevel = New Telerik.WinControls.UI.CommandBarTextBox()
        Me.CommandBarSeparator2 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.CommandBarSeparator3 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.cbPlayerKillAllZombies = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbPlayerSetGroup = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.radmenuTESTITEM = New Telerik.WinControls.UI.RadMenuItem()
        Me.CommandBarStripElement2 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.cbPlayersBuffList = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.CommandBarDropDownButton2 = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.cbPlayersMenuBuffAdd = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayersMenuBuffRemove = New Telerik.WinControls.UI.RadMenuItem()
        Me.CommandBarStripElement3 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.cbPlayersEntityList = New Telerik.WinControls.UI.CommandBarDropDownList()
        Me.CommandBarDropDownButton3 = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.cbPlayersMenuSpawnEntity = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayersMenuSpawnScouts = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbPlayersMenuSpawnHorde = New Telerik.WinControls.UI.RadMenuItem()
        Me.gridPlayers = New Telerik.WinControls.UI.RadGridView()
        Me.gameChat = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnGameChatClear = New Telerik.WinControls.UI.RadButton()
        Me.txtGameChatInput = New Telerik.WinControls.UI.RadTextBox()
        Me.tbGameChatScrollLock = New Telerik.WinControls.UI.RadToggleButton()
        Me.txtGameChat = New Telerik.WinControls.UI.RadTextBox()
        Me.btnGameChatSend = New Telerik.WinControls.UI.RadButton()
        Me.pvDiscordChat = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.lstDiscordChannels = New Telerik.WinControls.UI.RadListControl()
        Me.gridDiscordChat = New Telerik.WinControls.UI.RadGridView()
        Me.btnDiscordChatSend = New Telerik.WinControls.UI.RadButton()
        Me.txtDiscordChatInput = New Telerik.WinControls.UI.RadTextBox()
        Me.pvTabRatLog = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnRatlogClear = New Telerik.WinControls.UI.RadButton()
        Me.tbRatlogScrollLock = New Telerik.WinControls.UI.RadToggleButton()
        Me.tbShowEventVars = New Telerik.WinControls.UI.RadToggleButton()
        Me.txtRATLog = New Telerik.WinControls.UI.RadTextBox()
        Me.ilMain2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        Me.RadStatusStrip1 = New Telerik.WinControls.UI.RadStatusStrip()
        Me.ilStatusBar = New System.Windows.Forms.ImageList(Me.components)
        Me.lblGameTime = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblCurrentPlayers = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblLastBackup = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblRATLink = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblSBTelnet = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblSBWebAPI = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblSBLocalServer = New Telerik.WinControls.UI.RadLabelElement()
        Me.lblSBDiscord = New Telerik.WinControls.UI.RadLabelElement()
        Me.LineRingWaitingBarIndicatorElement1 = New Telerik.WinControls.UI.LineRingWaitingBarIndicatorElement()
        Me.menuMainFolders = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainFoldersGameData = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainFolderGameServerLogs = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainFolderRATLogs = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem1 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.menuMainFolderRATInstall = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainFoldersRATDB = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuNameTheme = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainThemeRat4Light = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainThemeRat4Dark = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainThemeRat4Dark2 = New Telerik.WinControls.UI.RadMenuItem()
        Me.menuMainThemeRatClassic = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadContextMenuManager1 = New Telerik.WinControls.UI.RadContextMenuManager()
        Me.cntxMenuPlayerList = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.ctxPlayerListCopyText = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem7 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.ctxPlayerListVIewInventory = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListSpawnItems = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListTeleportToPlayer = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem6 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.ctxPlayerListSetGroup = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListDeletePlayerData = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListDeleteRatData = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem5 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.ctxPlayerListDeleteGameData = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListDeletePlayerTeleports = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuSeparatorItem4 = New Telerik.WinControls.UI.RadMenuSeparatorItem()
        Me.ctxPlayerListViewSteamProfile = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListKickPlayer = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListKillPlayer = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListBanUnBan = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListBan = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListUnBan = New Telerik.WinControls.UI.RadMenuItem()
        Me.ctxPlayerListBuffs = New Telerik.WinControls.UI.RadMenuComboItem()
        Me.trayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CommandBarRowElement1 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.cbRATFunctions = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.cbServerConnection = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator1 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.cmdBarMainSettings = New Telerik.WinControls.UI.CommandBarSplitButton()
        Me.radMenuItemSettingsServerConnection = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSettingsLocalServer = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSettingsDiscord = New Telerik.WinControls.UI.RadMenuItem()
        Me.RadMenuItemSettingsRAT = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbarEventItems = New Telerik.WinControls.UI.CommandBarDropDownButton()
        Me.cbarEventItemsGlobalVariables = New Telerik.WinControls.UI.RadMenuItem()
        Me.cbarEventEditor = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarScheduledEvents = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarGroups = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarWebMapDisplay = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarGrabBags = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarServerVoting = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator5 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.cbarStartServer = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarShutdownWindow = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarSeparator6 = New Telerik.WinControls.UI.CommandBarSeparator()
        Me.cbarDiscordConnection = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarInventoryTracker = New Telerik.WinControls.UI.CommandBarButton()
        Me.cbarStripDebug = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.cbarReprocessTelnetData = New Telerik.WinControls.UI.CommandBarButton()
        Me.CommandBarRowElement3 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarRowElement4 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.CommandBarRowElement5 = New Telerik.WinControls.UI.CommandBarRowElement()
        Me.cbarMain = New Telerik.WinControls.UI.RadCommandBar()
        Me.ilMain24x24 = New System.Windows.Forms.ImageList(Me.components)
        Me.VisualStudio2022LightTheme1 = New Telerik.WinControls.Themes.VisualStudio2022LightTheme()
        Me.CommandBarStripElement4 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarStripElement1 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarStripElement5 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.CommandBarStripElement6 = New Telerik.WinControls.UI.CommandBarStripElement()
        Me.toastManager = New Telerik.WinControls.UI.RadToastNotificationManager(Me.components)
        Me.mnuMainDonate = New Telerik.WinControls.UI.RadMenuButtonItem()
        Me.RadMenu2 = New Telerik.WinControls.UI.RadMenu()
        Me.mnuMainRATUpdate = New Telerik.WinControls.UI.RadMenuItem()
        Me.ilMain16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.niMain = New Telerik.WinControls.UI.RadNotifyIcon()
        Me.niMainContext = New Telerik.WinControls.UI.RadContextMenu(Me.components)
        Me.mnuNiShowRAT = New Telerik.WinControls.UI.RadMenuItem()
        Me.mnuNiCloseRAT = New Telerik.WinControls.UI.RadMenuItem()
        CType(Me.mainTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainTabs.SuspendLayout()
        Me.ConsoleView.SuspendLayout()
        CType(Me.btnConsoleClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbConsoleScrollLock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRawTelnet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbConsoleCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConsoleCommandSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsoleCommand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.playersView.SuspendLayout()
        CType(Me.cbPlayersList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridPlayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridPlayers.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gameChat.SuspendLayout()
        CType(Me.btnGameChatClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGameChatInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGameChatScrollLock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGameChat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGameChatSend, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pvDiscordChat.SuspendLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstDiscordChannels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDiscordChat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridDiscordChat.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDiscordChatSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscordChatInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pvTabRatLog.SuspendLayout()
        CType(Me.btnRatlogClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbRatlogScrollLock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbShowEventVars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRATLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctxPlayerListBuffs.ComboBoxElement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbarMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadMenuItem4
        '
        Me.RadMenuItem4.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.RadMenuItem4.Image = CType(resources.GetObject("RadMenuItem4.Image"), System.Drawing.Image)
        Me.RadMenuItem4.Items.AddRange(New Telerik.WinControls.RadItem() {Me.RadMenuItem5, Me.RadMenuItem6})
        Me.RadMenuItem4.Name = "RadMenuItem4"
        Me.RadMenuItem4.Text = "RadMenuItem4"
        '
        'RadMenuItem5
        '
        Me.RadMenuItem5.Name = "RadMenuItem5"
        Me.RadMenuItem5.Text = "RadMenuItem5"
        '
        'RadMenuItem6
        '
        Me.RadMenuItem6.Name = "RadMenuItem6"
        Me.RadMenuItem6.Text = "RadMenuItem6"
        '
        'ilMain
        '
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        Me.ilMain.Images.SetKeyName(0, "GreenLight.png")
        Me.ilMain.Images.SetKeyName(1, "RedLight.png")
        Me.ilMain.Images.SetKeyName(2, "Calendar.png")
        Me.ilMain.Images.SetKeyName(3, "Categories.png")
        Me.ilMain.Images.SetKeyName(4, "Execute.png")
        Me.ilMain.Images.SetKeyName(5, "Gear.png")
        Me.ilMain.Images.SetKeyName(6, "Info.png")
        Me.ilMain.Images.SetKeyName(7, "Server.png")
        Me.ilMain.Images.SetKeyName(8, "ServerExecute.png")
        Me.ilMain.Images.SetKeyName(9, "UserGroup.png")
        Me.ilMain.Images.SetKeyName(10, "PageHeight.png")
        Me.ilMain.Images.SetKeyName(11, "Layout.png")
        Me.ilMain.Images.SetKeyName(12, "LayoutParagraph.png")
        Me.ilMain.Images.SetKeyName(13, "RedLight2.png")
        Me.ilMain.Images.SetKeyName(14, "GreenLight2.png")
        '
        'menuMainFile
        '
        Me.menuMainFile.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainExit, Me.mnuMainFileCreateRATInstance, Me.menuMainClientModeToggle})
        Me.menuMainFile.Name = "menuMainFile"
        Me.menuMainFile.Text = "&File"
        '
        'menuMainExit
        '
        Me.menuMainExit.Image = CType(resources.GetObject("menuMainExit.Image"), System.Drawing.Image)
        Me.menuMainExit.Name = "menuMainExit"
        Me.menuMainExit.Text = "E&xit"
        '
        'mnuMainFileCreateRATInstance
        '
        Me.mnuMainFileCreateRATInstance.Image = CType(resources.GetObject("mnuMainFileCreateRATInstance.Image"), System.Drawing.Image)
        Me.mnuMainFileCreateRATInstance.Name = "mnuMainFileCreateRATInstance"
        Me.mnuMainFileCreateRATInstance.Text = "&Create New RAT Instance"
        Me.mnuMainFileCreateRATInstance.ToolTipText = "Use if you want to create another RAT instance so that you can connect to another" &
    " game server"
        Me.mnuMainFileCreateRATInstance.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'menuMainClientModeToggle
        '
        Me.menuMainClientModeToggle.Name = "menuMainClientModeToggle"
        Me.menuMainClientModeToggle.Text = "&Client Mode"
        Me.menuMainClientModeToggle.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'menuMainTools
        '
        Me.menuMainTools.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainToolsUpdateInventoryImages, Me.menuMainToolsExternalP, Me.RadMenuSeparatorItem2, Me.miToolsImportBuffs, Me.miToolsImportConsoleCommands, Me.miToolsImportEntities, Me.miToolsImportItems, Me.RadMenuSeparatorItem3, Me.miToolsDeleteAllPlayerData, Me.myToolsDeleteAllInGamePlayerData, Me.mnuToolsResetPlayerFlags, Me.miToolsDeleteAllPlayerTeleports, Me.menuToolsClearWebtoken, Me.RadMenuSeparatorItem8, Me.menuToolsResetWindows, Me.menuToolsCleanDatabase, Me.mnuNewRATInstance})
        Me.menuMainTools.Name = "menuMainTools"
        Me.menuMainTools.Text = "&Tools"
        '
        'menuMainToolsUpdateInventoryImages
        '
        Me.menuMainToolsUpdateInventoryImages.Enabled = False
        Me.menuMainToolsUpdateInventoryImages.Image = CType(resources.GetObject("menuMainToolsUpdateInventoryImages.Image"), System.Drawing.Image)
        Me.menuMainToolsUpdateInventoryImages.Name = "menuMainToolsUpdateInventoryImages"
        Me.menuMainToolsUpdateInventoryImages.Text = "Update Inventory Images"
        Me.menuMainToolsUpdateInventoryImages.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'menuMainToolsExternalP
        '
        Me.menuMainToolsExternalP.Image = CType(resources.GetObject("menuMainToolsExternalP.Image"), System.Drawing.Image)
        Me.menuMainToolsExternalP.Name = "menuMainToolsExternalP"
        Me.menuMainToolsExternalP.Text = "View Network Info"
        '
        'RadMenuSeparatorItem2
        '
        Me.RadMenuSeparatorItem2.Name = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.Text = "RadMenuSeparatorItem2"
        Me.RadMenuSeparatorItem2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'miToolsImportBuffs
        '
        Me.miToolsImportBuffs.Image = CType(resources.GetObject("miToolsImportBuffs.Image"), System.Drawing.Image)
        Me.miToolsImportBuffs.Name = "miToolsImportBuffs"
        Me.miToolsImportBuffs.Text = "Import Buffs"
        '
        'miToolsImportConsoleCommands
        '
        Me.miToolsImportConsoleCommands.Image = CType(resources.GetObject("miToolsImportConsoleCommands.Image"), System.Drawing.Image)
        Me.miToolsImportConsoleCommands.Name = "miToolsImportConsoleCommands"
        Me.miToolsImportConsoleCommands.Text = "Import Console Commands"
        '
        'miToolsImportEntities
        '
        Me.miToolsImportEntities.Image = CType(resources.GetObject("miToolsImportEntities.Image"), System.Drawing.Image)
        Me.miToolsImportEntities.Name = "miToolsImportEntities"
        Me.miToolsImportEntities.Text = "Import Entities"
        '
        'miToolsImportItems
        '
        Me.miToolsImportItems.Image = CType(resources.GetObject("miToolsImportItems.Image"), System.Drawing.Image)
        Me.miToolsImportItems.Name = "miToolsImportItems"
        Me.miToolsImportItems.Text = "Import Items"
        '
        'RadMenuSeparatorItem3
        '
        Me.RadMenuSeparatorItem3.Name = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.Text = "RadMenuSeparatorItem3"
        Me.RadMenuSeparatorItem3.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'miToolsDeleteAllPlayerData
        '
        Me.miToolsDeleteAllPlayerData.Image = CType(resources.GetObject("miToolsDeleteAllPlayerData.Image"), System.Drawing.Image)
        Me.miToolsDeleteAllPlayerData.Name = "miToolsDeleteAllPlayerData"
        Me.miToolsDeleteAllPlayerData.Text = "Delete all RAT player data"
        Me.miToolsDeleteAllPlayerData.ToolTipText = "Delete ALL RAT player data"
        '
        'myToolsDeleteAllInGamePlayerData
        '
        Me.myToolsDeleteAllInGamePlayerData.Image = CType(resources.GetObject("myToolsDeleteAllInGamePlayerData.Image"), System.Drawing.Image)
        Me.myToolsDeleteAllInGamePlayerData.Name = "myToolsDeleteAllInGamePlayerData"
        Me.myToolsDeleteAllInGamePlayerData.Text = "Delete all ingame player data"
        Me.myToolsDeleteAllInGamePlayerData.ToolTipText = "This will delete all player data in game, for all players. CAREFUL!"
        '
        'mnuToolsResetPlayerFlags
        '
        Me.mnuToolsResetPlayerFlags.Image = CType(resources.GetObject("mnuToolsResetPlayerFlags.Image"), System.Drawing.Image)
        Me.mnuToolsResetPlayerFlags.Name = "mnuToolsResetPlayerFlags"
        Me.mnuToolsResetPlayerFlags.Text = "Reset Player Country Flags"
        Me.mnuToolsResetPlayerFlags.ToolTipText = "If you are having issues with the player country flags not appearing correctly, u" &
    "se this as it will remove all flags and regerate the list as the online player l" &
    "ist is refreshed."
        '
        'miToolsDeleteAllPlayerTeleports
        '
        Me.miToolsDeleteAllPlayerTeleports.Image = CType(resources.GetObject("miToolsDeleteAllPlayerTeleports.Image"), System.Drawing.Image)
        Me.miToolsDeleteAllPlayerTeleports.Name = "miToolsDeleteAllPlayerTeleports"
        Me.miToolsDeleteAllPlayerTeleports.Text = "Delete All Player Teleports"
        '
        'menuToolsClearWebtoken
        '
        Me.menuToolsClearWebtoken.Name = "menuToolsClearWebtoken"
        Me.menuToolsClearWebtoken.Text = "Clear &Webtoken Data"
        Me.menuToolsClearWebtoken.ToolTipText = "Clicking this will clear all webtoken data from RAT, RAT should auto recreate a " &
    "new token within 2 minutes after performing this action."
        '
        'RadMenuSeparatorItem8
        '
        Me.RadMenuSeparatorItem8.Name = "RadMenuSeparatorItem8"
        Me.RadMenuSeparatorItem8.Text = "RadMenuSeparatorItem8"
        Me.RadMenuSeparatorItem8.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'menuToolsResetWindows
        '
        Me.menuToolsResetWindows.Name = "menuToolsResetWindows"
        Me.menuToolsResetWindows.Text = "Reset RAT Windows to Defaults"
        Me.menuToolsResetWindows.ToolTipText = "If you've changed the size and location of the RAT windows, you can reset them to" &
    " defaults by using this option."
        '
        'menuToolsCleanDatabase
        '
        Me.menuToolsCleanDatabase.Name = "menuToolsCleanDatabase"
        Me.menuToolsCleanDatabase.Text = "C&lean RAT Database"
        Me.menuToolsCleanDatabase.ToolTipText = "This will help decrease the size of your database as well as defragment it.  This" &
    " can only be done while you are NOT connected to any services.  Such as Telnet, D" &
    "iscord, etc."
        '
        'mnuNewRATInstance
        '
        Me.mnuNewRATInstance.Name = "mnuNewRATInstance"
        Me.mnuNewRATInstance.Text = "New RAT &Instance"
        '
        'menuMainHelp
        '
        Me.menuMainHelp.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainHelpAbout, Me.menuMainHelpDocs, Me.menuMainHelpDonate, Me.menuMainHelpUpdateCheck, Me.menuMainHelpNews, Me.menuMainHelpDiscord, Me.menuMainHelpDebugInfo, Me.mnuiMainHelpToggleDebugMode})
        Me.menuMainHelp.Name = "menuMainHelp"
        Me.menuMainHelp.Text = "&Help"
        '
        'menuMainHelpAbout
        '
        Me.menuMainHelpAbout.Image = CType(resources.GetObject("menuMainHelpAbout.Image"), System.Drawing.Image)
        Me.menuMainHelpAbout.Name = "menuMainHelpAbout"
        Me.menuMainHelpAbout.Text = "&About"
        '
        'menuMainHelpDocs
        '
        Me.menuMainHelpDocs.Image = CType(resources.GetObject("menuMainHelpDocs.Image"), System.Drawing.Image)
        Me.menuMainHelpDocs.Name = "menuMainHelpDocs"
        Me.menuMainHelpDocs.Text = "&Documentation"
        '
        'menuMainHelpDonate
        '
        Me.menuMainHelpDonate.Image = CType(resources.GetObject("menuMainHelpDonate.Image"), System.Drawing.Image)
        Me.menuMainHelpDonate.Name = "menuMainHelpDonate"
        Me.menuMainHelpDonate.Text = "&Support RAT"
        '
        'menuMainHelpUpdateCheck
        '
        Me.menuMainHelpUpdateCheck.Image = CType(resources.GetObject("menuMainHelpUpdateCheck.Image"), System.Drawing.Image)
        Me.menuMainHelpUpdateCheck.Name = "menuMainHelpUpdateCheck"
        Me.menuMainHelpUpdateCheck.Text = "&Check for Updates"
        Me.menuMainHelpUpdateCheck.ToolTipText = "Check for RAT Updates"
        '
        'menuMainHelpNews
        '
        Me.menuMainHelpNews.Enabled = False
        Me.menuMainHelpNews.Name = "menuMainHelpNews"
        Me.menuMainHelpNews.Text = "&RAT News"
        Me.menuMainHelpNews.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'menuMainHelpDiscord
        '
        Me.menuMainHelpDiscord.Image = CType(resources.GetObject("menuMainHelpDiscord.Image"), System.Drawing.Image)
        Me.menuMainHelpDiscord.Name = "menuMainHelpDiscord"
        Me.menuMainHelpDiscord.Text = "&Join the RAT Discord Server"
        '
        'menuMainHelpDebugInfo
        '
        Me.menuMainHelpDebugInfo.Enabled = False
        Me.menuMainHelpDebugInfo.Name = "menuMainHelpDebugInfo"
        Me.menuMainHelpDebugInfo.Text = "&Get RAT Debug Information"
        Me.menuMainHelpDebugInfo.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'mnuiMainHelpToggleDebugMode
        '
        Me.mnuiMainHelpToggleDebugMode.Name = "mnuiMainHelpToggleDebugMode"
        Me.mnuiMainHelpToggleDebugMode.Text = "&Enable RAT Debug Mode"
        '
        'mainTabs
        '
        Me.mainTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mainTabs.Controls.Add(Me.ConsoleView)
        Me.mainTabs.Controls.Add(Me.playersView)
        Me.mainTabs.Controls.Add(Me.gameChat)
        Me.mainTabs.Controls.Add(Me.pvDiscordChat)
        Me.mainTabs.Controls.Add(Me.pvTabRatLog)
        Me.mainTabs.DefaultPage = Me.ConsoleView
        Me.mainTabs.ImageList = Me.ilMain2
        Me.mainTabs.Location = New System.Drawing.Point(10, 80)
        Me.mainTabs.Name = "mainTabs"
        Me.mainTabs.SelectedPage = Me.playersView
        Me.mainTabs.Size = New System.Drawing.Size(1138, 765)
        Me.mainTabs.TabIndex = 7
        Me.mainTabs.ThemeName = "VisualStudio2022Light"
        CType(Me.mainTabs.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).ShowItemPinButton = False
        CType(Me.mainTabs.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = CType(-1, Telerik.WinControls.UI.StripViewButtons)
        CType(CType(Me.mainTabs.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement), Telerik.WinControls.UI.RadPageViewElement).ShowItemCloseButton = False
        '
        'ConsoleView
        '
        Me.ConsoleView.Controls.Add(Me.btnConsoleClear)
        Me.ConsoleView.Controls.Add(Me.RadLabel4)
        Me.ConsoleView.Controls.Add(Me.tbConsoleScrollLock)
        Me.ConsoleView.Controls.Add(Me.txtRawTelnet)
        Me.ConsoleView.Controls.Add(Me.cmbConsoleCommands)
        Me.ConsoleView.Controls.Add(Me.btnConsoleCommandSend)
        Me.ConsoleView.Controls.Add(Me.txtConsoleCommand)
        Me.ConsoleView.Image = CType(resources.GetObject("ConsoleView.Image"), System.Drawing.Image)
        Me.ConsoleView.ItemSize = New System.Drawing.SizeF(76.0!, 33.0!)
        Me.ConsoleView.Location = New System.Drawing.Point(6, 39)
        Me.ConsoleView.Name = "ConsoleView"
        Me.ConsoleView.Size = New System.Drawing.Size(1126, 720)
        Me.ConsoleView.Text = "Console"
        '
        'btnConsoleClear
        '
        Me.btnConsoleClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConsoleClear.Image = CType(resources.GetObject("btnConsoleClear.Image"), System.Drawing.Image)
        Me.btnConsoleClear.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnConsoleClear.Location = New System.Drawing.Point(1099, 3)
        Me.btnConsoleClear.Name = "btnConsoleClear"
        Me.btnConsoleClear.Size = New System.Drawing.Size(24, 24)
        Me.btnConsoleClear.TabIndex = 16
        Me.ttMain.SetToolTip(Me.btnConsoleClear, "Clear Console Window")
        '
        'RadLabel4
        '
        Me.RadLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadLabel4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel4.Location = New System.Drawing.Point(252, 687)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(101, 18)
        Me.RadLabel4.TabIndex = 15
        Me.RadLabel4.Text = "Console Command"
        Me.RadLabel4.ThemeName = "VisualStudio2022Light"
        '
        'tbConsoleScrollLock
        '
        Me.tbConsoleScrollLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbConsoleScrollLock.Image = CType(resources.GetObject("tbConsoleScrollLock.Image"), System.Drawing.Image)
        Me.tbConsoleScrollLock.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.tbConsoleScrollLock.Location = New System.Drawing.Point(1065, 3)
        Me.tbConsoleScrollLock.Name = "tbConsoleScrollLock"
        Me.tbConsoleScrollLock.Size = New System.Drawing.Size(28, 24)
        Me.tbConsoleScrollLock.TabIndex = 14
        Me.tbConsoleScrollLock.Text = "Toggle text scrolling"
        Me.tbConsoleScrollLock.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.tbConsoleScrollLock, "Stop text from auto scrolling")
        '
        'txtRawTelnet
        '
        Me.txtRawTelnet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRawTelnet.AutoScroll = True
        Me.txtRawTelnet.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRawTelnet.Location = New System.Drawing.Point(3, 33)
        Me.txtRawTelnet.Multiline = True
        Me.txtRawTelnet.Name = "txtRawTelnet"
        Me.txtRawTelnet.ReadOnly = True
        Me.txtRawTelnet.RootElement.StretchVertically = True
        Me.txtRawTelnet.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRawTelnet.ShowClearButton = True
        Me.txtRawTelnet.Size = New System.Drawing.Size(1120, 640)
        Me.txtRawTelnet.TabIndex = 11
        Me.txtRawTelnet.ThemeName = "VisualStudio2022Light"
        '
        'cmbConsoleCommands
        '
        Me.cmbConsoleCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbConsoleCommands.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbConsoleCommands.DropDownMinSize = New System.Drawing.Size(0, 250)
        Me.cmbConsoleCommands.Location = New System.Drawing.Point(3, 685)
        Me.cmbConsoleCommands.Name = "cmbConsoleCommands"
        Me.cmbConsoleCommands.Size = New System.Drawing.Size(211, 22)
        Me.cmbConsoleCommands.TabIndex = 10
        Me.cmbConsoleCommands.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.cmbConsoleCommands, resources.GetString("cmbConsoleCommands.ToolTip"))
        '
        'btnConsoleCommandSend
        '
        Me.btnConsoleCommandSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConsoleCommandSend.Location = New System.Drawing.Point(1016, 685)
        Me.btnConsoleCommandSend.Name = "btnConsoleCommandSend"
        Me.btnConsoleCommandSend.Size = New System.Drawing.Size(107, 24)
        Me.btnConsoleCommandSend.TabIndex = 8
        Me.btnConsoleCommandSend.Text = "&Send"
        Me.btnConsoleCommandSend.ThemeName = "VisualStudio2022Light"
        '
        'txtConsoleCommand
        '
        Me.txtConsoleCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConsoleCommand.Location = New System.Drawing.Point(359, 685)
        Me.txtConsoleCommand.Name = "txtConsoleCommand"
        Me.txtConsoleCommand.Size = New System.Drawing.Size(650, 22)
        Me.txtConsoleCommand.TabIndex = 7
        Me.txtConsoleCommand.ThemeName = "VisualStudio2022Light"
        '
        'playersView
        '
        Me.playersView.Controls.Add(Me.cbPlayersList)
        Me.playersView.Controls.Add(Me.gridPlayers)
        Me.playersView.Image = CType(resources.GetObject("playersView.Image"), System.Drawing.Image)
        Me.playersView.ItemSize = New System.Drawing.SizeF(71.0!, 33.0!)
        Me.playersView.Location = New System.Drawing.Point(6, 39)
        Me.playersView.Name = "playersView"
        Me.playersView.Size = New System.Drawing.Size(1126, 720)
        Me.playersView.Text = "Players"
        '
        'cbPlayersList
        '
        Me.cbPlayersList.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbPlayersList.ImageList = Me.ilMain
        Me.cbPlayersList.Location = New System.Drawing.Point(0, 0)
        Me.cbPlayersList.Name = "cbPlayersList"
        Me.cbPlayersList.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement2})
        Me.cbPlayersList.Size = New System.Drawing.Size(1126, 30)
        Me.cbPlayersList.TabIndex = 1
        Me.cbPlayersList.ThemeName = "VisualStudio2022Light"
        '
        'CommandBarRowElement2
        '
        Me.CommandBarRowElement2.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement2.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement2.Name = "CommandBarRowElement2"
        Me.CommandBarRowElement2.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.cbStripPlayerFunctions, Me.cbsPlayerActions, Me.CommandBarStripElement2, Me.CommandBarStripElement3})
        Me.CommandBarRowElement2.Text = ""
        Me.CommandBarRowElement2.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement2.UseCompatibleTextRendering = False
        '
        'cbStripPlayerFunctions
        '
        Me.cbStripPlayerFunctions.DisplayName = "Player List Filter"
        Me.cbStripPlayerFunctions.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.CommandBarLabel1, Me.cbDropDownPlayerFilter, Me.CommandBarSeparator4, Me.cbPlayerListPagingEnabled, Me.cbPlayerListResetLayout, Me.cbarPlayerListLayoutSave})
        Me.cbStripPlayerFunctions.Name = "cbStripPlayerFunctions"
        Me.cbStripPlayerFunctions.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        CType(Me.cbStripPlayerFunctions.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'CommandBarLabel1
        '
        Me.CommandBarLabel1.DisplayName = "Show Players"
        Me.CommandBarLabel1.Name = "CommandBarLabel1"
        Me.CommandBarLabel1.Text = "Show Players"
        '
        'cbDropDownPlayerFilter
        '
        Me.cbDropDownPlayerFilter.DisplayName = "Player List Filter"
        Me.cbDropDownPlayerFilter.DropDownAnimationEnabled = True
        Me.cbDropDownPlayerFilter.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem3.Text = "Online"
        RadListDataItem4.Text = "Offline"
        RadListDataItem5.Text = "All"
        Me.cbDropDownPlayerFilter.Items.Add(RadListDataItem3)
        Me.cbDropDownPlayerFilter.Items.Add(RadListDataItem4)
        Me.cbDropDownPlayerFilter.Items.Add(RadListDataItem5)
        Me.cbDropDownPlayerFilter.Name = "cbDropDownPlayerFilter"
        Me.cbDropDownPlayerFilter.Text = ""
        '
        'CommandBarSeparator4
        '
        Me.CommandBarSeparator4.DisplayName = "CommandBarSeparator4"
        Me.CommandBarSeparator4.Name = "CommandBarSeparator4"
        Me.CommandBarSeparator4.VisibleInOverflowMenu = False
        '
        'cbPlayerListPagingEnabled
        '
        Me.cbPlayerListPagingEnabled.DisplayName = "CommandBarToggleButton1"
        Me.cbPlayerListPagingEnabled.Image = CType(resources.GetObject("cbPlayerListPagingEnabled.Image"), System.Drawing.Image)
        Me.cbPlayerListPagingEnabled.ImageIndex = 10
        Me.cbPlayerListPagingEnabled.Name = "cbPlayerListPagingEnabled"
        Me.cbPlayerListPagingEnabled.Text = ""
        Me.cbPlayerListPagingEnabled.ToolTipText = "Player List Paging Enabled"
        '
        'cbPlayerListResetLayout
        '
        Me.cbPlayerListResetLayout.DisplayName = "Reset Player Grid Layout"
        Me.cbPlayerListResetLayout.Image = CType(resources.GetObject("cbPlayerListResetLayout.Image"), System.Drawing.Image)
        Me.cbPlayerListResetLayout.ImageIndex = 12
        Me.cbPlayerListResetLayout.Name = "cbPlayerListResetLayout"
        Me.cbPlayerListResetLayout.Text = ""
        Me.cbPlayerListResetLayout.ToolTipText = "Reset Player Grid Layout"
        '
        'cbarPlayerListLayoutSave
        '
        Me.cbarPlayerListLayoutSave.AccessibleDescription = "Save Player List Layout"
        Me.cbarPlayerListLayoutSave.DisplayName = "Save Player List Layout"
        Me.cbarPlayerListLayoutSave.Image = CType(resources.GetObject("cbarPlayerListLayoutSave.Image"), System.Drawing.Image)
        Me.cbarPlayerListLayoutSave.ImageIndex = 11
        Me.cbarPlayerListLayoutSave.Name = "cbarPlayerListLayoutSave"
        Me.cbarPlayerListLayoutSave.Text = ""
        Me.cbarPlayerListLayoutSave.ToolTipText = "Save Player List Layout"
        '
        'cbsPlayerActions
        '
        Me.cbsPlayerActions.DisplayName = "Selected Player Functions"
        Me.cbsPlayerActions.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.cbPlayerBans, Me.cbPlayersAdmin, Me.txtNewAdminLevel, Me.CommandBarSeparator2, Me.CommandBarSeparator3, Me.cbPlayerKillAllZombies, Me.cbPlayerSetGroup})
        Me.cbsPlayerActions.Name = "cbsPlayerActions"
        Me.cbsPlayerActions.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        CType(Me.cbsPlayerActions.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbPlayerBans
        '
        Me.cbPlayerBans.DisplayName = "Player Bans"
        Me.cbPlayerBans.Image = CType(resources.GetObject("cbPlayerBans.Image"), System.Drawing.Image)
        Me.cbPlayerBans.Items.AddRange(New Telerik.WinControls.RadItem() {Me.cbPlayerMenuBan, Me.cbPlayerMenuUnBan})
        Me.cbPlayerBans.Name = "cbPlayerBans"
        Me.cbPlayerBans.Text = "CommandBarDropDownButton4"
        Me.cbPlayerBans.ToolTipText = "Add/Remove Ban for Selected Player"
        Me.cbPlayerBans.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbPlayerMenuBan
        '
        Me.cbPlayerMenuBan.Image = CType(resources.GetObject("cbPlayerMenuBan.Image"), System.Drawing.Image)
        Me.cbPlayerMenuBan.Name = "cbPlayerMenuBan"
        Me.cbPlayerMenuBan.Text = "Ban"
        Me.cbPlayerMenuBan.ToolTipText = "Ban Selected Player"
        '
        'cbPlayerMenuUnBan
        '
        Me.cbPlayerMenuUnBan.Image = CType(resources.GetObject("cbPlayerMenuUnBan.Image"), System.Drawing.Image)
        Me.cbPlayerMenuUnBan.Name = "cbPlayerMenuUnBan"
        Me.cbPlayerMenuUnBan.Text = "Unban"
        Me.cbPlayerMenuUnBan.ToolTipText = "Unban Selected Player"
        '
        'cbPlayersAdmin
        '
        Me.cbPlayersAdmin.DisplayName = "Player Admin Level"
        Me.cbPlayersAdmin.Image = CType(resources.GetObject("cbPlayersAdmin.Image"), System.Drawing.Image)
        Me.cbPlayersAdmin.Items.AddRange(New Telerik.WinControls.RadItem() {Me.cbPlayersMenuAdminAdd, Me.cbPlayersMenuAdminRemove})
        Me.cbPlayersAdmin.Name = "cbPlayersAdmin"
        Me.cbPlayersAdmin.Text = "Add/Remove Admin"
        Me.cbPlayersAdmin.ToolTipText = "Add or Remove Selected Player Admin Level"
        '
        'cbPlayersMenuAdminAdd
        '
        Me.cbPlayersMenuAdminAdd.Image = CType(resources.GetObject("cbPlayersMenuAdminAdd.Image"), System.Drawing.Image)
        Me.cbPlayersMenuAdminAdd.Name = "cbPlayersMenuAdminAdd"
        Me.cbPlayersMenuAdminAdd.Text = "Set Admin Level"
        '
        'cbPlayersMenuAdminRemove
        '
        Me.cbPlayersMenuAdminRemove.Image = CType(resources.GetObject("cbPlayersMenuAdminRemove.Image"), System.Drawing.Image)
        Me.cbPlayersMenuAdminRemove.Name = "cbPlayersMenuAdminRemove"
        Me.cbPlayersMenuAdminRemove.Text = "Remove Admin Level"
        '
        'txtNewAdminLevel
        '
        Me.txtNewAdminLevel.Name = "txtNewAdminLevel"
        Me.txtNewAdminLevel.Text = "1000"
        '
        'CommandBarSeparator2
        '
        Me.CommandBarSeparator2.DisplayName = "CommandBarSeparator2"
        Me.CommandBarSeparator2.Name = "CommandBarSeparator2"
        Me.CommandBarSeparator2.VisibleInOverflowMenu = False
        '
        'CommandBarSeparator3
        '
        Me.CommandBarSeparator3.DisplayName = "CommandBarSeparator3"
        Me.CommandBarSeparator3.Name = "CommandBarSeparator3"
        Me.CommandBarSeparator3.VisibleInOverflowMenu = False
        '
        'cbPlayerKillAllZombies
        '
        Me.cbPlayerKillAllZombies.DisplayName = "Kill All Zombies"
        Me.cbPlayerKillAllZombies.Image = CType(resources.GetObject("cbPlayerKillAllZombies.Image"), System.Drawing.Image)
        Me.cbPlayerKillAllZombies.Name = "cbPlayerKillAllZombies"
        Me.cbPlayerKillAllZombies.Text = "Kill all zombies"
        Me.cbPlayerKillAllZombies.ToolTipText = "Kill All Spawned Zombies"
        '
        'cbPlayerSetGroup
        '
        Me.cbPlayerSetGroup.DisplayName = "CommandBarDropDownButton1"
        Me.cbPlayerSetGroup.Image = CType(resources.GetObject("cbPlayerSetGroup.Image"), System.Drawing.Image)
        Me.cbPlayerSetGroup.ImageIndex = 9
        Me.cbPlayerSetGroup.Items.AddRange(New Telerik.WinControls.RadItem() {Me.radmenuTESTITEM})
        Me.cbPlayerSetGroup.Name = "cbPlayerSetGroup"
        Me.cbPlayerSetGroup.Text = "CommandBarDropDownButton1"
        Me.cbPlayerSetGroup.ToolTipText = "Set Player Group"
        Me.cbPlayerSetGroup.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'radmenuTESTITEM
        '
        Me.radmenuTESTITEM.Name = "radmenuTESTITEM"
        Me.radmenuTESTITEM.Text = "radmenuTESTITEM"
        '
        'CommandBarStripElement2
        '
        Me.CommandBarStripElement2.DisplayName = "Item Spawner"
        Me.CommandBarStripElement2.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.cbPlayersBuffList, Me.CommandBarDropDownButton2})
        Me.CommandBarStripElement2.Name = "CommandBarStripElement2"
        Me.CommandBarStripElement2.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        CType(Me.CommandBarStripElement2.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbPlayersBuffList
        '
        Me.cbPlayersBuffList.AutoEllipsis = True
        Me.cbPlayersBuffList.AutoSize = True
        Me.cbPlayersBuffList.DisplayName = "CommandBarDropDownList1"
        Me.cbPlayersBuffList.DropDownAnimationEnabled = True
        Me.cbPlayersBuffList.DropDownHeight = 175
        Me.cbPlayersBuffList.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbPlayersBuffList.MinSize = New System.Drawing.Size(165, 22)
        Me.cbPlayersBuffList.Name = "cbPlayersBuffList"
        Me.cbPlayersBuffList.Text = ""
        '
        'CommandBarDropDownButton2
        '
        Me.CommandBarDropDownButton2.DisplayName = "Add/Remove Buff"
        Me.CommandBarDropDownButton2.Image = CType(resources.GetObject("CommandBarDropDownButton2.Image"), System.Drawing.Image)
        Me.CommandBarDropDownButton2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.cbPlayersMenuBuffAdd, Me.cbPlayersMenuBuffRemove})
        Me.CommandBarDropDownButton2.Name = "CommandBarDropDownButton2"
        Me.CommandBarDropDownButton2.Text = "Add/Remove Buff"
        Me.CommandBarDropDownButton2.ToolTipText = "Add/Remove Buff on Selected Player"
        '
        'cbPlayersMenuBuffAdd
        '
        Me.cbPlayersMenuBuffAdd.Image = CType(resources.GetObject("cbPlayersMenuBuffAdd.Image"), System.Drawing.Image)
        Me.cbPlayersMenuBuffAdd.Name = "cbPlayersMenuBuffAdd"
        Me.cbPlayersMenuBuffAdd.Text = "Add Buff"
        Me.cbPlayersMenuBuffAdd.ToolTipText = "Add Selected Buff to Player"
        '
        'cbPlayersMenuBuffRemove
        '
        Me.cbPlayersMenuBuffRemove.Image = CType(resources.GetObject("cbPlayersMenuBuffRemove.Image"), System.Drawing.Image)
        Me.cbPlayersMenuBuffRemove.Name = "cbPlayersMenuBuffRemove"
        Me.cbPlayersMenuBuffRemove.Text = "Remove Buff"
        Me.cbPlayersMenuBuffRemove.ToolTipText = "Remove Selected Buff from Player"
        '
        'CommandBarStripElement3
        '
        Me.CommandBarStripElement3.DisplayName = "Entity Spawner"
        Me.CommandBarStripElement3.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.cbPlayersEntityList, Me.CommandBarDropDownButton3})
        Me.CommandBarStripElement3.Name = "CommandBarStripElement3"
        Me.CommandBarStripElement3.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        CType(Me.CommandBarStripElement3.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbPlayersEntityList
        '
        Me.cbPlayersEntityList.DisplayName = "Spawn Entity List"
        Me.cbPlayersEntityList.DropDownAnimationEnabled = True
        Me.cbPlayersEntityList.DropDownHeight = 175
        Me.cbPlayersEntityList.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cbPlayersEntityList.MinSize = New System.Drawing.Size(165, 22)
        Me.cbPlayersEntityList.Name = "cbPlayersEntityList"
        Me.cbPlayersEntityList.Text = ""
        '
        'CommandBarDropDownButton3
        '
        Me.CommandBarDropDownButton3.DisplayName = "CommandBarDropDownButton3"
        Me.CommandBarDropDownButton3.Image = CType(resources.GetObject("CommandBarDropDownButton3.Image"), System.Drawing.Image)
        Me.CommandBarDropDownButton3.Items.AddRange(New Telerik.WinControls.RadItem() {Me.cbPlayersMenuSpawnEntity, Me.cbPlayersMenuSpawnScouts, Me.cbPlayersMenuSpawnHorde})
        Me.CommandBarDropDownButton3.Name = "CommandBarDropDownButton3"
        Me.CommandBarDropDownButton3.Text = ""
        Me.CommandBarDropDownButton3.ToolTipText = "Spawn Entities / Zombie Scouts"
        '
        'cbPlayersMenuSpawnEntity
        '
        Me.cbPlayersMenuSpawnEntity.Name = "cbPlayersMenuSpawnEntity"
        Me.cbPlayersMenuSpawnEntity.Text = "Spawn Selected Entity"
        Me.cbPlayersMenuSpawnEntity.ToolTipText = "Spawn the selected entiry near the selected player"
        '
        'cbPlayersMenuSpawnScouts
        '
        Me.cbPlayersMenuSpawnScouts.Name = "cbPlayersMenuSpawnScouts"
        Me.cbPlayersMenuSpawnScouts.Text = "Spawn Scouts"
        Me.cbPlayersMenuSpawnScouts.ToolTipText = "Spawn scouts near the selected player"
        '
        'cbPlayersMenuSpawnHorde
        '
        Me.cbPlayersMenuSpawnHorde.Enabled = False
        Me.cbPlayersMenuSpawnHorde.Name = "cbPlayersMenuSpawnHorde"
        Me.cbPlayersMenuSpawnHorde.Text = "Spawn Horde"
        Me.cbPlayersMenuSpawnHorde.ToolTipText = "Spawn a horde near the selected player"
        '
        'gridPlayers
        '
        Me.gridPlayers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridPlayers.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.gridPlayers.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke
        Me.gridPlayers.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridPlayers.EnableCustomFiltering = True
        Me.gridPlayers.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.gridPlayers.ForeColor = System.Drawing.Color.Black
        Me.gridPlayers.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.gridPlayers.Location = New System.Drawing.Point(3, 36)
        '
        'gridPlayers.MasterTemplate
        '
        Me.gridPlayers.MasterTemplate.AllowAddNewRow = False
        Me.gridPlayers.MasterTemplate.AllowCellContextMenu = False
        Me.gridPlayers.MasterTemplate.AllowDeleteRow = False
        Me.gridPlayers.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.EnableExpressionEditor = False
        GridViewTextBoxColumn1.HeaderText = "Name"
        GridViewTextBoxColumn1.MinWidth = 150
        GridViewTextBoxColumn1.Name = "playerName"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn1.Width = 331
        GridViewTextBoxColumn2.EnableExpressionEditor = False
        GridViewTextBoxColumn2.HeaderText = "Status"
        GridViewTextBoxColumn2.MaxWidth = 75
        GridViewTextBoxColumn2.MinWidth = 50
        GridViewTextBoxColumn2.Name = "status"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 75
        GridViewImageColumn1.AllowResize = False
        GridViewImageColumn1.EnableExpressionEditor = False
        GridViewImageColumn1.HeaderText = "Country"
        GridViewImageColumn1.ImageLayout = System.Windows.Forms.ImageLayout.Zoom
        GridViewImageColumn1.MaxWidth = 50
        GridViewImageColumn1.MinWidth = 50
        GridViewImageColumn1.Name = "countryFlag"
        GridViewImageColumn1.StretchVertically = False
        GridViewImageColumn2.FieldName = "playerId"
        GridViewImageColumn2.HeaderImage = CType(resources.GetObject("GridViewImageColumn2.HeaderImage"), System.Drawing.Image)
        GridViewImageColumn2.HeaderText = ""
        GridViewImageColumn2.MaxWidth = 28
        GridViewImageColumn2.MinWidth = 28
        GridViewImageColumn2.Name = "playerId"
        GridViewImageColumn2.StretchVertically = False
        GridViewImageColumn2.Width = 28
        GridViewImageColumn3.HeaderImage = CType(resources.GetObject("GridViewImageColumn3.HeaderImage"), System.Drawing.Image)
        GridViewImageColumn3.HeaderText = ""
        GridViewImageColumn3.MaxWidth = 28
        GridViewImageColumn3.MinWidth = 28
        GridViewImageColumn3.Name = "crossId"
        GridViewImageColumn3.StretchVertically = False
        GridViewImageColumn3.Width = 28
        GridViewImageColumn4.HeaderImage = CType(resources.GetObject("GridViewImageColumn4.HeaderImage"), System.Drawing.Image)
        GridViewImageColumn4.HeaderText = ""
        GridViewImageColumn4.MaxWidth = 28
        GridViewImageColumn4.MinWidth = 28
        GridViewImageColumn4.Name = "steamId"
        GridViewImageColumn4.StretchVertically = False
        GridViewImageColumn4.Width = 28
        GridViewImageColumn5.HeaderImage = CType(resources.GetObject("GridViewImageColumn5.HeaderImage"), System.Drawing.Image)
        GridViewImageColumn5.HeaderText = ""
        GridViewImageColumn5.MaxWidth = 28
        GridViewImageColumn5.MinWidth = 28
        GridViewImageColumn5.Name = "xblId"
        GridViewImageColumn5.StretchVertically = False
        GridViewImageColumn5.Width = 28
        GridViewImageColumn6.AllowResize = False
        GridViewImageColumn6.HeaderImage = CType(resources.GetObject("GridViewImageColumn6.HeaderImage"), System.Drawing.Image)
        GridViewImageColumn6.HeaderText = ""
        GridViewImageColumn6.MaxWidth = 28
        GridViewImageColumn6.MinWidth = 28
        GridViewImageColumn6.Name = "discordID"
        GridViewImageColumn6.StretchVertically = False
        GridViewImageColumn6.Width = 28
        GridViewTextBoxColumn4.EnableExpressionEditor = False
        GridViewTextBoxColumn4.HeaderText = "IP"
        GridViewTextBoxColumn4.MaxWidth = 90
        GridViewTextBoxColumn4.MinWidth = 90
        GridViewTextBoxColumn4.Name = "ip"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.Width = 90
        GridViewTextBoxColumn5.AllowFiltering = False
        GridViewTextBoxColumn5.DataType = GetType(Integer)
        GridViewTextBoxColumn5.EnableExpressionEditor = False
        GridViewTextBoxColumn5.HeaderText = "Ping"
        GridViewTextBoxColumn5.MaxWidth = 40
        GridViewTextBoxColumn5.MinWidth = 40
        GridViewTextBoxColumn5.Name = "ping"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn5.Width = 40
        GridViewTextBoxColumn6.HeaderText = "Group"
        GridViewTextBoxColumn6.MaxWidth = 125
        GridViewTextBoxColumn6.MinWidth = 10
        GridViewTextBoxColumn6.Name = "groupName"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.Width = 125
        GridViewTextBoxColumn7.AllowFiltering = False
        GridViewTextBoxColumn7.DataType = GetType(Integer)
        GridViewTextBoxColumn7.EnableExpressionEditor = False
        GridViewTextBoxColumn7.HeaderText = "ALevel"
        GridViewTextBoxColumn7.MaxWidth = 40
        GridViewTextBoxColumn7.MinWidth = 40
        GridViewTextBoxColumn7.Name = "adminLevel"
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn7.Width = 40
        GridViewTextBoxColumn8.AllowFiltering = False
        GridViewTextBoxColumn8.DataType = GetType(Integer)
        GridViewTextBoxColumn8.EnableExpressionEditor = False
        GridViewTextBoxColumn8.HeaderText = "Level"
        GridViewTextBoxColumn8.MaxWidth = 40
        GridViewTextBoxColumn8.MinWidth = 40
        GridViewTextBoxColumn8.Name = "level"
        GridViewTextBoxColumn8.ReadOnly = True
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn8.Width = 40
        GridViewTextBoxColumn9.AllowFiltering = False
        GridViewTextBoxColumn9.DataType = GetType(Integer)
        GridViewTextBoxColumn9.EnableExpressionEditor = False
        GridViewTextBoxColumn9.HeaderText = "GS"
        GridViewTextBoxColumn9.IsVisible = False
        GridViewTextBoxColumn9.MaxWidth = 40
        GridViewTextBoxColumn9.MinWidth = 40
        GridViewTextBoxColumn9.Name = "gameStage"
        GridViewTextBoxColumn9.ReadOnly = True
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn9.VisibleInColumnChooser = False
        GridViewTextBoxColumn9.Width = 40
        GridViewTextBoxColumn10.AllowFiltering = False
        GridViewTextBoxColumn10.DataType = GetType(Integer)
        GridViewTextBoxColumn10.EnableExpressionEditor = False
        GridViewTextBoxColumn10.HeaderText = "Health"
        GridViewTextBoxColumn10.MaxWidth = 40
        GridViewTextBoxColumn10.MinWidth = 40
        GridViewTextBoxColumn10.Name = "health"
        GridViewTextBoxColumn10.ReadOnly = True
        GridViewTextBoxColumn10.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn10.Width = 40
        GridViewTextBoxColumn11.AllowFiltering = False
        GridViewTextBoxColumn11.DataType = GetType(Integer)
        GridViewTextBoxColumn11.EnableExpressionEditor = False
        GridViewTextBoxColumn11.HeaderText = "Deaths"
        GridViewTextBoxColumn11.MaxWidth = 50
        GridViewTextBoxColumn11.MinWidth = 50
        GridViewTextBoxColumn11.Name = "deaths"
        GridViewTextBoxColumn11.ReadOnly = True
        GridViewTextBoxColumn11.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn12.AllowFiltering = False
        GridViewTextBoxColumn12.DataType = GetType(Integer)
        GridViewTextBoxColumn12.EnableExpressionEditor = False
        GridViewTextBoxColumn12.HeaderText = "Z-Kills"
        GridViewTextBoxColumn12.MaxWidth = 40
        GridViewTextBoxColumn12.MinWidth = 40
        GridViewTextBoxColumn12.Name = "zKills"
        GridViewTextBoxColumn12.ReadOnly = True
        GridViewTextBoxColumn12.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn12.Width = 40
        GridViewTextBoxColumn13.AllowFiltering = False
        GridViewTextBoxColumn13.DataType = GetType(Integer)
        GridViewTextBoxColumn13.EnableExpressionEditor = False
        GridViewTextBoxColumn13.HeaderText = "PKs"
        GridViewTextBoxColumn13.IsVisible = False
        GridViewTextBoxColumn13.MaxWidth = 40
        GridViewTextBoxColumn13.MinWidth = 40
        GridViewTextBoxColumn13.Name = "pks"
        GridViewTextBoxColumn13.ReadOnly = True
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn13.Width = 40
        GridViewTextBoxColumn14.AllowFiltering = False
        GridViewTextBoxColumn14.DataType = GetType(Integer)
        GridViewTextBoxColumn14.EnableExpressionEditor = False
        GridViewTextBoxColumn14.HeaderText = "Score"
        GridViewTextBoxColumn14.IsVisible = False
        GridViewTextBoxColumn14.MaxWidth = 40
        GridViewTextBoxColumn14.MinWidth = 40
        GridViewTextBoxColumn14.Name = "score"
        GridViewTextBoxColumn14.ReadOnly = True
        GridViewTextBoxColumn14.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn14.Width = 40
        GridViewTextBoxColumn15.AllowFiltering = False
        GridViewTextBoxColumn15.DataType = GetType(Integer)
        GridViewTextBoxColumn15.HeaderText = "Currency"
        GridViewTextBoxColumn15.MaxWidth = 75
        GridViewTextBoxColumn15.Name = "currency"
        GridViewTextBoxColumn15.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn15.Width = 75
        GridViewTextBoxColumn16.EnableExpressionEditor = False
        GridViewTextBoxColumn16.HeaderText = "Position"
        GridViewTextBoxColumn16.IsVisible = False
        GridViewTextBoxColumn16.MaxWidth = 90
        GridViewTextBoxColumn16.MinWidth = 90
        GridViewTextBoxColumn16.Name = "pos"
        GridViewTextBoxColumn16.ReadOnly = True
        GridViewTextBoxColumn16.Width = 90
        GridViewTextBoxColumn17.DataType = GetType(Date)
        GridViewTextBoxColumn17.EnableExpressionEditor = False
        GridViewTextBoxColumn17.HeaderText = "Last Seen"
        GridViewTextBoxColumn17.IsVisible = False
        GridViewTextBoxColumn17.MinWidth = 60
        GridViewTextBoxColumn17.Name = "lastSeen"
        GridViewTextBoxColumn17.ReadOnly = True
        GridViewTextBoxColumn17.Width = 385
        Me.gridPlayers.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewImageColumn1, GridViewImageColumn2, GridViewImageColumn3, GridViewImageColumn4, GridViewImageColumn5, GridViewImageColumn6, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10, GridViewTextBoxColumn11, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14, GridViewTextBoxColumn15, GridViewTextBoxColumn16, GridViewTextBoxColumn17})
        Me.gridPlayers.MasterTemplate.EnableAlternatingRowColor = True
        Me.gridPlayers.MasterTemplate.EnableCustomFiltering = True
        Me.gridPlayers.MasterTemplate.EnableFiltering = True
        Me.gridPlayers.MasterTemplate.EnablePaging = True
        Me.gridPlayers.MasterTemplate.PageSize = 25
        Me.gridPlayers.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "playerName"
        Me.gridPlayers.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.gridPlayers.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridPlayers.Name = "gridPlayers"
        Me.RadContextMenuManager1.SetRadContextMenu(Me.gridPlayers, Me.cntxMenuPlayerList)
        Me.gridPlayers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gridPlayers.Size = New System.Drawing.Size(1120, 681)
        Me.gridPlayers.TabIndex = 0
        Me.gridPlayers.ThemeName = "VisualStudio2022Light"
        '
        'gameChat
        '
        Me.gameChat.Controls.Add(Me.btnGameChatClear)
        Me.gameChat.Controls.Add(Me.txtGameChatInput)
        Me.gameChat.Controls.Add(Me.tbGameChatScrollLock)
        Me.gameChat.Controls.Add(Me.txtGameChat)
        Me.gameChat.Controls.Add(Me.btnGameChatSend)
        Me.gameChat.Image = CType(resources.GetObject("gameChat.Image"), System.Drawing.Image)
        Me.gameChat.ItemSize = New System.Drawing.SizeF(93.0!, 33.0!)
        Me.gameChat.Location = New System.Drawing.Point(6, 39)
        Me.gameChat.Name = "gameChat"
        Me.gameChat.Size = New System.Drawing.Size(1126, 720)
        Me.gameChat.Text = "Game Chat"
        '
        'btnGameChatClear
        '
        Me.btnGameChatClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGameChatClear.Image = CType(resources.GetObject("btnGameChatClear.Image"), System.Drawing.Image)
        Me.btnGameChatClear.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnGameChatClear.Location = New System.Drawing.Point(1098, 0)
        Me.btnGameChatClear.Name = "btnGameChatClear"
        Me.btnGameChatClear.Size = New System.Drawing.Size(24, 24)
        Me.btnGameChatClear.TabIndex = 22
        Me.ttMain.SetToolTip(Me.btnGameChatClear, "Clear Game Chat Window")
        '
        'txtGameChatInput
        '
        Me.txtGameChatInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGameChatInput.Location = New System.Drawing.Point(4, 716)
        Me.txtGameChatInput.Name = "txtGameChatInput"
        Me.txtGameChatInput.Size = New System.Drawing.Size(1005, 0)
        Me.txtGameChatInput.TabIndex = 12
        Me.txtGameChatInput.ThemeName = "VisualStudio2022Light"
        '
        'tbGameChatScrollLock
        '
        Me.tbGameChatScrollLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbGameChatScrollLock.Image = CType(resources.GetObject("tbGameChatScrollLock.Image"), System.Drawing.Image)
        Me.tbGameChatScrollLock.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.tbGameChatScrollLock.Location = New System.Drawing.Point(1064, 0)
        Me.tbGameChatScrollLock.Name = "tbGameChatScrollLock"
        Me.tbGameChatScrollLock.Size = New System.Drawing.Size(28, 24)
        Me.tbGameChatScrollLock.TabIndex = 21
        Me.tbGameChatScrollLock.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.tbGameChatScrollLock, "Stop text from auto scrolling")
        '
        'txtGameChat
        '
        Me.txtGameChat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGameChat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGameChat.Location = New System.Drawing.Point(4, 28)
        Me.txtGameChat.Multiline = True
        Me.txtGameChat.Name = "txtGameChat"
        Me.txtGameChat.ReadOnly = True
        Me.txtGameChat.RootElement.StretchVertically = True
        Me.txtGameChat.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtGameChat.ShowClearButton = True
        Me.txtGameChat.Size = New System.Drawing.Size(1118, 660)
        Me.txtGameChat.TabIndex = 14
        Me.txtGameChat.ThemeName = "VisualStudio2022Light"
        '
        'btnGameChatSend
        '
        Me.btnGameChatSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGameChatSend.Location = New System.Drawing.Point(1015, 694)
        Me.btnGameChatSend.Name = "btnGameChatSend"
        Me.btnGameChatSend.Size = New System.Drawing.Size(107, 24)
        Me.btnGameChatSend.TabIndex = 13
        Me.btnGameChatSend.Text = "&Send"
        Me.btnGameChatSend.ThemeName = "VisualStudio2022Light"
        '
        'pvDiscordChat
        '
        Me.pvDiscordChat.Controls.Add(Me.RadLabel1)
        Me.pvDiscordChat.Controls.Add(Me.RadLabel2)
        Me.pvDiscordChat.Controls.Add(Me.lstDiscordChannels)
        Me.pvDiscordChat.Controls.Add(Me.gridDiscordChat)
        Me.pvDiscordChat.Controls.Add(Me.btnDiscordChatSend)
        Me.pvDiscordChat.Controls.Add(Me.txtDiscordChatInput)
        Me.pvDiscordChat.Image = CType(resources.GetObject("pvDiscordChat.Image"), System.Drawing.Image)
        Me.pvDiscordChat.ItemSize = New System.Drawing.SizeF(98.0!, 33.0!)
        Me.pvDiscordChat.Location = New System.Drawing.Point(6, 39)
        Me.pvDiscordChat.Name = "pvDiscordChat"
        Me.pvDiscordChat.Size = New System.Drawing.Size(1126, 720)
        Me.pvDiscordChat.Text = "Discord Chat"
        '
        'RadLabel1
        '
        Me.RadLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(280, 696)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(53, 18)
        Me.RadLabel1.TabIndex = 23
        Me.RadLabel1.Text = "Chat Text"
        Me.RadLabel1.ThemeName = "VisualStudio2022Light"
        '
        'RadLabel2
        '
        Me.RadLabel2.AutoSize = False
        Me.RadLabel2.Location = New System.Drawing.Point(4, 5)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(231, 18)
        Me.RadLabel2.TabIndex = 22
        Me.RadLabel2.Text = "Channels"
        Me.RadLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.RadLabel2.ThemeName = "VisualStudio2022Light"
        '
        'lstDiscordChannels
        '
        Me.lstDiscordChannels.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstDiscordChannels.DisplayMember = "Value"
        Me.lstDiscordChannels.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDiscordChannels.ItemHeight = 22
        Me.lstDiscordChannels.Location = New System.Drawing.Point(4, 29)
        Me.lstDiscordChannels.Name = "lstDiscordChannels"
        Me.lstDiscordChannels.Size = New System.Drawing.Size(231, 661)
        Me.lstDiscordChannels.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None
        Me.lstDiscordChannels.TabIndex = 21
        Me.lstDiscordChannels.ThemeName = "VisualStudio2022Light"
        Me.lstDiscordChannels.ValueMember = "Key"
        '
        'gridDiscordChat
        '
        Me.gridDiscordChat.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridDiscordChat.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.gridDiscordChat.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridDiscordChat.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gridDiscordChat.ForeColor = System.Drawing.Color.Black
        Me.gridDiscordChat.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.gridDiscordChat.Location = New System.Drawing.Point(241, 3)
        '
        'gridDiscordChat.MasterTemplate
        '
        Me.gridDiscordChat.MasterTemplate.AllowAddNewRow = False
        Me.gridDiscordChat.MasterTemplate.AllowDeleteRow = False
        Me.gridDiscordChat.MasterTemplate.AllowDragToGroup = False
        Me.gridDiscordChat.MasterTemplate.AllowEditRow = False
        Me.gridDiscordChat.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn18.EnableExpressionEditor = False
        GridViewTextBoxColumn18.FieldName = "channel_id"
        GridViewTextBoxColumn18.HeaderText = "Channel ID"
        GridViewTextBoxColumn18.IsVisible = False
        GridViewTextBoxColumn18.Name = "channel_id"
        GridViewTextBoxColumn18.ReadOnly = True
        GridViewTextBoxColumn18.VisibleInColumnChooser = False
        GridViewTextBoxColumn18.Width = 48
        GridViewTextBoxColumn19.EnableExpressionEditor = False
        GridViewTextBoxColumn19.FieldName = "time_stamp"
        GridViewTextBoxColumn19.HeaderText = "Time Stamp"
        GridViewTextBoxColumn19.MaxWidth = 200
        GridViewTextBoxColumn19.Name = "time_stamp"
        GridViewTextBoxColumn19.ReadOnly = True
        GridViewTextBoxColumn19.Width = 130
        GridViewTextBoxColumn20.EnableExpressionEditor = False
        GridViewTextBoxColumn20.FieldName = "chat_name"
        GridViewTextBoxColumn20.HeaderText = "Name"
        GridViewTextBoxColumn20.MaxWidth = 150
        GridViewTextBoxColumn20.Name = "chat_name"
        GridViewTextBoxColumn20.Width = 44
        GridViewTextBoxColumn21.AllowFiltering = False
        GridViewTextBoxColumn21.EnableExpressionEditor = False
        GridViewTextBoxColumn21.FieldName = "chat_text"
        GridViewTextBoxColumn21.HeaderText = "Content"
        GridViewTextBoxColumn21.Name = "chat_text"
        GridViewTextBoxColumn21.ReadOnly = True
        GridViewTextBoxColumn21.Width = 711
        Me.gridDiscordChat.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn18, GridViewTextBoxColumn19, GridViewTextBoxColumn20, GridViewTextBoxColumn21})
        Me.gridDiscordChat.MasterTemplate.EnableAlternatingRowColor = True
        Me.gridDiscordChat.MasterTemplate.EnableGrouping = False
        Me.gridDiscordChat.MasterTemplate.PageSize = 25
        Me.gridDiscordChat.MasterTemplate.SelectionMode = Telerik.WinControls.UI.GridViewSelectionMode.FullRowSelect
        Me.gridDiscordChat.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridDiscordChat.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.gridDiscordChat.Name = "gridDiscordChat"
        Me.gridDiscordChat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gridDiscordChat.ShowGroupPanelScrollbars = False
        Me.gridDiscordChat.Size = New System.Drawing.Size(882, 687)
        Me.gridDiscordChat.TabIndex = 20
        Me.gridDiscordChat.ThemeName = "VisualStudio2022Light"
        '
        'btnDiscordChatSend
        '
        Me.btnDiscordChatSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDiscordChatSend.Location = New System.Drawing.Point(1015, 694)
        Me.btnDiscordChatSend.Name = "btnDiscordChatSend"
        Me.btnDiscordChatSend.Size = New System.Drawing.Size(107, 24)
        Me.btnDiscordChatSend.TabIndex = 16
        Me.btnDiscordChatSend.Text = "&Send"
        Me.btnDiscordChatSend.ThemeName = "VisualStudio2022Light"
        '
        'txtDiscordChatInput
        '
        Me.txtDiscordChatInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDiscordChatInput.Location = New System.Drawing.Point(300, 716)
        Me.txtDiscordChatInput.Name = "txtDiscordChatInput"
        Me.txtDiscordChatInput.Size = New System.Drawing.Size(709, 0)
        Me.txtDiscordChatInput.TabIndex = 15
        Me.txtDiscordChatInput.ThemeName = "VisualStudio2022Light"
        '
        'pvTabRatLog
        '
        Me.pvTabRatLog.Controls.Add(Me.btnRatlogClear)
        Me.pvTabRatLog.Controls.Add(Me.tbRatlogScrollLock)
        Me.pvTabRatLog.Controls.Add(Me.tbShowEventVars)
        Me.pvTabRatLog.Controls.Add(Me.txtRATLog)
        Me.pvTabRatLog.Image = CType(resources.GetObject("pvTabRatLog.Image"), System.Drawing.Image)
        Me.pvTabRatLog.ItemSize = New System.Drawing.SizeF(78.0!, 33.0!)
        Me.pvTabRatLog.Location = New System.Drawing.Point(6, 39)
        Me.pvTabRatLog.Name = "pvTabRatLog"
        Me.pvTabRatLog.Size = New System.Drawing.Size(1126, 720)
        Me.pvTabRatLog.Text = "RAT Log"
        '
        'btnRatlogClear
        '
        Me.btnRatlogClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRatlogClear.Image = CType(resources.GetObject("btnRatlogClear.Image"), System.Drawing.Image)
        Me.btnRatlogClear.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRatlogClear.Location = New System.Drawing.Point(1098, 1)
        Me.btnRatlogClear.Name = "btnRatlogClear"
        Me.btnRatlogClear.Size = New System.Drawing.Size(24, 24)
        Me.btnRatlogClear.TabIndex = 21
        Me.ttMain.SetToolTip(Me.btnRatlogClear, "Clear Rat Log Window")
        '
        'tbRatlogScrollLock
        '
        Me.tbRatlogScrollLock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbRatlogScrollLock.Image = CType(resources.GetObject("tbRatlogScrollLock.Image"), System.Drawing.Image)
        Me.tbRatlogScrollLock.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.tbRatlogScrollLock.Location = New System.Drawing.Point(1064, 1)
        Me.tbRatlogScrollLock.Name = "tbRatlogScrollLock"
        Me.tbRatlogScrollLock.Size = New System.Drawing.Size(28, 24)
        Me.tbRatlogScrollLock.TabIndex = 20
        Me.tbRatlogScrollLock.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.tbRatlogScrollLock, "Toggle text scrolling")
        '
        'tbShowEventVars
        '
        Me.tbShowEventVars.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbShowEventVars.Image = CType(resources.GetObject("tbShowEventVars.Image"), System.Drawing.Image)
        Me.tbShowEventVars.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.tbShowEventVars.Location = New System.Drawing.Point(1030, 1)
        Me.tbShowEventVars.Name = "tbShowEventVars"
        Me.tbShowEventVars.Size = New System.Drawing.Size(28, 24)
        Me.tbShowEventVars.TabIndex = 19
        Me.tbShowEventVars.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.tbShowEventVars, "Show RAT event variables in the RAT Log tab." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This is useful for finding o" &
        "ut what variables are available to you when a specific event fires.")
        '
        'txtRATLog
        '
        Me.txtRATLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRATLog.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRATLog.Location = New System.Drawing.Point(4, 31)
        Me.txtRATLog.Multiline = True
        Me.txtRATLog.Name = "txtRATLog"
        Me.txtRATLog.ReadOnly = True
        Me.txtRATLog.RootElement.StretchVertically = True
        Me.txtRATLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRATLog.ShowClearButton = True
        Me.txtRATLog.Size = New System.Drawing.Size(1118, 686)
        Me.txtRATLog.TabIndex = 18
        Me.txtRATLog.ThemeName = "VisualStudio2022Light"
        '
        'ilMain2
        '
        Me.ilMain2.ImageStream = CType(resources.GetObject("ilMain2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain2.TransparentColor = System.Drawing.Color.Transparent
        Me.ilMain2.Images.SetKeyName(0, "Categories.png")
        Me.ilMain2.Images.SetKeyName(1, "Execute.png")
        Me.ilMain2.Images.SetKeyName(2, "Gear.png")
        Me.ilMain2.Images.SetKeyName(3, "Help.png")
        Me.ilMain2.Images.SetKeyName(4, "Server.png")
        Me.ilMain2.Images.SetKeyName(5, "ServerExecute.png")
        Me.ilMain2.Images.SetKeyName(6, "UserGroup.png")
        Me.ilMain2.Images.SetKeyName(7, "ButtonBack.png")
        Me.ilMain2.Images.SetKeyName(8, "ButtonForward.png")
        Me.ilMain2.Images.SetKeyName(9, "Cabinet.png")
        Me.ilMain2.Images.SetKeyName(10, "Colorscheme.png")
        Me.ilMain2.Images.SetKeyName(11, "Connect.png")
        Me.ilMain2.Images.SetKeyName(12, "Delete.png")
        Me.ilMain2.Images.SetKeyName(13, "Down.png")
        Me.ilMain2.Images.SetKeyName(14, "Exit2.png")
        Me.ilMain2.Images.SetKeyName(15, "FolderOpen.png")
        Me.ilMain2.Images.SetKeyName(16, "FolderWithDoc.png")
        Me.ilMain2.Images.SetKeyName(17, "Funds.png")
        Me.ilMain2.Images.SetKeyName(18, "Go.png")
        Me.ilMain2.Images.SetKeyName(19, "Help.png")
        Me.ilMain2.Images.SetKeyName(20, "Info.png")
        Me.ilMain2.Images.SetKeyName(21, "LcdScreen.png")
        Me.ilMain2.Images.SetKeyName(22, "Minus.png")
        Me.ilMain2.Images.SetKeyName(23, "NoAccess.png")
        Me.ilMain2.Images.SetKeyName(24, "OK.png")
        Me.ilMain2.Images.SetKeyName(25, "OpenFile.png")
        Me.ilMain2.Images.SetKeyName(26, "Plus.png")
        Me.ilMain2.Images.SetKeyName(27, "Recycle.png")
        Me.ilMain2.Images.SetKeyName(28, "Refresh.png")
        Me.ilMain2.Images.SetKeyName(29, "Restart.png")
        Me.ilMain2.Images.SetKeyName(30, "Save.png")
        Me.ilMain2.Images.SetKeyName(31, "Search.png")
        Me.ilMain2.Images.SetKeyName(32, "ServerSchedule.png")
        Me.ilMain2.Images.SetKeyName(33, "StandBy.png")
        Me.ilMain2.Images.SetKeyName(34, "Sync.png")
        Me.ilMain2.Images.SetKeyName(35, "Undo.png")
        Me.ilMain2.Images.SetKeyName(36, "Up.png")
        Me.ilMain2.Images.SetKeyName(37, "ClearPixel.png")
        Me.ilMain2.Images.SetKeyName(38, "Calendar.png")
        Me.ilMain2.Images.SetKeyName(39, "Schedule.png")
        Me.ilMain2.Images.SetKeyName(40, "ProjectTracking.png")
        Me.ilMain2.Images.SetKeyName(41, "Layout.png")
        Me.ilMain2.Images.SetKeyName(42, "Compass.png")
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(648, 851)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(110, 24)
        Me.RadButton1.TabIndex = 1
        Me.RadButton1.Text = "Don't Click Me!"
        Me.RadButton1.ThemeName = "VisualStudio2022Light"
        Me.ttMain.SetToolTip(Me.RadButton1, "Seriously, if you see this, Morgan forgot to disable it and ANYTHING could happe" &
        "n if you click it, like... delete your game level stuff... DON'T CLICK IT!!")
        Me.RadButton1.Visible = False
        '
        'RadStatusStrip1
        '
        Me.RadStatusStrip1.ImageList = Me.ilStatusBar
        Me.RadStatusStrip1.Items.AddRange(New Telerik.WinControls.RadItem() {Me.lblGameTime, Me.lblCurrentPlayers, Me.lblLastBackup, Me.lblRATLink, Me.lblSBTelnet, Me.lblSBWebAPI, Me.lblSBLocalServer, Me.lblSBDiscord})
        Me.RadStatusStrip1.Location = New System.Drawing.Point(0, 852)
        Me.RadStatusStrip1.Name = "RadStatusStrip1"
        Me.RadStatusStrip1.Size = New System.Drawing.Size(1157, 47)
        Me.RadStatusStrip1.TabIndex = 8
        Me.RadStatusStrip1.ThemeName = "VisualStudio2022Light"
        '
        'ilStatusBar
        '
        Me.ilStatusBar.ImageStream = CType(resources.GetObject("ilStatusBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilStatusBar.TransparentColor = System.Drawing.Color.Transparent
        Me.ilStatusBar.Images.SetKeyName(0, "GreenLight.png")
        Me.ilStatusBar.Images.SetKeyName(1, "RedLight.png")
        Me.ilStatusBar.Images.SetKeyName(2, "YellowLight.png")
        Me.ilStatusBar.Images.SetKeyName(3, "GrayLight.png")
        '
        'lblGameTime
        '
        Me.lblGameTime.Name = "lblGameTime"
        Me.RadStatusStrip1.SetSpring(Me.lblGameTime, False)
        Me.lblGameTime.Text = "Game Time"
        Me.lblGameTime.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblGameTime.TextWrap = True
        Me.lblGameTime.ToolTipText = "Double Click to set the game time"
        '
        'lblCurrentPlayers
        '
        Me.lblCurrentPlayers.Name = "lblCurrentPlayers"
        Me.RadStatusStrip1.SetSpring(Me.lblCurrentPlayers, False)
        Me.lblCurrentPlayers.Text = "Players"
        Me.lblCurrentPlayers.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCurrentPlayers.TextWrap = True
        '
        'lblLastBackup
        '
        Me.lblLastBackup.Name = "lblLastBackup"
        Me.RadStatusStrip1.SetSpring(Me.lblLastBackup, False)
        Me.lblLastBackup.Text = "Last Backup"
        Me.lblLastBackup.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLastBackup.TextWrap = True
        '
        'lblRATLink
        '
        Me.lblRATLink.Name = "lblRATLink"
        Me.RadStatusStrip1.SetSpring(Me.lblRATLink, True)
        Me.lblRATLink.Text = "RAT"
        Me.lblRATLink.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblRATLink.TextWrap = True
        '
        'lblSBTelnet
        '
        Me.lblSBTelnet.Image = CType(resources.GetObject("lblSBTelnet.Image"), System.Drawing.Image)
        Me.lblSBTelnet.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.lblSBTelnet.ImageKey = "RedLight.png"
        Me.lblSBTelnet.Name = "lblSBTelnet"
        Me.RadStatusStrip1.SetSpring(Me.lblSBTelnet, False)
        Me.lblSBTelnet.Text = "Telnet"
        Me.lblSBTelnet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.lblSBTelnet.TextWrap = True
        Me.lblSBTelnet.ToolTipText = "The telnet connection status to the game server, click Server Connection in the t" &
    "oolbar to Connect/Disconnect RAT with the game server."
        '
        'lblSBWebAPI
        '
        Me.lblSBWebAPI.Image = CType(resources.GetObject("lblSBWebAPI.Image"), System.Drawing.Image)
        Me.lblSBWebAPI.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.lblSBWebAPI.ImageKey = "RedLight.png"
        Me.lblSBWebAPI.Name = "lblSBWebAPI"
        Me.RadStatusStrip1.SetSpring(Me.lblSBWebAPI, False)
        Me.lblSBWebAPI.Text = "Web API"
        Me.lblSBWebAPI.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.lblSBWebAPI.TextWrap = True
        Me.lblSBWebAPI.ToolTipText = "Displays the status of the most recent Web API call.  If you are conneted via tel" &
    "net," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and this is red for more than 90 seconds, click to reset your Web API to" &
    "ken."
        '
        'lblSBLocalServer
        '
        Me.lblSBLocalServer.Image = CType(resources.GetObject("lblSBLocalServer.Image"), System.Drawing.Image)
        Me.lblSBLocalServer.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.lblSBLocalServer.ImageKey = "GrayLight.png"
        Me.lblSBLocalServer.Name = "lblSBLocalServer"
        Me.RadStatusStrip1.SetSpring(Me.lblSBLocalServer, False)
        Me.lblSBLocalServer.Text = "Local Server"
        Me.lblSBLocalServer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.lblSBLocalServer.TextWrap = True
        Me.lblSBLocalServer.ToolTipText = "Whether or not RAT has detected the game server process as actively running"
        '
        'lblSBDiscord
        '
        Me.lblSBDiscord.Image = CType(resources.GetObject("lblSBDiscord.Image"), System.Drawing.Image)
        Me.lblSBDiscord.ImageAlignment = System.Drawing.ContentAlignment.TopCenter
        Me.lblSBDiscord.ImageKey = "GrayLight.png"
        Me.lblSBDiscord.Name = "lblSBDiscord"
        Me.RadStatusStrip1.SetSpring(Me.lblSBDiscord, False)
        Me.lblSBDiscord.Text = "Discord"
        Me.lblSBDiscord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.lblSBDiscord.TextWrap = True
        Me.lblSBDiscord.ToolTipText = "Displays whether or not RAT is connected to Discord"
        '
        'LineRingWaitingBarIndicatorElement1
        '
        Me.LineRingWaitingBarIndicatorElement1.AutoSize = False
        Me.LineRingWaitingBarIndicatorElement1.Bounds = New System.Drawing.Rectangle(0, 0, 35, 25)
        Me.LineRingWaitingBarIndicatorElement1.LineThickness = 1.0R
        Me.LineRingWaitingBarIndicatorElement1.Name = "LineRingWaitingBarIndicatorElement1"
        Me.LineRingWaitingBarIndicatorElement1.ShowHorizontalLine = True
        Me.LineRingWaitingBarIndicatorElement1.StretchHorizontally = True
        Me.LineRingWaitingBarIndicatorElement1.StretchVertically = True
        '
        'menuMainFolders
        '
        Me.menuMainFolders.DisplayStyle = Telerik.WinControls.DisplayStyle.Text
        Me.menuMainFolders.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainFoldersGameData, Me.menuMainFolderGameServerLogs, Me.menuMainFolderRATLogs, Me.RadMenuSeparatorItem1, Me.menuMainFolderRATInstall, Me.menuMainFoldersRATDB})
        Me.menuMainFolders.Name = "menuMainFolders"
        Me.menuMainFolders.Text = "Logs && Folders"
        '
        'menuMainFoldersGameData
        '
        Me.menuMainFoldersGameData.Image = CType(resources.GetObject("menuMainFoldersGameData.Image"), System.Drawing.Image)
        Me.menuMainFoldersGameData.Name = "menuMainFoldersGameData"
        Me.menuMainFoldersGameData.Text = "Game Data"
        '
        'menuMainFolderGameServerLogs
        '
        Me.menuMainFolderGameServerLogs.Image = CType(resources.GetObject("menuMainFolderGameServerLogs.Image"), System.Drawing.Image)
        Me.menuMainFolderGameServerLogs.Name = "menuMainFolderGameServerLogs"
        Me.menuMainFolderGameServerLogs.Text = "Game Server Logs"
        '
        'menuMainFolderRATLogs
        '
        Me.menuMainFolderRATLogs.Image = CType(resources.GetObject("menuMainFolderRATLogs.Image"), System.Drawing.Image)
        Me.menuMainFolderRATLogs.Name = "menuMainFolderRATLogs"
        Me.menuMainFolderRATLogs.Text = "RAT Logs"
        '
        'RadMenuSeparatorItem1
        '
        Me.RadMenuSeparatorItem1.Name = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.Text = "RadMenuSeparatorItem1"
        Me.RadMenuSeparatorItem1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'menuMainFolderRATInstall
        '
        Me.menuMainFolderRATInstall.Image = CType(resources.GetObject("menuMainFolderRATInstall.Image"), System.Drawing.Image)
        Me.menuMainFolderRATInstall.Name = "menuMainFolderRATInstall"
        Me.menuMainFolderRATInstall.Text = "RAT Install Folder"
        '
        'menuMainFoldersRATDB
        '
        Me.menuMainFoldersRATDB.Image = CType(resources.GetObject("menuMainFoldersRATDB.Image"), System.Drawing.Image)
        Me.menuMainFoldersRATDB.Name = "menuMainFoldersRATDB"
        Me.menuMainFoldersRATDB.Text = "RAT Data Folder"
        '
        'menuNameTheme
        '
        Me.menuNameTheme.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainThemeRat4Light, Me.menuMainThemeRat4Dark, Me.menuMainThemeRat4Dark2, Me.menuMainThemeRatClassic})
        Me.menuNameTheme.Name = "menuNameTheme"
        Me.menuNameTheme.Text = "Theme"
        '
        'menuMainThemeRat4Light
        '
        Me.menuMainThemeRat4Light.Image = CType(resources.GetObject("menuMainThemeRat4Light.Image"), System.Drawing.Image)
        Me.menuMainThemeRat4Light.Name = "menuMainThemeRat4Light"
        Me.menuMainThemeRat4Light.Text = "RAT 4 Light"
        '
        'menuMainThemeRat4Dark
        '
        Me.menuMainThemeRat4Dark.Image = CType(resources.GetObject("menuMainThemeRat4Dark.Image"), System.Drawing.Image)
        Me.menuMainThemeRat4Dark.Name = "menuMainThemeRat4Dark"
        Me.menuMainThemeRat4Dark.Text = "RAT 4 Dark"
        '
        'menuMainThemeRat4Dark2
        '
        Me.menuMainThemeRat4Dark2.Image = CType(resources.GetObject("menuMainThemeRat4Dark2.Image"), System.Drawing.Image)
        Me.menuMainThemeRat4Dark2.Name = "menuMainThemeRat4Dark2"
        Me.menuMainThemeRat4Dark2.Text = "RAT4 Ultra Dark"
        '
        'menuMainThemeRatClassic
        '
        Me.menuMainThemeRatClassic.Image = CType(resources.GetObject("menuMainThemeRatClassic.Image"), System.Drawing.Image)
        Me.menuMainThemeRatClassic.Name = "menuMainThemeRatClassic"
        Me.menuMainThemeRatClassic.Text = "RAT Classic"
        '
        'cntxMenuPlayerList
        '
        Me.cntxMenuPlayerList.Items.AddRange(New Telerik.WinControls.RadItem() {Me.ctxPlayerListCopyText, Me.RadMenuSeparatorItem7, Me.ctxPlayerListVIewInventory, Me.ctxPlayerListSpawnItems, Me.ctxPlayerListTeleportToPlayer, Me.RadMenuSeparatorItem6, Me.ctxPlayerListSetGroup, Me.ctxPlayerListDeletePlayerData, Me.ctxPlayerListDeletePlayerTeleports, Me.RadMenuSeparatorItem4, Me.ctxPlayerListViewSteamProfile, Me.ctxPlayerListKickPlayer, Me.ctxPlayerListKillPlayer, Me.ctxPlayerListBanUnBan, Me.ctxPlayerListBuffs})
        '
        'ctxPlayerListCopyText
        '
        Me.ctxPlayerListCopyText.Image = CType(resources.GetObject("ctxPlayerListCopyText.Image"), System.Drawing.Image)
        Me.ctxPlayerListCopyText.Name = "ctxPlayerListCopyText"
        Me.ctxPlayerListCopyText.Text = "&Copy text"
        Me.ctxPlayerListCopyText.ToolTipText = "Copy the cell text"
        '
        'RadMenuSeparatorItem7
        '
        Me.RadMenuSeparatorItem7.Name = "RadMenuSeparatorItem7"
        Me.RadMenuSeparatorItem7.Text = "RadMenuSeparatorItem7"
        Me.RadMenuSeparatorItem7.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxPlayerListVIewInventory
        '
        Me.ctxPlayerListVIewInventory.Image = CType(resources.GetObject("ctxPlayerListVIewInventory.Image"), System.Drawing.Image)
        Me.ctxPlayerListVIewInventory.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.ctxPlayerListVIewInventory.Name = "ctxPlayerListVIewInventory"
        Me.ctxPlayerListVIewInventory.Text = "View Inventory"
        Me.ctxPlayerListVIewInventory.ToolTipText = "View the player's inventory"
        '
        'ctxPlayerListSpawnItems
        '
        Me.ctxPlayerListSpawnItems.Image = CType(resources.GetObject("ctxPlayerListSpawnItems.Image"), System.Drawing.Image)
        Me.ctxPlayerListSpawnItems.Name = "ctxPlayerListSpawnItems"
        Me.ctxPlayerListSpawnItems.Text = "Spawn Items"
        Me.ctxPlayerListSpawnItems.ToolTipText = "Spawn items for this player"
        '
        'ctxPlayerListTeleportToPlayer
        '
        Me.ctxPlayerListTeleportToPlayer.Image = CType(resources.GetObject("ctxPlayerListTeleportToPlayer.Image"), System.Drawing.Image)
        Me.ctxPlayerListTeleportToPlayer.Name = "ctxPlayerListTeleportToPlayer"
        Me.ctxPlayerListTeleportToPlayer.Text = "Teleport To Player"
        Me.ctxPlayerListTeleportToPlayer.ToolTipText = "Teleport the selected player, to another player"
        '
        'RadMenuSeparatorItem6
        '
        Me.RadMenuSeparatorItem6.Name = "RadMenuSeparatorItem6"
        Me.RadMenuSeparatorItem6.Text = "RadMenuSeparatorItem6"
        Me.RadMenuSeparatorItem6.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxPlayerListSetGroup
        '
        Me.ctxPlayerListSetGroup.Image = CType(resources.GetObject("ctxPlayerListSetGroup.Image"), System.Drawing.Image)
        Me.ctxPlayerListSetGroup.Name = "ctxPlayerListSetGroup"
        Me.ctxPlayerListSetGroup.Text = "Set Player Group"
        Me.ctxPlayerListSetGroup.ToolTipText = "Set the player's RAT Group"
        '
        'ctxPlayerListDeletePlayerData
        '
        Me.ctxPlayerListDeletePlayerData.Image = CType(resources.GetObject("ctxPlayerListDeletePlayerData.Image"), System.Drawing.Image)
        Me.ctxPlayerListDeletePlayerData.Items.AddRange(New Telerik.WinControls.RadItem() {Me.ctxPlayerListDeleteRatData, Me.RadMenuSeparatorItem5, Me.ctxPlayerListDeleteGameData})
        Me.ctxPlayerListDeletePlayerData.Name = "ctxPlayerListDeletePlayerData"
        Me.ctxPlayerListDeletePlayerData.Text = "Delete Player Data"
        Me.ctxPlayerListDeletePlayerData.ToolTipText = "Delete player data"
        '
        'ctxPlayerListDeleteRatData
        '
        Me.ctxPlayerListDeleteRatData.Image = CType(resources.GetObject("ctxPlayerListDeleteRatData.Image"), System.Drawing.Image)
        Me.ctxPlayerListDeleteRatData.Name = "ctxPlayerListDeleteRatData"
        Me.ctxPlayerListDeleteRatData.Text = "Delete RAT Player Data"
        Me.ctxPlayerListDeleteRatData.ToolTipText = "Delete the RAT data for this player (not game data)"
        '
        'RadMenuSeparatorItem5
        '
        Me.RadMenuSeparatorItem5.Name = "RadMenuSeparatorItem5"
        Me.RadMenuSeparatorItem5.Text = "RadMenuSeparatorItem5"
        Me.RadMenuSeparatorItem5.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxPlayerListDeleteGameData
        '
        Me.ctxPlayerListDeleteGameData.Image = CType(resources.GetObject("ctxPlayerListDeleteGameData.Image"), System.Drawing.Image)
        Me.ctxPlayerListDeleteGameData.Name = "ctxPlayerListDeleteGameData"
        Me.ctxPlayerListDeleteGameData.Text = "Delete Player Game Data"
        Me.ctxPlayerListDeleteGameData.ToolTipText = "Delete player game data (CAREFUL!)"
        '
        'ctxPlayerListDeletePlayerTeleports
        '
        Me.ctxPlayerListDeletePlayerTeleports.Image = CType(resources.GetObject("ctxPlayerListDeletePlayerTeleports.Image"), System.Drawing.Image)
        Me.ctxPlayerListDeletePlayerTeleports.Name = "ctxPlayerListDeletePlayerTeleports"
        Me.ctxPlayerListDeletePlayerTeleports.Text = "Delete Player's Teleports"
        '
        'RadMenuSeparatorItem4
        '
        Me.RadMenuSeparatorItem4.Name = "RadMenuSeparatorItem4"
        Me.RadMenuSeparatorItem4.Text = "RadMenuSeparatorItem4"
        Me.RadMenuSeparatorItem4.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ctxPlayerListViewSteamProfile
        '
        Me.ctxPlayerListViewSteamProfile.Image = CType(resources.GetObject("ctxPlayerListViewSteamProfile.Image"), System.Drawing.Image)
        Me.ctxPlayerListViewSteamProfile.Name = "ctxPlayerListViewSteamProfile"
        Me.ctxPlayerListViewSteamProfile.Text = "View Steam Profile"
        Me.ctxPlayerListViewSteamProfile.ToolTipText = "View the players steam profile (if they have one)"
        '
        'ctxPlayerListKickPlayer
        '
        Me.ctxPlayerListKickPlayer.Image = CType(resources.GetObject("ctxPlayerListKickPlayer.Image"), System.Drawing.Image)
        Me.ctxPlayerListKickPlayer.Name = "ctxPlayerListKickPlayer"
        Me.ctxPlayerListKickPlayer.Text = "Kick Player"
        Me.ctxPlayerListKickPlayer.ToolTipText = "Kick the player, opens a new window with options."
        '
        'ctxPlayerListKillPlayer
        '
        Me.ctxPlayerListKillPlayer.Image = CType(resources.GetObject("ctxPlayerListKillPlayer.Image"), System.Drawing.Image)
        Me.ctxPlayerListKillPlayer.Name = "ctxPlayerListKillPlayer"
        Me.ctxPlayerListKillPlayer.Text = "Kill Player"
        Me.ctxPlayerListKillPlayer.ToolTipText = "Instantly kill the player"
        '
        'ctxPlayerListBanUnBan
        '
        Me.ctxPlayerListBanUnBan.Image = CType(resources.GetObject("ctxPlayerListBanUnBan.Image"), System.Drawing.Image)
        Me.ctxPlayerListBanUnBan.Items.AddRange(New Telerik.WinControls.RadItem() {Me.ctxPlayerListBan, Me.ctxPlayerListUnBan})
        Me.ctxPlayerListBanUnBan.Name = "ctxPlayerListBanUnBan"
        Me.ctxPlayerListBanUnBan.Text = "Ban/Unban"
        Me.ctxPlayerListBanUnBan.ToolTipText = "Ban or Unban"
        '
        'ctxPlayerListBan
        '
        Me.ctxPlayerListBan.Image = CType(resources.GetObject("ctxPlayerListBan.Image"), System.Drawing.Image)
        Me.ctxPlayerListBan.Name = "ctxPlayerListBan"
        Me.ctxPlayerListBan.Text = "Ban"
        Me.ctxPlayerListBan.ToolTipText = "Ban the selected player"
        '
        'ctxPlayerListUnBan
        '
        Me.ctxPlayerListUnBan.Image = CType(resources.GetObject("ctxPlayerListUnBan.Image"), System.Drawing.Image)
        Me.ctxPlayerListUnBan.Name = "ctxPlayerListUnBan"
        Me.ctxPlayerListUnBan.Text = "Unban"
        Me.ctxPlayerListUnBan.ToolTipText = "Unban the selected player"
        '
        'ctxPlayerListBuffs
        '
        Me.ctxPlayerListBuffs.ComboBoxElement.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None
        Me.ctxPlayerListBuffs.Image = CType(resources.GetObject("ctxPlayerListBuffs.Image"), System.Drawing.Image)
        Me.ctxPlayerListBuffs.Name = "ctxPlayerListBuffs"
        Me.ctxPlayerListBuffs.Text = "De/Buffs"
        Me.ctxPlayerListBuffs.ToolTipText = "Apply or Remove a buff"
        Me.ctxPlayerListBuffs.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'trayIcon
        '
        Me.trayIcon.Icon = CType(resources.GetObject("trayIcon.Icon"), System.Drawing.Icon)
        Me.trayIcon.Text = "RAT 4"
        '
        'CommandBarRowElement1
        '
        Me.CommandBarRowElement1.AutoSize = True
        Me.CommandBarRowElement1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement1.MaxSize = New System.Drawing.Size(0, 0)
        Me.CommandBarRowElement1.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement1.Name = "CommandBarRowElement1"
        Me.CommandBarRowElement1.Strips.AddRange(New Telerik.WinControls.UI.CommandBarStripElement() {Me.cbRATFunctions, Me.cbarStripDebug})
        Me.CommandBarRowElement1.Text = ""
        Me.CommandBarRowElement1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement1.UseCompatibleTextRendering = False
        '
        'cbRATFunctions
        '
        Me.cbRATFunctions.BorderWidth = 0.0!
        Me.cbRATFunctions.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbRATFunctions.DisplayName = "RAT Functions"
        Me.cbRATFunctions.EnableFocusBorderAnimation = False
        Me.cbRATFunctions.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.cbServerConnection, Me.CommandBarSeparator1, Me.cmdBarMainSettings, Me.cbarEventItems, Me.cbarEventEditor, Me.cbarScheduledEvents, Me.cbarGroups, Me.cbarWebMapDisplay, Me.cbarGrabBags, Me.cbarServerVoting, Me.CommandBarSeparator5, Me.cbarStartServer, Me.cbarShutdownWindow, Me.CommandBarSeparator6, Me.cbarDiscordConnection, Me.cbarInventoryTracker})
        Me.cbRATFunctions.Name = "cbRATFunctions"
        Me.cbRATFunctions.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.cbRATFunctions.StretchHorizontally = False
        Me.cbRATFunctions.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbRATFunctions.UseCompatibleTextRendering = False
        CType(Me.cbRATFunctions.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbServerConnection
        '
        Me.cbServerConnection.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbServerConnection.DisplayName = "serverConnection"
        Me.cbServerConnection.DrawText = True
        Me.cbServerConnection.Image = CType(resources.GetObject("cbServerConnection.Image"), System.Drawing.Image)
        Me.cbServerConnection.MaxSize = New System.Drawing.Size(0, 0)
        Me.cbServerConnection.Name = "cbServerConnection"
        Me.cbServerConnection.StretchVertically = True
        Me.cbServerConnection.Text = "Server Connection"
        Me.cbServerConnection.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbServerConnection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbServerConnection.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbServerConnection.TextWrap = False
        Me.cbServerConnection.ToolTipText = "Connect RAT to your server"
        Me.cbServerConnection.UseCompatibleTextRendering = False
        '
        'CommandBarSeparator1
        '
        Me.CommandBarSeparator1.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.DisplayName = "CommandBarSeparator1"
        Me.CommandBarSeparator1.Name = "CommandBarSeparator1"
        Me.CommandBarSeparator1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarSeparator1.UseCompatibleTextRendering = False
        Me.CommandBarSeparator1.VisibleInOverflowMenu = False
        '
        'cmdBarMainSettings
        '
        Me.cmdBarMainSettings.DefaultItem = Nothing
        Me.cmdBarMainSettings.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cmdBarMainSettings.DisplayName = "Settings"
        Me.cmdBarMainSettings.DrawText = True
        Me.cmdBarMainSettings.Image = CType(resources.GetObject("cmdBarMainSettings.Image"), System.Drawing.Image)
        Me.cmdBarMainSettings.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdBarMainSettings.ImageIndex = 9
        Me.cmdBarMainSettings.Items.AddRange(New Telerik.WinControls.RadItem() {Me.radMenuItemSettingsServerConnection, Me.RadMenuItemSettingsLocalServer, Me.RadMenuItemSettingsDiscord, Me.RadMenuItemSettingsRAT})
        Me.cmdBarMainSettings.Name = "cmdBarMainSettings"
        Me.cmdBarMainSettings.Text = "Settings"
        Me.cmdBarMainSettings.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdBarMainSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdBarMainSettings.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cmdBarMainSettings.ToolTipText = "Settings for many RAT and game server functions"
        Me.cmdBarMainSettings.UseCompatibleTextRendering = False
        '
        'radMenuItemSettingsServerConnection
        '
        Me.radMenuItemSettingsServerConnection.Image = CType(resources.GetObject("radMenuItemSettingsServerConnection.Image"), System.Drawing.Image)
        Me.radMenuItemSettingsServerConnection.Name = "radMenuItemSettingsServerConnection"
        Me.radMenuItemSettingsServerConnection.Text = "Server Connection"
        Me.radMenuItemSettingsServerConnection.UseCompatibleTextRendering = False
        '
        'RadMenuItemSettingsLocalServer
        '
        Me.RadMenuItemSettingsLocalServer.Image = CType(resources.GetObject("RadMenuItemSettingsLocalServer.Image"), System.Drawing.Image)
        Me.RadMenuItemSettingsLocalServer.Name = "RadMenuItemSettingsLocalServer"
        Me.RadMenuItemSettingsLocalServer.Text = "Local Server"
        Me.RadMenuItemSettingsLocalServer.UseCompatibleTextRendering = False
        '
        'RadMenuItemSettingsDiscord
        '
        Me.RadMenuItemSettingsDiscord.Image = CType(resources.GetObject("RadMenuItemSettingsDiscord.Image"), System.Drawing.Image)
        Me.RadMenuItemSettingsDiscord.Name = "RadMenuItemSettingsDiscord"
        Me.RadMenuItemSettingsDiscord.Text = "Discord"
        Me.RadMenuItemSettingsDiscord.UseCompatibleTextRendering = False
        '
        'RadMenuItemSettingsRAT
        '
        Me.RadMenuItemSettingsRAT.AccessibleDescription = "RadMenuItemSettingsRAT"
        Me.RadMenuItemSettingsRAT.Image = CType(resources.GetObject("RadMenuItemSettingsRAT.Image"), System.Drawing.Image)
        Me.RadMenuItemSettingsRAT.Name = "RadMenuItemSettingsRAT"
        Me.RadMenuItemSettingsRAT.Text = "RAT"
        Me.RadMenuItemSettingsRAT.UseCompatibleTextRendering = False
        '
        'cbarEventItems
        '
        Me.cbarEventItems.DisplayName = "CommandBarDropDownButton1"
        Me.cbarEventItems.DrawText = True
        Me.cbarEventItems.Image = CType(resources.GetObject("cbarEventItems.Image"), System.Drawing.Image)
        Me.cbarEventItems.Items.AddRange(New Telerik.WinControls.RadItem() {Me.cbarEventItemsGlobalVariables})
        Me.cbarEventItems.Name = "cbarEventItems"
        Me.cbarEventItems.Text = "Events"
        Me.cbarEventItems.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cbarEventItemsGlobalVariables
        '
        Me.cbarEventItemsGlobalVariables.Image = CType(resources.GetObject("cbarEventItemsGlobalVariables.Image"), System.Drawing.Image)
        Me.cbarEventItemsGlobalVariables.Name = "cbarEventItemsGlobalVariables"
        Me.cbarEventItemsGlobalVariables.Text = "Global Variables"
        '
        'cbarEventEditor
        '
        Me.cbarEventEditor.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarEventEditor.DisplayName = "Events"
        Me.cbarEventEditor.DrawText = True
        Me.cbarEventEditor.Image = CType(resources.GetObject("cbarEventEditor.Image"), System.Drawing.Image)
        Me.cbarEventEditor.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbarEventEditor.ImageIndex = 1
        Me.cbarEventEditor.Name = "cbarEventEditor"
        Me.cbarEventEditor.Text = "Events"
        Me.cbarEventEditor.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarEventEditor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarEventEditor.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarEventEditor.ToolTipText = "The RAT Event Editor"
        Me.cbarEventEditor.UseCompatibleTextRendering = False
        Me.cbarEventEditor.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbarScheduledEvents
        '
        Me.cbarScheduledEvents.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarScheduledEvents.DisplayName = "Scheduled Events"
        Me.cbarScheduledEvents.DrawText = True
        Me.cbarScheduledEvents.Image = CType(resources.GetObject("cbarScheduledEvents.Image"), System.Drawing.Image)
        Me.cbarScheduledEvents.ImageIndex = 2
        Me.cbarScheduledEvents.Name = "cbarScheduledEvents"
        Me.cbarScheduledEvents.Text = "Schedules"
        Me.cbarScheduledEvents.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarScheduledEvents.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarScheduledEvents.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarScheduledEvents.TextWrap = True
        Me.cbarScheduledEvents.ToolTipText = "Schedule events to happen on your game server"
        Me.cbarScheduledEvents.UseCompatibleTextRendering = False
        '
        'cbarGroups
        '
        Me.cbarGroups.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarGroups.DisplayName = "Groups"
        Me.cbarGroups.DrawText = True
        Me.cbarGroups.Image = CType(resources.GetObject("cbarGroups.Image"), System.Drawing.Image)
        Me.cbarGroups.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarGroups.ImageIndex = 13
        Me.cbarGroups.Name = "cbarGroups"
        Me.cbarGroups.Text = "Groups"
        Me.cbarGroups.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarGroups.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarGroups.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarGroups.ToolTipText = "RAT Groups, used for many configuration items"
        Me.cbarGroups.UseCompatibleTextRendering = False
        '
        'cbarWebMapDisplay
        '
        Me.cbarWebMapDisplay.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarWebMapDisplay.DisplayName = "Web Map"
        Me.cbarWebMapDisplay.DrawText = True
        Me.cbarWebMapDisplay.Image = CType(resources.GetObject("cbarWebMapDisplay.Image"), System.Drawing.Image)
        Me.cbarWebMapDisplay.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarWebMapDisplay.ImageIndex = 5
        Me.cbarWebMapDisplay.Name = "cbarWebMapDisplay"
        Me.cbarWebMapDisplay.Text = "Web Map"
        Me.cbarWebMapDisplay.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarWebMapDisplay.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarWebMapDisplay.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarWebMapDisplay.ToolTipText = "Open Alloc's webmap"
        Me.cbarWebMapDisplay.UseCompatibleTextRendering = False
        '
        'cbarGrabBags
        '
        Me.cbarGrabBags.DisplayName = "Grab Bags"
        Me.cbarGrabBags.DrawText = True
        Me.cbarGrabBags.Image = CType(resources.GetObject("cbarGrabBags.Image"), System.Drawing.Image)
        Me.cbarGrabBags.ImageAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbarGrabBags.ImageIndex = 6
        Me.cbarGrabBags.Name = "cbarGrabBags"
        Me.cbarGrabBags.Text = "Grab Bags"
        Me.cbarGrabBags.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarGrabBags.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cbarServerVoting
        '
        Me.cbarServerVoting.DisplayName = "Voting"
        Me.cbarServerVoting.DrawText = True
        Me.cbarServerVoting.Image = CType(resources.GetObject("cbarServerVoting.Image"), System.Drawing.Image)
        Me.cbarServerVoting.ImageIndex = 7
        Me.cbarServerVoting.Name = "cbarServerVoting"
        Me.cbarServerVoting.Text = "Voting"
        Me.cbarServerVoting.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarServerVoting.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CommandBarSeparator5
        '
        Me.CommandBarSeparator5.DisplayName = "CommandBarSeparator5"
        Me.CommandBarSeparator5.Name = "CommandBarSeparator5"
        Me.CommandBarSeparator5.VisibleInOverflowMenu = False
        '
        'cbarStartServer
        '
        Me.cbarStartServer.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarStartServer.DisplayName = "CommandBarButton1"
        Me.cbarStartServer.DrawText = True
        Me.cbarStartServer.Image = CType(resources.GetObject("cbarStartServer.Image"), System.Drawing.Image)
        Me.cbarStartServer.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbarStartServer.ImageIndex = 11
        Me.cbarStartServer.Name = "cbarStartServer"
        Me.cbarStartServer.Text = "Start Server"
        Me.cbarStartServer.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarStartServer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarStartServer.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarStartServer.ToolTipText = "This only works if you are running your server on the same machine as RAT."
        Me.cbarStartServer.UseCompatibleTextRendering = False
        '
        'cbarShutdownWindow
        '
        Me.cbarShutdownWindow.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarShutdownWindow.DisplayName = "CommandBarButton1"
        Me.cbarShutdownWindow.DrawText = True
        Me.cbarShutdownWindow.Image = CType(resources.GetObject("cbarShutdownWindow.Image"), System.Drawing.Image)
        Me.cbarShutdownWindow.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarShutdownWindow.ImageIndex = 10
        Me.cbarShutdownWindow.Name = "cbarShutdownWindow"
        Me.cbarShutdownWindow.Text = "Shutdown / Restart"
        Me.cbarShutdownWindow.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarShutdownWindow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarShutdownWindow.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarShutdownWindow.ToolTipText = "Open a window with multiple shutdown/restart options"
        Me.cbarShutdownWindow.UseCompatibleTextRendering = False
        '
        'CommandBarSeparator6
        '
        Me.CommandBarSeparator6.DisplayName = "CommandBarSeparator6"
        Me.CommandBarSeparator6.Name = "CommandBarSeparator6"
        Me.CommandBarSeparator6.VisibleInOverflowMenu = False
        '
        'cbarDiscordConnection
        '
        Me.cbarDiscordConnection.DisplayName = "CommandBarButton1"
        Me.cbarDiscordConnection.DrawText = True
        Me.cbarDiscordConnection.Image = CType(resources.GetObject("cbarDiscordConnection.Image"), System.Drawing.Image)
        Me.cbarDiscordConnection.Name = "cbarDiscordConnection"
        Me.cbarDiscordConnection.Text = "Discord Connection"
        Me.cbarDiscordConnection.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarDiscordConnection.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarDiscordConnection.ToolTipText = "Connect/Disconnect RAT to/from your Discord server"
        '
        'cbarInventoryTracker
        '
        Me.cbarInventoryTracker.DisplayName = "Inventory Tracker"
        Me.cbarInventoryTracker.DrawText = True
        Me.cbarInventoryTracker.Image = CType(resources.GetObject("cbarInventoryTracker.Image"), System.Drawing.Image)
        Me.cbarInventoryTracker.Name = "cbarInventoryTracker"
        Me.cbarInventoryTracker.Text = "Inventory Tracker"
        Me.cbarInventoryTracker.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarInventoryTracker.ToolTipText = "Track players inventory and where they were at that time, etc.  Helps with cheate" &
    "rs/base raid info, etc."
        '
        'cbarStripDebug
        '
        Me.cbarStripDebug.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarStripDebug.DisplayName = "CommandBarStripElement4"
        Me.cbarStripDebug.Items.AddRange(New Telerik.WinControls.UI.RadCommandBarBaseItem() {Me.cbarReprocessTelnetData})
        Me.cbarStripDebug.Name = "cbarStripDebug"
        Me.cbarStripDebug.OverflowButton.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Me.cbarStripDebug.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarStripDebug.UseCompatibleTextRendering = False
        Me.cbarStripDebug.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        CType(Me.cbarStripDebug.GetChildAt(2), Telerik.WinControls.UI.RadCommandBarOverflowButton).Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'cbarReprocessTelnetData
        '
        Me.cbarReprocessTelnetData.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarReprocessTelnetData.DisplayName = "Reprocess Data"
        Me.cbarReprocessTelnetData.DrawText = True
        Me.cbarReprocessTelnetData.Image = CType(resources.GetObject("cbarReprocessTelnetData.Image"), System.Drawing.Image)
        Me.cbarReprocessTelnetData.Name = "cbarReprocessTelnetData"
        Me.cbarReprocessTelnetData.Text = "Reprocess Data"
        Me.cbarReprocessTelnetData.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        Me.cbarReprocessTelnetData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cbarReprocessTelnetData.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.cbarReprocessTelnetData.UseCompatibleTextRendering = False
        '
        'CommandBarRowElement3
        '
        Me.CommandBarRowElement3.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement3.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement3.Name = "CommandBarRowElement3"
        Me.CommandBarRowElement3.Text = ""
        Me.CommandBarRowElement3.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement3.UseCompatibleTextRendering = False
        '
        'CommandBarRowElement4
        '
        Me.CommandBarRowElement4.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement4.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement4.Name = "CommandBarRowElement4"
        Me.CommandBarRowElement4.Text = ""
        Me.CommandBarRowElement4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement4.UseCompatibleTextRendering = False
        '
        'CommandBarRowElement5
        '
        Me.CommandBarRowElement5.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement5.MinSize = New System.Drawing.Size(25, 25)
        Me.CommandBarRowElement5.Name = "CommandBarRowElement5"
        Me.CommandBarRowElement5.Text = ""
        Me.CommandBarRowElement5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarRowElement5.UseCompatibleTextRendering = False
        '
        'cbarMain
        '
        Me.cbarMain.ImageList = Me.ilMain24x24
        Me.cbarMain.Location = New System.Drawing.Point(0, 26)
        Me.cbarMain.Name = "cbarMain"
        Me.cbarMain.Rows.AddRange(New Telerik.WinControls.UI.CommandBarRowElement() {Me.CommandBarRowElement1, Me.CommandBarRowElement3, Me.CommandBarRowElement4, Me.CommandBarRowElement5})
        Me.cbarMain.Size = New System.Drawing.Size(1064, 120)
        Me.cbarMain.TabIndex = 3
        Me.cbarMain.ThemeName = "VisualStudio2022Light"
        '
        'ilMain24x24
        '
        Me.ilMain24x24.ImageStream = CType(resources.GetObject("ilMain24x24.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain24x24.TransparentColor = System.Drawing.Color.Transparent
        Me.ilMain24x24.Images.SetKeyName(0, "Gear.png")
        Me.ilMain24x24.Images.SetKeyName(1, "Schedule.png")
        Me.ilMain24x24.Images.SetKeyName(2, "Calendar.png")
        Me.ilMain24x24.Images.SetKeyName(3, "Undo v2.png")
        Me.ilMain24x24.Images.SetKeyName(4, "Undo.png")
        Me.ilMain24x24.Images.SetKeyName(5, "Compass.png")
        Me.ilMain24x24.Images.SetKeyName(6, "Gift.png")
        Me.ilMain24x24.Images.SetKeyName(7, "Scales.png")
        Me.ilMain24x24.Images.SetKeyName(8, "Options.png")
        Me.ilMain24x24.Images.SetKeyName(9, "Execute.png")
        Me.ilMain24x24.Images.SetKeyName(10, "Server.png")
        Me.ilMain24x24.Images.SetKeyName(11, "ServerExecute.png")
        Me.ilMain24x24.Images.SetKeyName(12, "Categories.png")
        Me.ilMain24x24.Images.SetKeyName(13, "ProjectTracking.png")
        '
        'CommandBarStripElement4
        '
        Me.CommandBarStripElement4.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement4.DisplayName = "CommandBarStripElement4"
        Me.CommandBarStripElement4.Name = "CommandBarStripElement4"
        Me.CommandBarStripElement4.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement4.UseCompatibleTextRendering = False
        '
        'CommandBarStripElement1
        '
        Me.CommandBarStripElement1.DisplayName = "CommandBarStripElement1"
        Me.CommandBarStripElement1.Name = "CommandBarStripElement1"
        '
        'CommandBarStripElement5
        '
        Me.CommandBarStripElement5.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement5.DisplayName = "CommandBarStripElement5"
        Me.CommandBarStripElement5.Name = "CommandBarStripElement5"
        Me.CommandBarStripElement5.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement5.UseCompatibleTextRendering = False
        '
        'CommandBarStripElement6
        '
        Me.CommandBarStripElement6.DisabledTextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement6.DisplayName = "CommandBarStripElement6"
        Me.CommandBarStripElement6.Name = "CommandBarStripElement6"
        Me.CommandBarStripElement6.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.CommandBarStripElement6.UseCompatibleTextRendering = False
        '
        'mnuMainDonate
        '
        Me.mnuMainDonate.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.mnuMainDonate.Name = "mnuMainDonate"
        Me.mnuMainDonate.Text = "Donate!"
        '
        'RadMenu2
        '
        Me.RadMenu2.AutoSize = False
        Me.RadMenu2.Items.AddRange(New Telerik.WinControls.RadItem() {Me.menuMainFile, Me.menuMainTools, Me.menuMainFolders, Me.menuNameTheme, Me.menuMainHelp, Me.mnuMainDonate, Me.mnuMainRATUpdate})
        Me.RadMenu2.Location = New System.Drawing.Point(0, 0)
        Me.RadMenu2.Name = "RadMenu2"
        Me.RadMenu2.Size = New System.Drawing.Size(1157, 25)
        Me.RadMenu2.TabIndex = 2
        Me.RadMenu2.ThemeName = "VisualStudio2022Light"
        '
        'mnuMainRATUpdate
        '
        Me.mnuMainRATUpdate.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMainRATUpdate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(67, Byte), Integer), CType(CType(186, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.mnuMainRATUpdate.Name = "mnuMainRATUpdate"
        Me.mnuMainRATUpdate.Text = "RAT Update Available!"
        Me.mnuMainRATUpdate.ToolTipText = "There is a newer version of RAT available, click here to go to the download page."
        Me.mnuMainRATUpdate.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        '
        'ilMain16x16
        '
        Me.ilMain16x16.ImageStream = CType(resources.GetObject("ilMain16x16.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.ilMain16x16.Images.SetKeyName(0, "GreenLight.png")
        Me.ilMain16x16.Images.SetKeyName(1, "RedLight.png")
        '
        'niMain
        '
        Me.niMain.TooltipText = "7D2D RAT"
        Me.niMain.TrayContextMenu = Me.niMainContext
        Me.niMain.TrayIcon = CType(resources.GetObject("niMain.TrayIcon"), System.Drawing.Icon)
        '
        'toastManager
        '
        Me.toastManager.ToastNotifications.Add(New Telerik.WinControls.UI.RadToastNotification With {.Name = "RATRestart", .Xml = "<toast><visual><binding template=""ToastGeneric""><text>[title]</text><text>[line1]</text><text>[line2]</text><text>[line3]</text></binding></visual></toast>"})
        '
        'niMainContext
        '
        Me.niMainContext.Items.AddRange(New Telerik.WinControls.RadItem() {Me.mnuNiShowRAT, Me.mnuNiCloseRAT})
        '
        'mnuNiShowRAT
        '
        Me.mnuNiShowRAT.Name = "mnuNiShowRAT"
        Me.mnuNiShowRAT.Text = "&Show RAT"
        '
        'mnuNiCloseRAT
        '
        Me.mnuNiCloseRAT.Name = "mnuNiCloseRAT"
        Me.mnuNiCloseRAT.Text = "&Close RAT"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1157, 899)
        Me.Controls.Add(Me.RadButton1)
        Me.Controls.Add(Me.RadStatusStrip1)
        Me.Controls.Add(Me.RadMenu2)
        Me.Controls.Add(Me.mainTabs)
        Me.Controls.Add(Me.cbarMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RAT (Remote Admin Tool) 4"
        Me.ThemeName = "VisualStudio2022Light"
        CType(Me.mainTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainTabs.ResumeLayout(False)
        Me.ConsoleView.ResumeLayout(False)
        Me.ConsoleView.PerformLayout()
        CType(Me.btnConsoleClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbConsoleScrollLock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRawTelnet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbConsoleCommands, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConsoleCommandSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsoleCommand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.playersView.ResumeLayout(False)
        Me.playersView.PerformLayout()
        CType(Me.cbPlayersList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridPlayers.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridPlayers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gameChat.ResumeLayout(False)
        Me.gameChat.PerformLayout()
        CType(Me.btnGameChatClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGameChatInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGameChatScrollLock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGameChat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGameChatSend, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pvDiscordChat.ResumeLayout(False)
        Me.pvDiscordChat.PerformLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstDiscordChannels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDiscordChat.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridDiscordChat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDiscordChatSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscordChatInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pvTabRatLog.ResumeLayout(False)
        Me.pvTabRatLog.PerformLayout()
        CType(Me.btnRatlogClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbRatlogScrollLock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbShowEventVars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRATLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadStatusStrip1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctxPlayerListBuffs.ComboBoxElement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbarMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
