Namespace RAT4
Partial Class FrmGroupEditor
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FrmGroupEditor))
        lstGroups = New Telerik.WinControls.UI.RadListView()
        lstAttrs = New Telerik.WinControls.UI.RadListView()
        RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        txtGroupName = New Telerik.WinControls.UI.RadTextBox()
        txtGroupTag = New Telerik.WinControls.UI.RadTextBox()
        txtGroupDesc = New Telerik.WinControls.UI.RadTextBox()
        RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        btnSaveCustomAttr = New Telerik.WinControls.UI.RadButton()
        btnAttrReset = New Telerik.WinControls.UI.RadButton()
        ilGroups = New ImageList(components)
        btnAttrDelete = New Telerik.WinControls.UI.RadButton()
        btnAttrNew = New Telerik.WinControls.UI.RadButton()
        RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        txtAttrCategory = New Telerik.WinControls.UI.RadTextBox()
        RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        txtAttrValue = New Telerik.WinControls.UI.RadTextBox()
        RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        txtAttrDesc = New Telerik.WinControls.UI.RadTextBox()
        RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        txtAttrKey = New Telerik.WinControls.UI.RadTextBox()
        RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        txtAttrName = New Telerik.WinControls.UI.RadTextBox()
        pvAttribs = New Telerik.WinControls.UI.RadPageView()
        pvBankAndGB = New Telerik.WinControls.UI.RadPageViewPage()
        RadLabel64 = New Telerik.WinControls.UI.RadLabel()
        txtGBItemCommand = New Telerik.WinControls.UI.RadTextBox()
        RadLabel63 = New Telerik.WinControls.UI.RadLabel()
        txtGBFooter = New Telerik.WinControls.UI.RadTextBox()
        chkBankEnabled = New Telerik.WinControls.UI.RadCheckBox()
        RadLabel19 = New Telerik.WinControls.UI.RadLabel()
        RadLabel18 = New Telerik.WinControls.UI.RadLabel()
        RadLabel16 = New Telerik.WinControls.UI.RadLabel()
        txtGBItemRow = New Telerik.WinControls.UI.RadTextBox()
        RadLabel17 = New Telerik.WinControls.UI.RadLabel()
        txtGBHeader = New Telerik.WinControls.UI.RadTextBox()
        spnBankExchangeRate = New Telerik.WinControls.UI.RadSpinEditor()
        RadLabel15 = New Telerik.WinControls.UI.RadLabel()
        RadLabel12 = New Telerik.WinControls.UI.RadLabel()
        txtBankBalanceChanged = New Telerik.WinControls.UI.RadTextBox()
        RadLabel13 = New Telerik.WinControls.UI.RadLabel()
        txtBankWithdrawSuccess = New Telerik.WinControls.UI.RadTextBox()
        RadLabel14 = New Telerik.WinControls.UI.RadLabel()
        txtBankWithdrawFunds = New Telerik.WinControls.UI.RadTextBox()
        RadLabel11 = New Telerik.WinControls.UI.RadLabel()
        txtBankInsufficientFunds = New Telerik.WinControls.UI.RadTextBox()
        RadLabel10 = New Telerik.WinControls.UI.RadLabel()
        txtBankBalance = New Telerik.WinControls.UI.RadTextBox()
        RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        txtBankDisabledMessage = New Telerik.WinControls.UI.RadTextBox()
        pvTeleports = New Telerik.WinControls.UI.RadPageViewPage()
        chkTeleEnabled = New Telerik.WinControls.UI.RadCheckBox()
        RadLabel21 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDisabled = New Telerik.WinControls.UI.RadTextBox()
        spnTeleWaitTime = New Telerik.WinControls.UI.RadSpinEditor()
        spnTeleMaxDestinations = New Telerik.WinControls.UI.RadSpinEditor()
        RadLabel34 = New Telerik.WinControls.UI.RadLabel()
        txtTeleMustWait = New Telerik.WinControls.UI.RadTextBox()
        RadLabel28 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDestUnknown = New Telerik.WinControls.UI.RadTextBox()
        RadLabel29 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDestDeleteFailed = New Telerik.WinControls.UI.RadTextBox()
        RadLabel30 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDestDeleted = New Telerik.WinControls.UI.RadTextBox()
        RadLabel32 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDestItem = New Telerik.WinControls.UI.RadTextBox()
        RadLabel33 = New Telerik.WinControls.UI.RadLabel()
        txtTeleDestHeader = New Telerik.WinControls.UI.RadTextBox()
        RadLabel20 = New Telerik.WinControls.UI.RadLabel()
        RadLabel22 = New Telerik.WinControls.UI.RadLabel()
        RadLabel23 = New Telerik.WinControls.UI.RadLabel()
        txtTeleSaved = New Telerik.WinControls.UI.RadTextBox()
        RadLabel24 = New Telerik.WinControls.UI.RadLabel()
        txtTeleMastDestReached = New Telerik.WinControls.UI.RadTextBox()
        RadLabel25 = New Telerik.WinControls.UI.RadLabel()
        RadLabel26 = New Telerik.WinControls.UI.RadLabel()
        txtTeleCommand = New Telerik.WinControls.UI.RadTextBox()
        RadLabel27 = New Telerik.WinControls.UI.RadLabel()
        txtTeleMessage = New Telerik.WinControls.UI.RadTextBox()
        pvDiscord = New Telerik.WinControls.UI.RadPageViewPage()
        chkPingCheckEnabled = New Telerik.WinControls.UI.RadCheckBox()
        RadLabel61 = New Telerik.WinControls.UI.RadLabel()
        txtDiscordEmbedURL = New Telerik.WinControls.UI.RadTextBox()
        RadLabel46 = New Telerik.WinControls.UI.RadLabel()
        RadLabel42 = New Telerik.WinControls.UI.RadLabel()
        txtItemSpawnCommand = New Telerik.WinControls.UI.RadTextBox()
        RadLabel43 = New Telerik.WinControls.UI.RadLabel()
        txtItemSpawnFooter = New Telerik.WinControls.UI.RadTextBox()
        RadLabel44 = New Telerik.WinControls.UI.RadLabel()
        txtItemSpawnItem = New Telerik.WinControls.UI.RadTextBox()
        RadLabel45 = New Telerik.WinControls.UI.RadLabel()
        txtItemSpawnHeader = New Telerik.WinControls.UI.RadTextBox()
        spnPingCheckMaxFailures = New Telerik.WinControls.UI.RadSpinEditor()
        RadLabel41 = New Telerik.WinControls.UI.RadLabel()
        spnPingCheckMaxPing = New Telerik.WinControls.UI.RadSpinEditor()
        RadLabel39 = New Telerik.WinControls.UI.RadLabel()
        RadLabel40 = New Telerik.WinControls.UI.RadLabel()
        RadLabel38 = New Telerik.WinControls.UI.RadLabel()
        txtDiscordThumbnailURL = New Telerik.WinControls.UI.RadTextBox()
        RadLabel37 = New Telerik.WinControls.UI.RadLabel()
        RadLabel31 = New Telerik.WinControls.UI.RadLabel()
        txtDiscordServerCode = New Telerik.WinControls.UI.RadTextBox()
        RadLabel35 = New Telerik.WinControls.UI.RadLabel()
        txtDiscordPrivateChannel = New Telerik.WinControls.UI.RadTextBox()
        RadLabel36 = New Telerik.WinControls.UI.RadLabel()
        txtDiscordPublicChannel = New Telerik.WinControls.UI.RadTextBox()
        pvServerVoting = New Telerik.WinControls.UI.RadPageViewPage()
        RadLabel62 = New Telerik.WinControls.UI.RadLabel()
        txtServerVoteURL = New Telerik.WinControls.UI.RadTextBox()
        RadLabel59 = New Telerik.WinControls.UI.RadLabel()
        txtServerVotePlayerHasNotVoted = New Telerik.WinControls.UI.RadTextBox()
        chkServerVoteEnabled = New Telerik.WinControls.UI.RadCheckBox()
        cmbServerVoteRewardBags = New Telerik.WinControls.UI.RadDropDownList()
        RadLabel58 = New Telerik.WinControls.UI.RadLabel()
        RadLabel49 = New Telerik.WinControls.UI.RadLabel()
        spnServerVoteMaxItems = New Telerik.WinControls.UI.RadSpinEditor()
        RadLabel50 = New Telerik.WinControls.UI.RadLabel()
        RadLabel51 = New Telerik.WinControls.UI.RadLabel()
        txtServerVoteServerError = New Telerik.WinControls.UI.RadTextBox()
        RadLabel52 = New Telerik.WinControls.UI.RadLabel()
        txtServerVoteRewardClaimed = New Telerik.WinControls.UI.RadTextBox()
        RadLabel53 = New Telerik.WinControls.UI.RadLabel()
        txtServerVoteRewardAlreadyClaimed = New Telerik.WinControls.UI.RadTextBox()
        RadLabel55 = New Telerik.WinControls.UI.RadLabel()
        txtServerVoteDisabledMessage = New Telerik.WinControls.UI.RadTextBox()
        pvMisc = New Telerik.WinControls.UI.RadPageViewPage()
        chkChatModEnabled = New Telerik.WinControls.UI.RadCheckBox()
        chkPlayerPositionWriteJSON = New Telerik.WinControls.UI.RadCheckBox()
        chkPlayerPositionWriteCSV = New Telerik.WinControls.UI.RadCheckBox()
        RadLabel47 = New Telerik.WinControls.UI.RadLabel()
        RadLabel54 = New Telerik.WinControls.UI.RadLabel()
        RadLabel56 = New Telerik.WinControls.UI.RadLabel()
        txtChatSuppressionText = New Telerik.WinControls.UI.RadTextBox()
        RadLabel57 = New Telerik.WinControls.UI.RadLabel()
        txtBloodMoonTonight = New Telerik.WinControls.UI.RadTextBox()
        RadLabel60 = New Telerik.WinControls.UI.RadLabel()
        txtPlayerPositionUpdateFailed = New Telerik.WinControls.UI.RadTextBox()
        pvCustom = New Telerik.WinControls.UI.RadPageViewPage()
        RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        btnGroupSave = New Telerik.WinControls.UI.RadButton()
        btnGroupReset = New Telerik.WinControls.UI.RadButton()
        btnGroupDelete = New Telerik.WinControls.UI.RadButton()
        btnGroupNew = New Telerik.WinControls.UI.RadButton()
        ttGroups = New ToolTip(components)
        ctxAttributes = New Telerik.WinControls.UI.RadContextMenu(components)
        ctxDeleteAttribute = New Telerik.WinControls.UI.RadMenuItem()
        RadContextMenuManager1 = New Telerik.WinControls.UI.RadContextMenuManager()
        RadLabel48 = New Telerik.WinControls.UI.RadLabel()
        CType(lstGroups, ComponentModel.ISupportInitialize).BeginInit()
        CType(lstAttrs, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel3, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel4, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel5, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGroupName, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGroupTag, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGroupDesc, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadGroupBox2, ComponentModel.ISupportInitialize).BeginInit()
        RadGroupBox2.SuspendLayout()
        CType(btnSaveCustomAttr, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnAttrReset, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnAttrDelete, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnAttrNew, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel1, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAttrCategory, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel9, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAttrValue, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel6, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAttrDesc, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel7, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAttrKey, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel8, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAttrName, ComponentModel.ISupportInitialize).BeginInit()
        CType(pvAttribs, ComponentModel.ISupportInitialize).BeginInit()
        pvAttribs.SuspendLayout()
        pvBankAndGB.SuspendLayout()
        CType(RadLabel64, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGBItemCommand, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel63, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGBFooter, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkBankEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel19, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel18, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel16, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGBItemRow, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel17, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGBHeader, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnBankExchangeRate, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel15, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel12, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankBalanceChanged, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel13, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankWithdrawSuccess, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel14, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankWithdrawFunds, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel11, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankInsufficientFunds, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel10, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankBalance, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel2, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBankDisabledMessage, ComponentModel.ISupportInitialize).BeginInit()
        pvTeleports.SuspendLayout()
        CType(chkTeleEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel21, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDisabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnTeleWaitTime, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnTeleMaxDestinations, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel34, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleMustWait, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel28, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDestUnknown, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel29, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDestDeleteFailed, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel30, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDestDeleted, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel32, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDestItem, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel33, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleDestHeader, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel20, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel22, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel23, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleSaved, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel24, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleMastDestReached, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel25, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel26, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleCommand, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel27, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTeleMessage, ComponentModel.ISupportInitialize).BeginInit()
        pvDiscord.SuspendLayout()
        CType(chkPingCheckEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel61, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDiscordEmbedURL, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel46, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel42, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtItemSpawnCommand, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel43, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtItemSpawnFooter, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel44, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtItemSpawnItem, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel45, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtItemSpawnHeader, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnPingCheckMaxFailures, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel41, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnPingCheckMaxPing, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel39, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel40, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel38, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDiscordThumbnailURL, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel37, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel31, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDiscordServerCode, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel35, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDiscordPrivateChannel, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel36, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDiscordPublicChannel, ComponentModel.ISupportInitialize).BeginInit()
        pvServerVoting.SuspendLayout()
        CType(RadLabel62, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVoteURL, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel59, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVotePlayerHasNotVoted, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkServerVoteEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(cmbServerVoteRewardBags, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel58, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel49, ComponentModel.ISupportInitialize).BeginInit()
        CType(spnServerVoteMaxItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel50, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel51, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVoteServerError, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel52, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVoteRewardClaimed, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel53, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVoteRewardAlreadyClaimed, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel55, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServerVoteDisabledMessage, ComponentModel.ISupportInitialize).BeginInit()
        pvMisc.SuspendLayout()
        CType(chkChatModEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPlayerPositionWriteJSON, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkPlayerPositionWriteCSV, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel47, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel54, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel56, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtChatSuppressionText, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel57, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBloodMoonTonight, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel60, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPlayerPositionUpdateFailed, ComponentModel.ISupportInitialize).BeginInit()
        pvCustom.SuspendLayout()
        CType(RadGroupBox1, ComponentModel.ISupportInitialize).BeginInit()
        RadGroupBox1.SuspendLayout()
        CType(btnGroupSave, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnGroupReset, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnGroupDelete, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnGroupNew, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel48, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' lstGroups
        ' 
        lstGroups.GroupItemSize = New Size(200, 24)
        lstGroups.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide
        lstGroups.ItemSize = New Size(200, 24)
        lstGroups.Location = New Point(22, 21)
        lstGroups.Name = "lstGroups"
        lstGroups.Size = New Size(189, 142)
        lstGroups.TabIndex = 1
        ' 
        ' lstAttrs
        ' 
        lstAttrs.GroupItemSize = New Size(200, 24)
        lstAttrs.HorizontalScrollState = Telerik.WinControls.UI.ScrollState.AlwaysHide
        lstAttrs.ItemSize = New Size(200, 24)
        lstAttrs.Location = New Point(17, 21)
        lstAttrs.Name = "lstAttrs"
        lstAttrs.Size = New Size(275, 376)
        lstAttrs.TabIndex = 5
        ' 
        ' RadLabel3
        ' 
        RadLabel3.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel3.Location = New Point(269, 22)
        RadLabel3.Name = "RadLabel3"
        RadLabel3.Size = New Size(36, 18)
        RadLabel3.TabIndex = 4
        RadLabel3.Text = "Name"
        ' 
        ' RadLabel4
        ' 
        RadLabel4.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel4.Location = New Point(280, 50)
        RadLabel4.Name = "RadLabel4"
        RadLabel4.Size = New Size(25, 18)
        RadLabel4.TabIndex = 5
        RadLabel4.Text = "Tag"
        ' 
        ' RadLabel5
        ' 
        RadLabel5.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel5.Location = New Point(242, 78)
        RadLabel5.Name = "RadLabel5"
        RadLabel5.Size = New Size(63, 18)
        RadLabel5.TabIndex = 6
        RadLabel5.Text = "Description"
        ' 
        ' txtGroupName
        ' 
        txtGroupName.Location = New Point(311, 20)
        txtGroupName.Name = "txtGroupName"
        txtGroupName.Size = New Size(191, 22)
        txtGroupName.TabIndex = 2
        ' 
        ' txtGroupTag
        ' 
        txtGroupTag.Location = New Point(311, 48)
        txtGroupTag.Name = "txtGroupTag"
        txtGroupTag.Size = New Size(191, 22)
        txtGroupTag.TabIndex = 3
        ' 
        ' txtGroupDesc
        ' 
        txtGroupDesc.Location = New Point(311, 76)
        txtGroupDesc.Multiline = True
        txtGroupDesc.Name = "txtGroupDesc"
        txtGroupDesc.RootElement.StretchVertically = True
        txtGroupDesc.Size = New Size(385, 89)
        txtGroupDesc.TabIndex = 4
        ' 
        ' RadGroupBox2
        ' 
        RadGroupBox2.AccessibleRole = AccessibleRole.Grouping
        RadGroupBox2.Controls.Add(btnSaveCustomAttr)
        RadGroupBox2.Controls.Add(btnAttrReset)
        RadGroupBox2.Controls.Add(btnAttrDelete)
        RadGroupBox2.Controls.Add(btnAttrNew)
        RadGroupBox2.Controls.Add(RadLabel1)
        RadGroupBox2.Controls.Add(txtAttrCategory)
        RadGroupBox2.Controls.Add(RadLabel9)
        RadGroupBox2.Controls.Add(txtAttrValue)
        RadGroupBox2.Controls.Add(RadLabel6)
        RadGroupBox2.Controls.Add(txtAttrDesc)
        RadGroupBox2.Controls.Add(lstAttrs)
        RadGroupBox2.Controls.Add(RadLabel7)
        RadGroupBox2.Controls.Add(txtAttrKey)
        RadGroupBox2.Controls.Add(RadLabel8)
        RadGroupBox2.Controls.Add(txtAttrName)
        RadGroupBox2.HeaderMargin = New Padding(1)
        RadGroupBox2.HeaderText = "[ Attributes ]"
        RadGroupBox2.Location = New Point(16, 14)
        RadGroupBox2.Name = "RadGroupBox2"
        RadGroupBox2.Size = New Size(941, 417)
        RadGroupBox2.TabIndex = 11
        RadGroupBox2.Text = "[ Attributes ]"
        ' 
        ' btnSaveCustomAttr
        ' 
        btnSaveCustomAttr.Image = CType(resources.GetObject("btnSaveCustomAttr.Image"), Image)
        btnSaveCustomAttr.ImageKey = "Document2New.png"
        btnSaveCustomAttr.Location = New Point(371, 347)
        btnSaveCustomAttr.Name = "btnSaveCustomAttr"
        btnSaveCustomAttr.Size = New Size(122, 24)
        btnSaveCustomAttr.TabIndex = 17
        btnSaveCustomAttr.Text = "&Save Attribute"
        ' 
        ' btnAttrReset
        ' 
        btnAttrReset.ImageKey = "Undo.png"
        btnAttrReset.ImageList = ilGroups
        btnAttrReset.Location = New Point(755, 347)
        btnAttrReset.Name = "btnAttrReset"
        btnAttrReset.Size = New Size(122, 24)
        btnAttrReset.TabIndex = 16
        btnAttrReset.Text = "& Reset Attribute"
        ' 
        ' ilGroups
        ' 
        ilGroups.ImageStream = CType(resources.GetObject("ilGroups.ImageStream"), ImageListStreamer)
        ilGroups.TransparentColor = Color.Transparent
        ilGroups.Images.SetKeyName(0, "Document2New.png")
        ilGroups.Images.SetKeyName(1, "Save.png")
        ilGroups.Images.SetKeyName(2, "Delete.png")
        ilGroups.Images.SetKeyName(3, "Undo.png")
        ' 
        ' btnAttrDelete
        ' 
        btnAttrDelete.ImageKey = "Delete.png"
        btnAttrDelete.ImageList = ilGroups
        btnAttrDelete.Location = New Point(627, 347)
        btnAttrDelete.Name = "btnAttrDelete"
        btnAttrDelete.Size = New Size(122, 24)
        btnAttrDelete.TabIndex = 15
        btnAttrDelete.Text = "&  Delete Attribute"
        ' 
        ' btnAttrNew
        ' 
        btnAttrNew.ImageKey = "Document2New.png"
        btnAttrNew.ImageList = ilGroups
        btnAttrNew.Location = New Point(499, 347)
        btnAttrNew.Name = "btnAttrNew"
        btnAttrNew.Size = New Size(122, 24)
        btnAttrNew.TabIndex = 14
        btnAttrNew.Text = "&New Attribute"
        ' 
        ' RadLabel1
        ' 
        RadLabel1.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel1.Location = New Point(314, 81)
        RadLabel1.Name = "RadLabel1"
        RadLabel1.Size = New Size(51, 18)
        RadLabel1.TabIndex = 13
        RadLabel1.Text = "Category"
        ' 
        ' txtAttrCategory
        ' 
        txtAttrCategory.Location = New Point(371, 77)
        txtAttrCategory.Name = "txtAttrCategory"
        txtAttrCategory.Size = New Size(323, 22)
        txtAttrCategory.TabIndex = 7
        ' 
        ' RadLabel9
        ' 
        RadLabel9.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel9.Location = New Point(331, 135)
        RadLabel9.Name = "RadLabel9"
        RadLabel9.Size = New Size(34, 18)
        RadLabel9.TabIndex = 11
        RadLabel9.Text = "Value"
        ' 
        ' txtAttrValue
        ' 
        txtAttrValue.Location = New Point(371, 133)
        txtAttrValue.Multiline = True
        txtAttrValue.Name = "txtAttrValue"
        txtAttrValue.RootElement.StretchVertically = True
        txtAttrValue.Size = New Size(544, 99)
        txtAttrValue.TabIndex = 9
        ' 
        ' RadLabel6
        ' 
        RadLabel6.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel6.Location = New Point(329, 51)
        RadLabel6.Name = "RadLabel6"
        RadLabel6.Size = New Size(36, 18)
        RadLabel6.TabIndex = 4
        RadLabel6.Text = "Name"
        ' 
        ' txtAttrDesc
        ' 
        txtAttrDesc.Location = New Point(371, 238)
        txtAttrDesc.Multiline = True
        txtAttrDesc.Name = "txtAttrDesc"
        txtAttrDesc.RootElement.StretchVertically = True
        txtAttrDesc.Size = New Size(544, 92)
        txtAttrDesc.TabIndex = 10
        ' 
        ' RadLabel7
        ' 
        RadLabel7.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel7.Location = New Point(341, 107)
        RadLabel7.Name = "RadLabel7"
        RadLabel7.Size = New Size(24, 18)
        RadLabel7.TabIndex = 5
        RadLabel7.Text = "Key"
        ' 
        ' txtAttrKey
        ' 
        txtAttrKey.Location = New Point(371, 105)
        txtAttrKey.Name = "txtAttrKey"
        txtAttrKey.Size = New Size(544, 22)
        txtAttrKey.TabIndex = 8
        ' 
        ' RadLabel8
        ' 
        RadLabel8.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel8.Location = New Point(302, 240)
        RadLabel8.Name = "RadLabel8"
        RadLabel8.Size = New Size(63, 18)
        RadLabel8.TabIndex = 6
        RadLabel8.Text = "Description"
        ' 
        ' txtAttrName
        ' 
        txtAttrName.Location = New Point(371, 49)
        txtAttrName.Name = "txtAttrName"
        txtAttrName.Size = New Size(323, 22)
        txtAttrName.TabIndex = 6
        ' 
        ' pvAttribs
        ' 
        pvAttribs.Controls.Add(pvBankAndGB)
        pvAttribs.Controls.Add(pvTeleports)
        pvAttribs.Controls.Add(pvDiscord)
        pvAttribs.Controls.Add(pvServerVoting)
        pvAttribs.Controls.Add(pvMisc)
        pvAttribs.Controls.Add(pvCustom)
        pvAttribs.DefaultPage = pvBankAndGB
        pvAttribs.Location = New Point(12, 221)
        pvAttribs.Name = "pvAttribs"
        pvAttribs.SelectedPage = pvServerVoting
        pvAttribs.Size = New Size(992, 505)
        pvAttribs.TabIndex = 12
        CType(pvAttribs.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = CType(-1, Telerik.WinControls.UI.StripViewButtons)
        ' 
        ' pvBankAndGB
        ' 
        pvBankAndGB.Controls.Add(RadLabel64)
        pvBankAndGB.Controls.Add(txtGBItemCommand)
        pvBankAndGB.Controls.Add(RadLabel63)
        pvBankAndGB.Controls.Add(txtGBFooter)
        pvBankAndGB.Controls.Add(chkBankEnabled)
        pvBankAndGB.Controls.Add(RadLabel19)
        pvBankAndGB.Controls.Add(RadLabel18)
        pvBankAndGB.Controls.Add(RadLabel16)
        pvBankAndGB.Controls.Add(txtGBItemRow)
        pvBankAndGB.Controls.Add(RadLabel17)
        pvBankAndGB.Controls.Add(txtGBHeader)
        pvBankAndGB.Controls.Add(spnBankExchangeRate)
        pvBankAndGB.Controls.Add(RadLabel15)
        pvBankAndGB.Controls.Add(RadLabel12)
        pvBankAndGB.Controls.Add(txtBankBalanceChanged)
        pvBankAndGB.Controls.Add(RadLabel13)
        pvBankAndGB.Controls.Add(txtBankWithdrawSuccess)
        pvBankAndGB.Controls.Add(RadLabel14)
        pvBankAndGB.Controls.Add(txtBankWithdrawFunds)
        pvBankAndGB.Controls.Add(RadLabel11)
        pvBankAndGB.Controls.Add(txtBankInsufficientFunds)
        pvBankAndGB.Controls.Add(RadLabel10)
        pvBankAndGB.Controls.Add(txtBankBalance)
        pvBankAndGB.Controls.Add(RadLabel2)
        pvBankAndGB.Controls.Add(txtBankDisabledMessage)
        pvBankAndGB.ItemSize = New SizeF(99F, 19F)
        pvBankAndGB.Location = New Point(6, 25)
        pvBankAndGB.Name = "pvBankAndGB"
        pvBankAndGB.Size = New Size(980, 474)
        pvBankAndGB.Text = "Bank & Grabbag"
        ' 
        ' RadLabel64
        ' 
        RadLabel64.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel64.Location = New Point(78, 404)
        RadLabel64.Name = "RadLabel64"
        RadContextMenuManager1.SetRadContextMenu(RadLabel64, ctxAttributes)
        RadLabel64.Size = New Size(84, 18)
        RadLabel64.TabIndex = 89
        RadLabel64.Tag = "grabbag_item_cmd"
        RadLabel64.Text = "Item Command"
        ' 
        ' txtGBItemCommand
        ' 
        txtGBItemCommand.Location = New Point(168, 402)
        txtGBItemCommand.Name = "txtGBItemCommand"
        txtGBItemCommand.Size = New Size(697, 22)
        txtGBItemCommand.TabIndex = 88
        txtGBItemCommand.Tag = "grabbag_item_cmd"
        ' 
        ' RadLabel63
        ' 
        RadLabel63.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel63.Location = New Point(123, 376)
        RadLabel63.Name = "RadLabel63"
        RadContextMenuManager1.SetRadContextMenu(RadLabel63, ctxAttributes)
        RadLabel63.Size = New Size(39, 18)
        RadLabel63.TabIndex = 87
        RadLabel63.Tag = "grabbag_footer_txt"
        RadLabel63.Text = "Footer"
        ' 
        ' txtGBFooter
        ' 
        txtGBFooter.Location = New Point(168, 374)
        txtGBFooter.Name = "txtGBFooter"
        txtGBFooter.Size = New Size(697, 22)
        txtGBFooter.TabIndex = 86
        txtGBFooter.Tag = "grabbag_footer_txt"
        ' 
        ' chkBankEnabled
        ' 
        chkBankEnabled.Location = New Point(170, 56)
        chkBankEnabled.Name = "chkBankEnabled"
        chkBankEnabled.Size = New Size(62, 17)
        chkBankEnabled.TabIndex = 85
        chkBankEnabled.Tag = "bank_enabled"
        chkBankEnabled.Text = "Enabled"
        ' 
        ' RadLabel19
        ' 
        RadLabel19.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel19.Location = New Point(91, 290)
        RadLabel19.Name = "RadLabel19"
        RadLabel19.Size = New Size(71, 21)
        RadLabel19.TabIndex = 20
        RadLabel19.Text = "Grab Bags"
        ' 
        ' RadLabel18
        ' 
        RadLabel18.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel18.Location = New Point(104, 32)
        RadLabel18.Name = "RadLabel18"
        RadLabel18.Size = New Size(58, 21)
        RadLabel18.TabIndex = 19
        RadLabel18.Text = "Banking"
        ' 
        ' RadLabel16
        ' 
        RadLabel16.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel16.Location = New Point(109, 348)
        RadLabel16.Name = "RadLabel16"
        RadContextMenuManager1.SetRadContextMenu(RadLabel16, ctxAttributes)
        RadLabel16.Size = New Size(53, 18)
        RadLabel16.TabIndex = 18
        RadLabel16.Tag = "grabbag_row_txt"
        RadLabel16.Text = "Item Row"
        ' 
        ' txtGBItemRow
        ' 
        txtGBItemRow.Location = New Point(168, 346)
        txtGBItemRow.Name = "txtGBItemRow"
        txtGBItemRow.Size = New Size(697, 22)
        txtGBItemRow.TabIndex = 17
        txtGBItemRow.Tag = "grabbag_row_txt"
        ' 
        ' RadLabel17
        ' 
        RadLabel17.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel17.Location = New Point(120, 320)
        RadLabel17.Name = "RadLabel17"
        RadContextMenuManager1.SetRadContextMenu(RadLabel17, ctxAttributes)
        RadLabel17.Size = New Size(42, 18)
        RadLabel17.TabIndex = 16
        RadLabel17.Tag = "grabbag_header_txt"
        RadLabel17.Text = "Header"
        ' 
        ' txtGBHeader
        ' 
        txtGBHeader.Location = New Point(168, 318)
        txtGBHeader.Name = "txtGBHeader"
        txtGBHeader.Size = New Size(697, 22)
        txtGBHeader.TabIndex = 15
        txtGBHeader.Tag = "grabbag_header_txt"
        ' 
        ' spnBankExchangeRate
        ' 
        spnBankExchangeRate.Location = New Point(168, 79)
        spnBankExchangeRate.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        spnBankExchangeRate.Name = "spnBankExchangeRate"
        spnBankExchangeRate.NullableValue = New Decimal?(New Decimal(New Integer() {5, 0, 0, 0}))
        spnBankExchangeRate.Size = New Size(56, 22)
        spnBankExchangeRate.TabIndex = 14
        spnBankExchangeRate.Tag = "bank_exchange_rate"
        spnBankExchangeRate.TextAlignment = HorizontalAlignment.Center
        spnBankExchangeRate.Value = New Decimal(New Integer() {5, 0, 0, 0})
        ' 
        ' RadLabel15
        ' 
        RadLabel15.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel15.Location = New Point(83, 81)
        RadLabel15.Name = "RadLabel15"
        RadContextMenuManager1.SetRadContextMenu(RadLabel15, ctxAttributes)
        RadLabel15.Size = New Size(79, 18)
        RadLabel15.TabIndex = 13
        RadLabel15.Tag = "bank_exchange_rate"
        RadLabel15.Text = "Exchange Rate"
        ' 
        ' RadLabel12
        ' 
        RadLabel12.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel12.Location = New Point(70, 249)
        RadLabel12.Name = "RadLabel12"
        RadContextMenuManager1.SetRadContextMenu(RadLabel12, ctxAttributes)
        RadLabel12.Size = New Size(92, 18)
        RadLabel12.TabIndex = 12
        RadLabel12.Tag = "bank_funds_changed_txt"
        RadLabel12.Text = "Balance Changed"
        ' 
        ' txtBankBalanceChanged
        ' 
        txtBankBalanceChanged.Location = New Point(168, 247)
        txtBankBalanceChanged.Name = "txtBankBalanceChanged"
        txtBankBalanceChanged.Size = New Size(697, 22)
        txtBankBalanceChanged.TabIndex = 11
        txtBankBalanceChanged.Tag = "bank_funds_changed_txt"
        ' 
        ' RadLabel13
        ' 
        RadLabel13.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel13.Location = New Point(66, 221)
        RadLabel13.Name = "RadLabel13"
        RadContextMenuManager1.SetRadContextMenu(RadLabel13, ctxAttributes)
        RadLabel13.Size = New Size(96, 18)
        RadLabel13.TabIndex = 10
        RadLabel13.Tag = "bank_withdraw_txt"
        RadLabel13.Text = "Withdraw Success"
        ' 
        ' txtBankWithdrawSuccess
        ' 
        txtBankWithdrawSuccess.Location = New Point(168, 219)
        txtBankWithdrawSuccess.Name = "txtBankWithdrawSuccess"
        txtBankWithdrawSuccess.Size = New Size(697, 22)
        txtBankWithdrawSuccess.TabIndex = 9
        txtBankWithdrawSuccess.Tag = "bank_withdraw_txt"
        ' 
        ' RadLabel14
        ' 
        RadLabel14.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel14.Location = New Point(75, 193)
        RadLabel14.Name = "RadLabel14"
        RadContextMenuManager1.SetRadContextMenu(RadLabel14, ctxAttributes)
        RadLabel14.Size = New Size(87, 18)
        RadLabel14.TabIndex = 8
        RadLabel14.Tag = "bank_exchange_cmd"
        RadLabel14.Text = "Withdraw Funds"
        ' 
        ' txtBankWithdrawFunds
        ' 
        txtBankWithdrawFunds.Location = New Point(168, 191)
        txtBankWithdrawFunds.Name = "txtBankWithdrawFunds"
        txtBankWithdrawFunds.Size = New Size(698, 22)
        txtBankWithdrawFunds.TabIndex = 7
        txtBankWithdrawFunds.Tag = "bank_exchange_cmd"
        ' 
        ' RadLabel11
        ' 
        RadLabel11.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel11.Location = New Point(68, 165)
        RadLabel11.Name = "RadLabel11"
        RadContextMenuManager1.SetRadContextMenu(RadLabel11, ctxAttributes)
        RadLabel11.Size = New Size(94, 18)
        RadLabel11.TabIndex = 6
        RadLabel11.Tag = "bank_has_funds_false_txt"
        RadLabel11.Text = "Insufficient Funds"
        ' 
        ' txtBankInsufficientFunds
        ' 
        txtBankInsufficientFunds.Location = New Point(168, 163)
        txtBankInsufficientFunds.Name = "txtBankInsufficientFunds"
        txtBankInsufficientFunds.Size = New Size(698, 22)
        txtBankInsufficientFunds.TabIndex = 5
        txtBankInsufficientFunds.Tag = "bank_has_funds_false_txt"
        ' 
        ' RadLabel10
        ' 
        RadLabel10.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel10.Location = New Point(117, 137)
        RadLabel10.Name = "RadLabel10"
        RadContextMenuManager1.SetRadContextMenu(RadLabel10, ctxAttributes)
        RadLabel10.Size = New Size(45, 18)
        RadLabel10.TabIndex = 4
        RadLabel10.Tag = "bank_balance_txt"
        RadLabel10.Text = "Balance"
        ' 
        ' txtBankBalance
        ' 
        txtBankBalance.Location = New Point(168, 135)
        txtBankBalance.Name = "txtBankBalance"
        txtBankBalance.Size = New Size(698, 22)
        txtBankBalance.TabIndex = 3
        txtBankBalance.Tag = "bank_balance_txt"
        ' 
        ' RadLabel2
        ' 
        RadLabel2.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel2.Location = New Point(113, 109)
        RadLabel2.Name = "RadLabel2"
        RadContextMenuManager1.SetRadContextMenu(RadLabel2, ctxAttributes)
        RadLabel2.Size = New Size(49, 18)
        RadLabel2.TabIndex = 2
        RadLabel2.Tag = "bank_disabled_txt"
        RadLabel2.Text = "Disabled"
        ' 
        ' txtBankDisabledMessage
        ' 
        txtBankDisabledMessage.Location = New Point(168, 107)
        txtBankDisabledMessage.Name = "txtBankDisabledMessage"
        txtBankDisabledMessage.Size = New Size(699, 22)
        txtBankDisabledMessage.TabIndex = 1
        txtBankDisabledMessage.Tag = "bank_disabled_txt"
        ' 
        ' pvTeleports
        ' 
        pvTeleports.Controls.Add(chkTeleEnabled)
        pvTeleports.Controls.Add(RadLabel21)
        pvTeleports.Controls.Add(txtTeleDisabled)
        pvTeleports.Controls.Add(spnTeleWaitTime)
        pvTeleports.Controls.Add(spnTeleMaxDestinations)
        pvTeleports.Controls.Add(RadLabel34)
        pvTeleports.Controls.Add(txtTeleMustWait)
        pvTeleports.Controls.Add(RadLabel28)
        pvTeleports.Controls.Add(txtTeleDestUnknown)
        pvTeleports.Controls.Add(RadLabel29)
        pvTeleports.Controls.Add(txtTeleDestDeleteFailed)
        pvTeleports.Controls.Add(RadLabel30)
        pvTeleports.Controls.Add(txtTeleDestDeleted)
        pvTeleports.Controls.Add(RadLabel32)
        pvTeleports.Controls.Add(txtTeleDestItem)
        pvTeleports.Controls.Add(RadLabel33)
        pvTeleports.Controls.Add(txtTeleDestHeader)
        pvTeleports.Controls.Add(RadLabel20)
        pvTeleports.Controls.Add(RadLabel22)
        pvTeleports.Controls.Add(RadLabel23)
        pvTeleports.Controls.Add(txtTeleSaved)
        pvTeleports.Controls.Add(RadLabel24)
        pvTeleports.Controls.Add(txtTeleMastDestReached)
        pvTeleports.Controls.Add(RadLabel25)
        pvTeleports.Controls.Add(RadLabel26)
        pvTeleports.Controls.Add(txtTeleCommand)
        pvTeleports.Controls.Add(RadLabel27)
        pvTeleports.Controls.Add(txtTeleMessage)
        pvTeleports.ItemSize = New SizeF(59F, 19F)
        pvTeleports.Location = New Point(6, 25)
        pvTeleports.Name = "pvTeleports"
        pvTeleports.Size = New Size(980, 474)
        pvTeleports.Text = "Teleports"
        ' 
        ' chkTeleEnabled
        ' 
        chkTeleEnabled.Location = New Point(165, 41)
        chkTeleEnabled.Name = "chkTeleEnabled"
        chkTeleEnabled.Size = New Size(62, 17)
        chkTeleEnabled.TabIndex = 86
        chkTeleEnabled.Tag = "tele_enabled"
        chkTeleEnabled.Text = "Enabled"
        ' 
        ' RadLabel21
        ' 
        RadLabel21.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel21.Location = New Point(60, 402)
        RadLabel21.Name = "RadLabel21"
        RadLabel21.Size = New Size(99, 18)
        RadLabel21.TabIndex = 53
        RadLabel21.Tag = "tele_disabled_txt"
        RadLabel21.Text = "Teleports Disabled"
        ' 
        ' txtTeleDisabled
        ' 
        txtTeleDisabled.Location = New Point(165, 400)
        txtTeleDisabled.Name = "txtTeleDisabled"
        txtTeleDisabled.Size = New Size(700, 22)
        txtTeleDisabled.TabIndex = 52
        txtTeleDisabled.Tag = "tele_disabled_txt"
        ' 
        ' spnTeleWaitTime
        ' 
        spnTeleWaitTime.Location = New Point(165, 204)
        spnTeleWaitTime.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        spnTeleWaitTime.Name = "spnTeleWaitTime"
        spnTeleWaitTime.NullableValue = New Decimal?(New Decimal(New Integer() {30, 0, 0, 0}))
        spnTeleWaitTime.Size = New Size(56, 22)
        spnTeleWaitTime.TabIndex = 51
        spnTeleWaitTime.Tag = "tele_wait_time"
        spnTeleWaitTime.TextAlignment = HorizontalAlignment.Center
        spnTeleWaitTime.Value = New Decimal(New Integer() {30, 0, 0, 0})
        ' 
        ' spnTeleMaxDestinations
        ' 
        spnTeleMaxDestinations.Location = New Point(165, 120)
        spnTeleMaxDestinations.Name = "spnTeleMaxDestinations"
        spnTeleMaxDestinations.NullableValue = New Decimal?(New Decimal(New Integer() {3, 0, 0, 0}))
        spnTeleMaxDestinations.Size = New Size(56, 22)
        spnTeleMaxDestinations.TabIndex = 50
        spnTeleMaxDestinations.Tag = "tele_max_destinations"
        spnTeleMaxDestinations.TextAlignment = HorizontalAlignment.Center
        spnTeleMaxDestinations.Value = New Decimal(New Integer() {3, 0, 0, 0})
        ' 
        ' RadLabel34
        ' 
        RadLabel34.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel34.Location = New Point(57, 374)
        RadLabel34.Name = "RadLabel34"
        RadLabel34.Size = New Size(102, 18)
        RadLabel34.TabIndex = 49
        RadLabel34.Tag = "tele_must_wait_txt"
        RadLabel34.Text = "Teleport Must Wait"
        ' 
        ' txtTeleMustWait
        ' 
        txtTeleMustWait.Location = New Point(165, 372)
        txtTeleMustWait.Name = "txtTeleMustWait"
        txtTeleMustWait.Size = New Size(700, 22)
        txtTeleMustWait.TabIndex = 48
        txtTeleMustWait.Tag = "tele_must_wait_txt"
        ' 
        ' RadLabel28
        ' 
        RadLabel28.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel28.Location = New Point(45, 346)
        RadLabel28.Name = "RadLabel28"
        RadLabel28.Size = New Size(114, 18)
        RadLabel28.TabIndex = 47
        RadLabel28.Tag = "tele_not_found_txt"
        RadLabel28.Text = "Destination Unknown"
        ' 
        ' txtTeleDestUnknown
        ' 
        txtTeleDestUnknown.Location = New Point(165, 344)
        txtTeleDestUnknown.Name = "txtTeleDestUnknown"
        txtTeleDestUnknown.Size = New Size(700, 22)
        txtTeleDestUnknown.TabIndex = 46
        txtTeleDestUnknown.Tag = "tele_not_found_txt"
        ' 
        ' RadLabel29
        ' 
        RadLabel29.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel29.Location = New Point(28, 318)
        RadLabel29.Name = "RadLabel29"
        RadLabel29.Size = New Size(131, 18)
        RadLabel29.TabIndex = 45
        RadLabel29.Tag = "tele_delete_failed_txt"
        RadLabel29.Text = "Destination Delete Failed"
        ' 
        ' txtTeleDestDeleteFailed
        ' 
        txtTeleDestDeleteFailed.Location = New Point(165, 316)
        txtTeleDestDeleteFailed.Name = "txtTeleDestDeleteFailed"
        txtTeleDestDeleteFailed.Size = New Size(700, 22)
        txtTeleDestDeleteFailed.TabIndex = 44
        txtTeleDestDeleteFailed.Tag = "tele_delete_failed_txt"
        ' 
        ' RadLabel30
        ' 
        RadLabel30.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel30.Location = New Point(54, 290)
        RadLabel30.Name = "RadLabel30"
        RadLabel30.Size = New Size(105, 18)
        RadLabel30.TabIndex = 43
        RadLabel30.Tag = "tele_deleted_txt"
        RadLabel30.Text = "Destination Deleted"
        ' 
        ' txtTeleDestDeleted
        ' 
        txtTeleDestDeleted.Location = New Point(165, 288)
        txtTeleDestDeleted.Name = "txtTeleDestDeleted"
        txtTeleDestDeleted.Size = New Size(700, 22)
        txtTeleDestDeleted.TabIndex = 42
        txtTeleDestDeleted.Tag = "tele_deleted_txt"
        ' 
        ' RadLabel32
        ' 
        RadLabel32.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel32.Location = New Point(70, 262)
        RadLabel32.Name = "RadLabel32"
        RadLabel32.Size = New Size(89, 18)
        RadLabel32.TabIndex = 39
        RadLabel32.Tag = "tele_dests_list_item_txt"
        RadLabel32.Text = "Destination Item"
        ' 
        ' txtTeleDestItem
        ' 
        txtTeleDestItem.Location = New Point(165, 260)
        txtTeleDestItem.Name = "txtTeleDestItem"
        txtTeleDestItem.Size = New Size(700, 22)
        txtTeleDestItem.TabIndex = 38
        txtTeleDestItem.Tag = "tele_dests_list_item_txt"
        ' 
        ' RadLabel33
        ' 
        RadLabel33.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel33.Location = New Point(56, 234)
        RadLabel33.Name = "RadLabel33"
        RadLabel33.Size = New Size(103, 18)
        RadLabel33.TabIndex = 37
        RadLabel33.Tag = "tele_dests_list_header_txt"
        RadLabel33.Text = "Destination Header"
        ' 
        ' txtTeleDestHeader
        ' 
        txtTeleDestHeader.Location = New Point(165, 232)
        txtTeleDestHeader.Name = "txtTeleDestHeader"
        txtTeleDestHeader.Size = New Size(700, 22)
        txtTeleDestHeader.TabIndex = 36
        txtTeleDestHeader.Tag = "tele_dests_list_header_txt"
        ' 
        ' RadLabel20
        ' 
        RadLabel20.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel20.Location = New Point(101, 17)
        RadLabel20.Name = "RadLabel20"
        RadLabel20.Size = New Size(66, 21)
        RadLabel20.TabIndex = 35
        RadLabel20.Text = "Teleports"
        ' 
        ' RadLabel22
        ' 
        RadLabel22.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel22.Location = New Point(102, 206)
        RadLabel22.Name = "RadLabel22"
        RadLabel22.Size = New Size(57, 18)
        RadLabel22.TabIndex = 32
        RadLabel22.Tag = "tele_wait_time"
        RadLabel22.Text = "Wait Time"
        ' 
        ' RadLabel23
        ' 
        RadLabel23.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel23.Location = New Point(63, 178)
        RadLabel23.Name = "RadLabel23"
        RadLabel23.Size = New Size(96, 18)
        RadLabel23.TabIndex = 30
        RadLabel23.Tag = "tele_saved_txt"
        RadLabel23.Text = "Destination Saved"
        ' 
        ' txtTeleSaved
        ' 
        txtTeleSaved.Location = New Point(165, 176)
        txtTeleSaved.Name = "txtTeleSaved"
        txtTeleSaved.Size = New Size(700, 22)
        txtTeleSaved.TabIndex = 29
        txtTeleSaved.Tag = "tele_saved_txt"
        ' 
        ' RadLabel24
        ' 
        RadLabel24.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel24.Location = New Point(60, 150)
        RadLabel24.Name = "RadLabel24"
        RadLabel24.Size = New Size(99, 18)
        RadLabel24.TabIndex = 28
        RadLabel24.Tag = "tele_max_destinations_txt"
        RadLabel24.Text = "Max Dest Reached"
        ' 
        ' txtTeleMastDestReached
        ' 
        txtTeleMastDestReached.Location = New Point(165, 148)
        txtTeleMastDestReached.Name = "txtTeleMastDestReached"
        txtTeleMastDestReached.Size = New Size(700, 22)
        txtTeleMastDestReached.TabIndex = 27
        txtTeleMastDestReached.Tag = "tele_max_destinations_txt"
        ' 
        ' RadLabel25
        ' 
        RadLabel25.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel25.Location = New Point(67, 122)
        RadLabel25.Name = "RadLabel25"
        RadLabel25.Size = New Size(92, 18)
        RadLabel25.TabIndex = 26
        RadLabel25.Tag = "tele_max_destinations"
        RadLabel25.Text = "Max Destinations"
        ' 
        ' RadLabel26
        ' 
        RadLabel26.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel26.Location = New Point(56, 94)
        RadLabel26.Name = "RadLabel26"
        RadLabel26.Size = New Size(103, 18)
        RadLabel26.TabIndex = 24
        RadLabel26.Tag = "tele_teleport"
        RadLabel26.Text = "Teleport Command"
        ' 
        ' txtTeleCommand
        ' 
        txtTeleCommand.Location = New Point(165, 92)
        txtTeleCommand.Name = "txtTeleCommand"
        txtTeleCommand.Size = New Size(700, 22)
        txtTeleCommand.TabIndex = 23
        txtTeleCommand.Tag = "tele_teleport"
        ' 
        ' RadLabel27
        ' 
        RadLabel27.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel27.Location = New Point(64, 66)
        RadLabel27.Name = "RadLabel27"
        RadLabel27.Size = New Size(95, 18)
        RadLabel27.TabIndex = 22
        RadLabel27.Tag = "tele_teleport_txt"
        RadLabel27.Text = "Teleport Message"
        ' 
        ' txtTeleMessage
        ' 
        txtTeleMessage.Location = New Point(165, 64)
        txtTeleMessage.Name = "txtTeleMessage"
        txtTeleMessage.Size = New Size(700, 22)
        txtTeleMessage.TabIndex = 21
        txtTeleMessage.Tag = "tele_teleport_txt"
        ' 
        ' pvDiscord
        ' 
        pvDiscord.Controls.Add(chkPingCheckEnabled)
        pvDiscord.Controls.Add(RadLabel61)
        pvDiscord.Controls.Add(txtDiscordEmbedURL)
        pvDiscord.Controls.Add(RadLabel46)
        pvDiscord.Controls.Add(RadLabel42)
        pvDiscord.Controls.Add(txtItemSpawnCommand)
        pvDiscord.Controls.Add(RadLabel43)
        pvDiscord.Controls.Add(txtItemSpawnFooter)
        pvDiscord.Controls.Add(RadLabel44)
        pvDiscord.Controls.Add(txtItemSpawnItem)
        pvDiscord.Controls.Add(RadLabel45)
        pvDiscord.Controls.Add(txtItemSpawnHeader)
        pvDiscord.Controls.Add(spnPingCheckMaxFailures)
        pvDiscord.Controls.Add(RadLabel41)
        pvDiscord.Controls.Add(spnPingCheckMaxPing)
        pvDiscord.Controls.Add(RadLabel39)
        pvDiscord.Controls.Add(RadLabel40)
        pvDiscord.Controls.Add(RadLabel38)
        pvDiscord.Controls.Add(txtDiscordThumbnailURL)
        pvDiscord.Controls.Add(RadLabel37)
        pvDiscord.Controls.Add(RadLabel31)
        pvDiscord.Controls.Add(txtDiscordServerCode)
        pvDiscord.Controls.Add(RadLabel35)
        pvDiscord.Controls.Add(txtDiscordPrivateChannel)
        pvDiscord.Controls.Add(RadLabel36)
        pvDiscord.Controls.Add(txtDiscordPublicChannel)
        pvDiscord.ItemSize = New SizeF(171F, 19F)
        pvDiscord.Location = New Point(6, 25)
        pvDiscord.Name = "pvDiscord"
        pvDiscord.Size = New Size(980, 474)
        pvDiscord.Text = "Discord, Pings & Item Spawns"
        ' 
        ' chkPingCheckEnabled
        ' 
        chkPingCheckEnabled.Location = New Point(165, 227)
        chkPingCheckEnabled.Name = "chkPingCheckEnabled"
        chkPingCheckEnabled.Size = New Size(62, 17)
        chkPingCheckEnabled.TabIndex = 84
        chkPingCheckEnabled.Tag = "ping_enabled"
        chkPingCheckEnabled.Text = "Enabled"
        ' 
        ' RadLabel61
        ' 
        RadLabel61.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel61.Location = New Point(95, 160)
        RadLabel61.Name = "RadLabel61"
        RadLabel61.Size = New Size(64, 18)
        RadLabel61.TabIndex = 83
        RadLabel61.Tag = "embed_link"
        RadLabel61.Text = "Embed URL"
        ' 
        ' txtDiscordEmbedURL
        ' 
        txtDiscordEmbedURL.Location = New Point(165, 158)
        txtDiscordEmbedURL.Name = "txtDiscordEmbedURL"
        txtDiscordEmbedURL.Size = New Size(778, 22)
        txtDiscordEmbedURL.TabIndex = 82
        txtDiscordEmbedURL.Tag = "embed_link"
        ' 
        ' RadLabel46
        ' 
        RadLabel46.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel46.Location = New Point(78, 321)
        RadLabel46.Name = "RadLabel46"
        RadLabel46.Size = New Size(81, 21)
        RadLabel46.TabIndex = 81
        RadLabel46.Text = "Item Spawn"
        ' 
        ' RadLabel42
        ' 
        RadLabel42.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel42.Location = New Point(101, 432)
        RadLabel42.Name = "RadLabel42"
        RadLabel42.Size = New Size(58, 18)
        RadLabel42.TabIndex = 80
        RadLabel42.Tag = "spawn_item_cmd"
        RadLabel42.Text = "Command"
        ' 
        ' txtItemSpawnCommand
        ' 
        txtItemSpawnCommand.Location = New Point(165, 430)
        txtItemSpawnCommand.Name = "txtItemSpawnCommand"
        txtItemSpawnCommand.Size = New Size(697, 22)
        txtItemSpawnCommand.TabIndex = 79
        txtItemSpawnCommand.Tag = "spawn_item_cmd"
        ' 
        ' RadLabel43
        ' 
        RadLabel43.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel43.Location = New Point(120, 404)
        RadLabel43.Name = "RadLabel43"
        RadLabel43.Size = New Size(39, 18)
        RadLabel43.TabIndex = 78
        RadLabel43.Tag = "spawn_item_footer_txt"
        RadLabel43.Text = "Footer"
        ' 
        ' txtItemSpawnFooter
        ' 
        txtItemSpawnFooter.Location = New Point(165, 402)
        txtItemSpawnFooter.Name = "txtItemSpawnFooter"
        txtItemSpawnFooter.Size = New Size(697, 22)
        txtItemSpawnFooter.TabIndex = 77
        txtItemSpawnFooter.Tag = "spawn_item_footer_txt"
        ' 
        ' RadLabel44
        ' 
        RadLabel44.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel44.Location = New Point(130, 376)
        RadLabel44.Name = "RadLabel44"
        RadLabel44.Size = New Size(29, 18)
        RadLabel44.TabIndex = 76
        RadLabel44.Tag = "spawn_item_row_txt"
        RadLabel44.Text = "Item"
        ' 
        ' txtItemSpawnItem
        ' 
        txtItemSpawnItem.Location = New Point(165, 374)
        txtItemSpawnItem.Name = "txtItemSpawnItem"
        txtItemSpawnItem.Size = New Size(698, 22)
        txtItemSpawnItem.TabIndex = 75
        txtItemSpawnItem.Tag = "spawn_item_row_txt"
        ' 
        ' RadLabel45
        ' 
        RadLabel45.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel45.Location = New Point(117, 348)
        RadLabel45.Name = "RadLabel45"
        RadLabel45.Size = New Size(42, 18)
        RadLabel45.TabIndex = 74
        RadLabel45.Tag = "spawn_item_header_txt"
        RadLabel45.Text = "Header"
        ' 
        ' txtItemSpawnHeader
        ' 
        txtItemSpawnHeader.Location = New Point(165, 346)
        txtItemSpawnHeader.Name = "txtItemSpawnHeader"
        txtItemSpawnHeader.Size = New Size(698, 22)
        txtItemSpawnHeader.TabIndex = 73
        txtItemSpawnHeader.Tag = "spawn_item_header_txt"
        ' 
        ' spnPingCheckMaxFailures
        ' 
        spnPingCheckMaxFailures.Location = New Point(165, 278)
        spnPingCheckMaxFailures.Name = "spnPingCheckMaxFailures"
        spnPingCheckMaxFailures.NullableValue = New Decimal?(New Decimal(New Integer() {3, 0, 0, 0}))
        spnPingCheckMaxFailures.Size = New Size(67, 22)
        spnPingCheckMaxFailures.TabIndex = 72
        spnPingCheckMaxFailures.Tag = "ping_max_failures"
        spnPingCheckMaxFailures.TextAlignment = HorizontalAlignment.Center
        spnPingCheckMaxFailures.Value = New Decimal(New Integer() {3, 0, 0, 0})
        ' 
        ' RadLabel41
        ' 
        RadLabel41.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel41.Location = New Point(91, 280)
        RadLabel41.Name = "RadLabel41"
        RadLabel41.Size = New Size(68, 18)
        RadLabel41.TabIndex = 71
        RadLabel41.Tag = "ping_max_failures"
        RadLabel41.Text = "Max Failures"
        ' 
        ' spnPingCheckMaxPing
        ' 
        spnPingCheckMaxPing.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        spnPingCheckMaxPing.Location = New Point(165, 250)
        spnPingCheckMaxPing.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        spnPingCheckMaxPing.Name = "spnPingCheckMaxPing"
        spnPingCheckMaxPing.NullableValue = New Decimal?(New Decimal(New Integer() {250, 0, 0, 0}))
        spnPingCheckMaxPing.Size = New Size(68, 22)
        spnPingCheckMaxPing.TabIndex = 70
        spnPingCheckMaxPing.Tag = "ping_max_value"
        spnPingCheckMaxPing.TextAlignment = HorizontalAlignment.Center
        spnPingCheckMaxPing.Value = New Decimal(New Integer() {250, 0, 0, 0})
        ' 
        ' RadLabel39
        ' 
        RadLabel39.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel39.Location = New Point(82, 203)
        RadLabel39.Name = "RadLabel39"
        RadLabel39.Size = New Size(77, 21)
        RadLabel39.TabIndex = 69
        RadLabel39.Text = "Ping Check"
        ' 
        ' RadLabel40
        ' 
        RadLabel40.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel40.Location = New Point(106, 252)
        RadLabel40.Name = "RadLabel40"
        RadLabel40.Size = New Size(53, 18)
        RadLabel40.TabIndex = 68
        RadLabel40.Tag = "ping_max_value"
        RadLabel40.Text = "Max Ping"
        ' 
        ' RadLabel38
        ' 
        RadLabel38.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel38.Location = New Point(77, 132)
        RadLabel38.Name = "RadLabel38"
        RadLabel38.Size = New Size(82, 18)
        RadLabel38.TabIndex = 62
        RadLabel38.Tag = "thumbnail_link"
        RadLabel38.Text = "Thumbnail URL"
        ' 
        ' txtDiscordThumbnailURL
        ' 
        txtDiscordThumbnailURL.Location = New Point(165, 130)
        txtDiscordThumbnailURL.Name = "txtDiscordThumbnailURL"
        txtDiscordThumbnailURL.Size = New Size(778, 22)
        txtDiscordThumbnailURL.TabIndex = 61
        txtDiscordThumbnailURL.Tag = "thumbnail_link"
        ' 
        ' RadLabel37
        ' 
        RadLabel37.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel37.Location = New Point(104, 21)
        RadLabel37.Name = "RadLabel37"
        RadLabel37.Size = New Size(55, 21)
        RadLabel37.TabIndex = 60
        RadLabel37.Text = "Discord"
        ' 
        ' RadLabel31
        ' 
        RadLabel31.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel31.Location = New Point(62, 104)
        RadLabel31.Name = "RadLabel31"
        RadLabel31.Size = New Size(97, 18)
        RadLabel31.TabIndex = 59
        RadLabel31.Tag = "discord_link"
        RadLabel31.Text = "Server Invite Code"
        ' 
        ' txtDiscordServerCode
        ' 
        txtDiscordServerCode.Location = New Point(165, 102)
        txtDiscordServerCode.Name = "txtDiscordServerCode"
        txtDiscordServerCode.Size = New Size(117, 22)
        txtDiscordServerCode.TabIndex = 58
        txtDiscordServerCode.Tag = "discord_link"
        ' 
        ' RadLabel35
        ' 
        RadLabel35.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel35.Location = New Point(75, 76)
        RadLabel35.Name = "RadLabel35"
        RadLabel35.Size = New Size(84, 18)
        RadLabel35.TabIndex = 57
        RadLabel35.Tag = "discord_private_channel"
        RadLabel35.Text = "Private Channel"
        ' 
        ' txtDiscordPrivateChannel
        ' 
        txtDiscordPrivateChannel.Location = New Point(165, 74)
        txtDiscordPrivateChannel.Name = "txtDiscordPrivateChannel"
        txtDiscordPrivateChannel.Size = New Size(326, 22)
        txtDiscordPrivateChannel.TabIndex = 56
        txtDiscordPrivateChannel.Tag = "discord_private_channel"
        ' 
        ' RadLabel36
        ' 
        RadLabel36.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel36.Location = New Point(79, 48)
        RadLabel36.Name = "RadLabel36"
        RadLabel36.Size = New Size(80, 18)
        RadLabel36.TabIndex = 55
        RadLabel36.Tag = "discord_public_channel"
        RadLabel36.Text = "Public Channel"
        ' 
        ' txtDiscordPublicChannel
        ' 
        txtDiscordPublicChannel.Location = New Point(165, 46)
        txtDiscordPublicChannel.Name = "txtDiscordPublicChannel"
        txtDiscordPublicChannel.Size = New Size(326, 22)
        txtDiscordPublicChannel.TabIndex = 54
        txtDiscordPublicChannel.Tag = "discord_public_channel"
        ' 
        ' pvServerVoting
        ' 
        pvServerVoting.Controls.Add(RadLabel62)
        pvServerVoting.Controls.Add(txtServerVoteURL)
        pvServerVoting.Controls.Add(RadLabel59)
        pvServerVoting.Controls.Add(txtServerVotePlayerHasNotVoted)
        pvServerVoting.Controls.Add(chkServerVoteEnabled)
        pvServerVoting.Controls.Add(cmbServerVoteRewardBags)
        pvServerVoting.Controls.Add(RadLabel58)
        pvServerVoting.Controls.Add(RadLabel49)
        pvServerVoting.Controls.Add(spnServerVoteMaxItems)
        pvServerVoting.Controls.Add(RadLabel50)
        pvServerVoting.Controls.Add(RadLabel51)
        pvServerVoting.Controls.Add(txtServerVoteServerError)
        pvServerVoting.Controls.Add(RadLabel52)
        pvServerVoting.Controls.Add(txtServerVoteRewardClaimed)
        pvServerVoting.Controls.Add(RadLabel53)
        pvServerVoting.Controls.Add(txtServerVoteRewardAlreadyClaimed)
        pvServerVoting.Controls.Add(RadLabel55)
        pvServerVoting.Controls.Add(txtServerVoteDisabledMessage)
        pvServerVoting.ItemSize = New SizeF(82F, 19F)
        pvServerVoting.Location = New Point(6, 25)
        pvServerVoting.Name = "pvServerVoting"
        pvServerVoting.Size = New Size(980, 474)
        pvServerVoting.Text = "Server Voting"
        ' 
        ' RadLabel62
        ' 
        RadLabel62.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel62.Location = New Point(123, 275)
        RadLabel62.Name = "RadLabel62"
        RadContextMenuManager1.SetRadContextMenu(RadLabel62, ctxAttributes)
        RadLabel62.Size = New Size(53, 18)
        RadLabel62.TabIndex = 39
        RadLabel62.Tag = "server_voting_url"
        RadLabel62.Text = "Vote URL"
        ' 
        ' txtServerVoteURL
        ' 
        txtServerVoteURL.Location = New Point(180, 273)
        txtServerVoteURL.Name = "txtServerVoteURL"
        txtServerVoteURL.Size = New Size(698, 22)
        txtServerVoteURL.TabIndex = 38
        txtServerVoteURL.Tag = "server_voting_url"
        ' 
        ' RadLabel59
        ' 
        RadLabel59.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel59.Location = New Point(96, 247)
        RadLabel59.Name = "RadLabel59"
        RadContextMenuManager1.SetRadContextMenu(RadLabel59, ctxAttributes)
        RadLabel59.Size = New Size(80, 18)
        RadLabel59.TabIndex = 37
        RadLabel59.Tag = "server_voting_notvoted_txt"
        RadLabel59.Text = "Has Not Voted"
        ' 
        ' txtServerVotePlayerHasNotVoted
        ' 
        txtServerVotePlayerHasNotVoted.Location = New Point(180, 245)
        txtServerVotePlayerHasNotVoted.Name = "txtServerVotePlayerHasNotVoted"
        txtServerVotePlayerHasNotVoted.Size = New Size(698, 22)
        txtServerVotePlayerHasNotVoted.TabIndex = 36
        txtServerVotePlayerHasNotVoted.Tag = "server_voting_notvoted_txt"
        ' 
        ' chkServerVoteEnabled
        ' 
        chkServerVoteEnabled.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        chkServerVoteEnabled.Location = New Point(179, 52)
        chkServerVoteEnabled.Name = "chkServerVoteEnabled"
        chkServerVoteEnabled.Size = New Size(95, 16)
        chkServerVoteEnabled.TabIndex = 35
        chkServerVoteEnabled.Tag = "server_voting_enabled"
        chkServerVoteEnabled.Text = "Voting Enabled"
        ' 
        ' cmbServerVoteRewardBags
        ' 
        cmbServerVoteRewardBags.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        cmbServerVoteRewardBags.Location = New Point(179, 75)
        cmbServerVoteRewardBags.Name = "cmbServerVoteRewardBags"
        cmbServerVoteRewardBags.Size = New Size(232, 22)
        cmbServerVoteRewardBags.TabIndex = 34
        cmbServerVoteRewardBags.Tag = "server_voting_bag_id"
        ' 
        ' RadLabel58
        ' 
        RadLabel58.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel58.Location = New Point(108, 79)
        RadLabel58.Name = "RadLabel58"
        RadLabel58.Size = New Size(68, 16)
        RadLabel58.TabIndex = 33
        RadLabel58.Tag = "server_voting_bag_id"
        RadLabel58.Text = "Reward Bag"
        ' 
        ' RadLabel49
        ' 
        RadLabel49.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel49.Location = New Point(115, 25)
        RadLabel49.Name = "RadLabel49"
        RadLabel49.Size = New Size(93, 21)
        RadLabel49.TabIndex = 31
        RadLabel49.Text = "Server Voting"
        ' 
        ' spnServerVoteMaxItems
        ' 
        spnServerVoteMaxItems.Location = New Point(179, 105)
        spnServerVoteMaxItems.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        spnServerVoteMaxItems.Name = "spnServerVoteMaxItems"
        spnServerVoteMaxItems.NullableValue = New Decimal?(New Decimal(New Integer() {2, 0, 0, 0}))
        spnServerVoteMaxItems.Size = New Size(56, 22)
        spnServerVoteMaxItems.TabIndex = 30
        spnServerVoteMaxItems.Tag = "server_voting_max_items"
        spnServerVoteMaxItems.TextAlignment = HorizontalAlignment.Center
        spnServerVoteMaxItems.Value = New Decimal(New Integer() {2, 0, 0, 0})
        ' 
        ' RadLabel50
        ' 
        RadLabel50.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel50.Location = New Point(118, 107)
        RadLabel50.Name = "RadLabel50"
        RadContextMenuManager1.SetRadContextMenu(RadLabel50, ctxAttributes)
        RadLabel50.Size = New Size(58, 18)
        RadLabel50.TabIndex = 29
        RadLabel50.Tag = "server_voting_max_items"
        RadLabel50.Text = "Max Items"
        ' 
        ' RadLabel51
        ' 
        RadLabel51.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel51.Location = New Point(75, 219)
        RadLabel51.Name = "RadLabel51"
        RadContextMenuManager1.SetRadContextMenu(RadLabel51, ctxAttributes)
        RadLabel51.Size = New Size(101, 18)
        RadLabel51.TabIndex = 28
        RadLabel51.Tag = "server_voting_error_txt"
        RadLabel51.Text = "Voting Server Error"
        ' 
        ' txtServerVoteServerError
        ' 
        txtServerVoteServerError.Location = New Point(180, 217)
        txtServerVoteServerError.Name = "txtServerVoteServerError"
        txtServerVoteServerError.Size = New Size(698, 22)
        txtServerVoteServerError.TabIndex = 27
        txtServerVoteServerError.Tag = "server_voting_error_txt"
        ' 
        ' RadLabel52
        ' 
        RadLabel52.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel52.Location = New Point(89, 191)
        RadLabel52.Name = "RadLabel52"
        RadContextMenuManager1.SetRadContextMenu(RadLabel52, ctxAttributes)
        RadLabel52.Size = New Size(87, 18)
        RadLabel52.TabIndex = 26
        RadLabel52.Tag = "server_voting_claimed_txt"
        RadLabel52.Text = "Reward Claimed"
        ' 
        ' txtServerVoteRewardClaimed
        ' 
        txtServerVoteRewardClaimed.Location = New Point(179, 189)
        txtServerVoteRewardClaimed.Name = "txtServerVoteRewardClaimed"
        txtServerVoteRewardClaimed.Size = New Size(698, 22)
        txtServerVoteRewardClaimed.TabIndex = 25
        txtServerVoteRewardClaimed.Tag = "server_voting_claimed_txt"
        ' 
        ' RadLabel53
        ' 
        RadLabel53.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel53.Location = New Point(48, 163)
        RadLabel53.Name = "RadLabel53"
        RadContextMenuManager1.SetRadContextMenu(RadLabel53, ctxAttributes)
        RadLabel53.Size = New Size(128, 18)
        RadLabel53.TabIndex = 24
        RadLabel53.Tag = "server_voting_already_claimed_txt"
        RadLabel53.Text = "Reward Already Claimed"
        ' 
        ' txtServerVoteRewardAlreadyClaimed
        ' 
        txtServerVoteRewardAlreadyClaimed.Location = New Point(179, 161)
        txtServerVoteRewardAlreadyClaimed.Name = "txtServerVoteRewardAlreadyClaimed"
        txtServerVoteRewardAlreadyClaimed.Size = New Size(698, 22)
        txtServerVoteRewardAlreadyClaimed.TabIndex = 23
        txtServerVoteRewardAlreadyClaimed.Tag = "server_voting_already_claimed_txt"
        ' 
        ' RadLabel55
        ' 
        RadLabel55.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel55.Location = New Point(79, 135)
        RadLabel55.Name = "RadLabel55"
        RadContextMenuManager1.SetRadContextMenu(RadLabel55, ctxAttributes)
        RadLabel55.Size = New Size(97, 18)
        RadLabel55.TabIndex = 22
        RadLabel55.Tag = "server_voting_disabled_txt"
        RadLabel55.Text = "Disabled Message"
        ' 
        ' txtServerVoteDisabledMessage
        ' 
        txtServerVoteDisabledMessage.Location = New Point(179, 133)
        txtServerVoteDisabledMessage.Name = "txtServerVoteDisabledMessage"
        txtServerVoteDisabledMessage.Size = New Size(699, 22)
        txtServerVoteDisabledMessage.TabIndex = 21
        txtServerVoteDisabledMessage.Tag = "server_voting_disabled_txt"
        ' 
        ' pvMisc
        ' 
        pvMisc.Controls.Add(chkChatModEnabled)
        pvMisc.Controls.Add(chkPlayerPositionWriteJSON)
        pvMisc.Controls.Add(chkPlayerPositionWriteCSV)
        pvMisc.Controls.Add(RadLabel47)
        pvMisc.Controls.Add(RadLabel54)
        pvMisc.Controls.Add(RadLabel56)
        pvMisc.Controls.Add(txtChatSuppressionText)
        pvMisc.Controls.Add(RadLabel57)
        pvMisc.Controls.Add(txtBloodMoonTonight)
        pvMisc.Controls.Add(RadLabel60)
        pvMisc.Controls.Add(txtPlayerPositionUpdateFailed)
        pvMisc.ItemSize = New SizeF(34F, 19F)
        pvMisc.Location = New Point(6, 25)
        pvMisc.Name = "pvMisc"
        pvMisc.Size = New Size(980, 474)
        pvMisc.Text = "Misc"
        ' 
        ' chkChatModEnabled
        ' 
        chkChatModEnabled.Location = New Point(172, 230)
        chkChatModEnabled.Name = "chkChatModEnabled"
        chkChatModEnabled.Size = New Size(120, 17)
        chkChatModEnabled.TabIndex = 89
        chkChatModEnabled.Tag = "rat_chat_mod_enabled"
        chkChatModEnabled.Text = "Chat Mod Enabled"
        ' 
        ' chkPlayerPositionWriteJSON
        ' 
        chkPlayerPositionWriteJSON.Location = New Point(172, 69)
        chkPlayerPositionWriteJSON.Name = "chkPlayerPositionWriteJSON"
        chkPlayerPositionWriteJSON.Size = New Size(103, 17)
        chkPlayerPositionWriteJSON.TabIndex = 88
        chkPlayerPositionWriteJSON.Tag = "rat_player_positions_json_enabled"
        chkPlayerPositionWriteJSON.Text = "Write JSON File"
        ' 
        ' chkPlayerPositionWriteCSV
        ' 
        chkPlayerPositionWriteCSV.Location = New Point(172, 46)
        chkPlayerPositionWriteCSV.Name = "chkPlayerPositionWriteCSV"
        chkPlayerPositionWriteCSV.Size = New Size(95, 17)
        chkPlayerPositionWriteCSV.TabIndex = 87
        chkPlayerPositionWriteCSV.Tag = "rat_player_positions_csv_enabled"
        chkPlayerPositionWriteCSV.Text = "Write CSV File"
        ' 
        ' RadLabel47
        ' 
        RadLabel47.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel47.Location = New Point(130, 169)
        RadLabel47.Name = "RadLabel47"
        RadLabel47.Size = New Size(36, 21)
        RadLabel47.TabIndex = 84
        RadLabel47.Text = "Misc"
        ' 
        ' RadLabel54
        ' 
        RadLabel54.Font = New Font("Segoe UI", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        RadLabel54.Location = New Point(59, 19)
        RadLabel54.Name = "RadLabel54"
        RadLabel54.Size = New Size(107, 21)
        RadLabel54.TabIndex = 65
        RadLabel54.Text = "Player Positions"
        ' 
        ' RadLabel56
        ' 
        RadLabel56.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel56.Location = New Point(45, 257)
        RadLabel56.Name = "RadLabel56"
        RadLabel56.Size = New Size(121, 16)
        RadLabel56.TabIndex = 63
        RadLabel56.Tag = "rat_ignore_game_chat_string"
        RadLabel56.Text = "Chat Suppression Text"
        ' 
        ' txtChatSuppressionText
        ' 
        txtChatSuppressionText.Location = New Point(172, 253)
        txtChatSuppressionText.Name = "txtChatSuppressionText"
        txtChatSuppressionText.Size = New Size(245, 22)
        txtChatSuppressionText.TabIndex = 62
        txtChatSuppressionText.Tag = "rat_ignore_game_chat_string"
        ' 
        ' RadLabel57
        ' 
        RadLabel57.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel57.Location = New Point(59, 206)
        RadLabel57.Name = "RadLabel57"
        RadLabel57.Size = New Size(107, 16)
        RadLabel57.TabIndex = 61
        RadLabel57.Tag = "blood_moon_tonight"
        RadLabel57.Text = "Blood Moon Tonight"
        ' 
        ' txtBloodMoonTonight
        ' 
        txtBloodMoonTonight.Location = New Point(172, 202)
        txtBloodMoonTonight.Name = "txtBloodMoonTonight"
        txtBloodMoonTonight.Size = New Size(700, 22)
        txtBloodMoonTonight.TabIndex = 60
        txtBloodMoonTonight.Tag = "blood_moon_tonight"
        ' 
        ' RadLabel60
        ' 
        RadLabel60.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel60.Location = New Point(89, 96)
        RadLabel60.Name = "RadLabel60"
        RadLabel60.Size = New Size(77, 16)
        RadLabel60.TabIndex = 56
        RadLabel60.Tag = "player_positions_failed"
        RadLabel60.Text = "Update Failed"
        ' 
        ' txtPlayerPositionUpdateFailed
        ' 
        txtPlayerPositionUpdateFailed.Location = New Point(172, 92)
        txtPlayerPositionUpdateFailed.Name = "txtPlayerPositionUpdateFailed"
        txtPlayerPositionUpdateFailed.Size = New Size(700, 22)
        txtPlayerPositionUpdateFailed.TabIndex = 55
        txtPlayerPositionUpdateFailed.Tag = "player_positions_failed"
        ' 
        ' pvCustom
        ' 
        pvCustom.Controls.Add(RadGroupBox2)
        pvCustom.ItemSize = New SizeF(108F, 19F)
        pvCustom.Location = New Point(6, 25)
        pvCustom.Name = "pvCustom"
        pvCustom.Size = New Size(980, 474)
        pvCustom.Text = "Custom Attributes"
        ' 
        ' RadGroupBox1
        ' 
        RadGroupBox1.AccessibleRole = AccessibleRole.Grouping
        RadGroupBox1.Controls.Add(btnGroupSave)
        RadGroupBox1.Controls.Add(btnGroupReset)
        RadGroupBox1.Controls.Add(lstGroups)
        RadGroupBox1.Controls.Add(btnGroupDelete)
        RadGroupBox1.Controls.Add(RadLabel3)
        RadGroupBox1.Controls.Add(btnGroupNew)
        RadGroupBox1.Controls.Add(txtGroupTag)
        RadGroupBox1.Controls.Add(RadLabel5)
        RadGroupBox1.Controls.Add(txtGroupDesc)
        RadGroupBox1.Controls.Add(txtGroupName)
        RadGroupBox1.Controls.Add(RadLabel4)
        RadGroupBox1.HeaderMargin = New Padding(1)
        RadGroupBox1.HeaderText = "[ Groups ]"
        RadGroupBox1.Location = New Point(12, 12)
        RadGroupBox1.Name = "RadGroupBox1"
        RadGroupBox1.Size = New Size(981, 180)
        RadGroupBox1.TabIndex = 14
        RadGroupBox1.Text = "[ Groups ]"
        ' 
        ' btnGroupSave
        ' 
        btnGroupSave.ImageKey = "Save.png"
        btnGroupSave.ImageList = ilGroups
        btnGroupSave.Location = New Point(729, 45)
        btnGroupSave.Name = "btnGroupSave"
        btnGroupSave.Size = New Size(114, 24)
        btnGroupSave.TabIndex = 20
        btnGroupSave.Text = "&Save Group"
        ttGroups.SetToolTip(btnGroupSave, "Save changes to this group")
        ' 
        ' btnGroupReset
        ' 
        btnGroupReset.ImageKey = "Undo.png"
        btnGroupReset.ImageList = ilGroups
        btnGroupReset.Location = New Point(729, 134)
        btnGroupReset.Name = "btnGroupReset"
        btnGroupReset.Size = New Size(114, 24)
        btnGroupReset.TabIndex = 19
        btnGroupReset.Text = "   &Undo Changes"
        ttGroups.SetToolTip(btnGroupReset, "Undo any unsaved changes to this group")
        ' 
        ' btnGroupDelete
        ' 
        btnGroupDelete.ImageKey = "Delete.png"
        btnGroupDelete.ImageList = ilGroups
        btnGroupDelete.Location = New Point(729, 104)
        btnGroupDelete.Name = "btnGroupDelete"
        btnGroupDelete.Size = New Size(114, 24)
        btnGroupDelete.TabIndex = 18
        btnGroupDelete.Text = "&Delete Group"
        ttGroups.SetToolTip(btnGroupDelete, "Delete this group and all associated attributes (cannot be undone!)")
        ' 
        ' btnGroupNew
        ' 
        btnGroupNew.ImageKey = "Document2New.png"
        btnGroupNew.ImageList = ilGroups
        btnGroupNew.Location = New Point(729, 75)
        btnGroupNew.Name = "btnGroupNew"
        btnGroupNew.Size = New Size(114, 24)
        btnGroupNew.TabIndex = 17
        btnGroupNew.Text = "&New Group"
        ttGroups.SetToolTip(btnGroupNew, "Create a new group")
        ' 
        ' ctxAttributes
        ' 
        ctxAttributes.Items.AddRange(New Telerik.WinControls.RadItem() {ctxDeleteAttribute})
        ' 
        ' ctxDeleteAttribute
        ' 
        ctxDeleteAttribute.Name = "ctxDeleteAttribute"
        ctxDeleteAttribute.Text = "Delete Attribute"
        ctxDeleteAttribute.ToolTipText = "Delete the attribute from the group (you cannot delete attributes from the DEFAULT group)"
        ' 
        ' RadLabel48
        ' 
        RadLabel48.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel48.Location = New Point(12, 726)
        RadLabel48.Name = "RadLabel48"
        RadLabel48.Size = New Size(279, 18)
        RadLabel48.TabIndex = 15
        RadLabel48.Text = "Right click the label text for more options per attribute"
        RadLabel48.Visible = False
        ' 
        ' FrmGroupEditor
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1016, 743)
        Controls.Add(RadLabel48)
        Controls.Add(RadGroupBox1)
        Controls.Add(pvAttribs)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmGroupEditor"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Group Editor"
        CType(lstGroups, ComponentModel.ISupportInitialize).EndInit()
        CType(lstAttrs, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel3, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel4, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel5, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGroupName, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGroupTag, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGroupDesc, ComponentModel.ISupportInitialize).EndInit()
        CType(RadGroupBox2, ComponentModel.ISupportInitialize).EndInit()
        RadGroupBox2.ResumeLayout(False)
        RadGroupBox2.PerformLayout()
        CType(btnSaveCustomAttr, ComponentModel.ISupportInitialize).EndInit()
        CType(btnAttrReset, ComponentModel.ISupportInitialize).EndInit()
        CType(btnAttrDelete, ComponentModel.ISupportInitialize).EndInit()
        CType(btnAttrNew, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel1, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAttrCategory, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel9, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAttrValue, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel6, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAttrDesc, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel7, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAttrKey, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel8, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAttrName, ComponentModel.ISupportInitialize).EndInit()
        CType(pvAttribs, ComponentModel.ISupportInitialize).EndInit()
        pvAttribs.ResumeLayout(False)
        pvBankAndGB.ResumeLayout(False)
        pvBankAndGB.PerformLayout()
        CType(RadLabel64, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGBItemCommand, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel63, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGBFooter, ComponentModel.ISupportInitialize).EndInit()
        CType(chkBankEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel19, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel18, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel16, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGBItemRow, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel17, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGBHeader, ComponentModel.ISupportInitialize).EndInit()
        CType(spnBankExchangeRate, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel15, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel12, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankBalanceChanged, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel13, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankWithdrawSuccess, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel14, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankWithdrawFunds, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel11, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankInsufficientFunds, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel10, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankBalance, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel2, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBankDisabledMessage, ComponentModel.ISupportInitialize).EndInit()
        pvTeleports.ResumeLayout(False)
        pvTeleports.PerformLayout()
        CType(chkTeleEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel21, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDisabled, ComponentModel.ISupportInitialize).EndInit()
        CType(spnTeleWaitTime, ComponentModel.ISupportInitialize).EndInit()
        CType(spnTeleMaxDestinations, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel34, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleMustWait, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel28, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDestUnknown, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel29, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDestDeleteFailed, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel30, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDestDeleted, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel32, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDestItem, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel33, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleDestHeader, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel20, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel22, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel23, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleSaved, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel24, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleMastDestReached, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel25, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel26, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleCommand, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel27, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTeleMessage, ComponentModel.ISupportInitialize).EndInit()
        pvDiscord.ResumeLayout(False)
        pvDiscord.PerformLayout()
        CType(chkPingCheckEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel61, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDiscordEmbedURL, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel46, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel42, ComponentModel.ISupportInitialize).EndInit()
        CType(txtItemSpawnCommand, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel43, ComponentModel.ISupportInitialize).EndInit()
        CType(txtItemSpawnFooter, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel44, ComponentModel.ISupportInitialize).EndInit()
        CType(txtItemSpawnItem, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel45, ComponentModel.ISupportInitialize).EndInit()
        CType(txtItemSpawnHeader, ComponentModel.ISupportInitialize).EndInit()
        CType(spnPingCheckMaxFailures, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel41, ComponentModel.ISupportInitialize).EndInit()
        CType(spnPingCheckMaxPing, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel39, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel40, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel38, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDiscordThumbnailURL, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel37, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel31, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDiscordServerCode, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel35, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDiscordPrivateChannel, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel36, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDiscordPublicChannel, ComponentModel.ISupportInitialize).EndInit()
        pvServerVoting.ResumeLayout(False)
        pvServerVoting.PerformLayout()
        CType(RadLabel62, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVoteURL, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel59, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVotePlayerHasNotVoted, ComponentModel.ISupportInitialize).EndInit()
        CType(chkServerVoteEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(cmbServerVoteRewardBags, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel58, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel49, ComponentModel.ISupportInitialize).EndInit()
        CType(spnServerVoteMaxItems, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel50, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel51, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVoteServerError, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel52, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVoteRewardClaimed, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel53, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVoteRewardAlreadyClaimed, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel55, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServerVoteDisabledMessage, ComponentModel.ISupportInitialize).EndInit()
        pvMisc.ResumeLayout(False)
        pvMisc.PerformLayout()
        CType(chkChatModEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPlayerPositionWriteJSON, ComponentModel.ISupportInitialize).EndInit()
        CType(chkPlayerPositionWriteCSV, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel47, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel54, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel56, ComponentModel.ISupportInitialize).EndInit()
        CType(txtChatSuppressionText, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel57, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBloodMoonTonight, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel60, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPlayerPositionUpdateFailed, ComponentModel.ISupportInitialize).EndInit()
        pvCustom.ResumeLayout(False)
        CType(RadGroupBox1, ComponentModel.ISupportInitialize).EndInit()
        RadGroupBox1.ResumeLayout(False)
        RadGroupBox1.PerformLayout()
        CType(btnGroupSave, ComponentModel.ISupportInitialize).EndInit()
        CType(btnGroupReset, ComponentModel.ISupportInitialize).EndInit()
        CType(btnGroupDelete, ComponentModel.ISupportInitialize).EndInit()
        CType(btnGroupNew, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel48, ComponentModel.ISupportInitialize).EndInit()
        CType(Me, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
End Namespace
