Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEventImportExport
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEventImportExport))
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn10 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.pvImportExport = New Telerik.WinControls.UI.RadPageView()
        Me.pvExport = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnExportToClipboard = New Telerik.WinControls.UI.RadButton()
        Me.btnExportEvents = New Telerik.WinControls.UI.RadButton()
        Me.btnExportPath = New Telerik.WinControls.UI.RadButton()
        Me.txtExportFilename = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.gridExportEvents = New Telerik.WinControls.UI.RadGridView()
        Me.pvImport = New Telerik.WinControls.UI.RadPageViewPage()
        Me.btnImportFromClipboard = New Telerik.WinControls.UI.RadButton()
        Me.RadGroupBox3 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rdoDuplicateSkip = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoDuplicateOverwrite = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoDuplicatePrefix = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.rdoEnabledEnabled = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoEnabledDefault = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoEnabledDisabled = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel7 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel8 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel9 = New Telerik.WinControls.UI.RadLabel()
        Me.txtEventOrder = New Telerik.WinControls.UI.RadTextBox()
        Me.cmbEventSource = New Telerik.WinControls.UI.RadDropDownList()
        Me.cmbEventType = New Telerik.WinControls.UI.RadDropDownList()
        Me.txtEventScript = New Telerik.WinControls.UI.RadTextBox()
        Me.txtEventConditionals = New Telerik.WinControls.UI.RadTextBox()
        Me.txtEventDescription = New Telerik.WinControls.UI.RadTextBox()
        Me.txtEventName = New Telerik.WinControls.UI.RadTextBox()
        Me.chkServerEvent = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkAdvancedScript = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkEventEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.btnImportSelectedEvents = New Telerik.WinControls.UI.RadButton()
        Me.btnImportPath = New Telerik.WinControls.UI.RadButton()
        Me.txtImportFilename = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.gridImportEvents = New Telerik.WinControls.UI.RadGridView()
        Me.sfdMain = New Telerik.WinControls.UI.RadSaveFileDialog()
        Me.ofdMain = New Telerik.WinControls.UI.RadOpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.pvImportExport, ComponentModel.ISupportInitialize).BeginInit()
        Me.pvImportExport.SuspendLayout()
        Me.pvExport.SuspendLayout()
        CType(Me.btnExportToClipboard, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportEvents, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportPath, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExportFilename, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridExportEvents, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridExportEvents.MasterTemplate, ComponentModel.ISupportInitialize).BeginInit()
        Me.pvImport.SuspendLayout()
        CType(Me.btnImportFromClipboard, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox3, ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox3.SuspendLayout()
        CType(Me.rdoDuplicateSkip, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDuplicateOverwrite, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoDuplicatePrefix, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.rdoEnabledEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoEnabledDefault, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoEnabledDisabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.RadLabel7, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel8, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel9, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventOrder, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEventSource, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEventType, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventScript, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventConditionals, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventDescription, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEventName, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkServerEvent, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAdvancedScript, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEventEnabled, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnImportSelectedEvents, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnImportPath, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtImportFilename, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridImportEvents, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridImportEvents.MasterTemplate, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pvImportExport
        '
        Me.pvImportExport.Controls.Add(Me.pvExport)
        Me.pvImportExport.Controls.Add(Me.pvImport)
        Me.pvImportExport.Location = New System.Drawing.Point(12, 12)
        Me.pvImportExport.Name = "pvImportExport"
        Me.pvImportExport.SelectedPage = Me.pvExport
        Me.pvImportExport.Size = New System.Drawing.Size(1174, 743)
        Me.pvImportExport.TabIndex = 0
        CType(Me.pvImportExport.GetChildAt(0), Telerik.WinControls.UI.RadPageViewStripElement).StripButtons = CType(-1, Telerik.WinControls.UI.StripViewButtons)
        '
        'pvExport
        '
        Me.pvExport.Controls.Add(Me.btnExportToClipboard)
        Me.pvExport.Controls.Add(Me.btnExportEvents)
        Me.pvExport.Controls.Add(Me.btnExportPath)
        Me.pvExport.Controls.Add(Me.txtExportFilename)
        Me.pvExport.Controls.Add(Me.RadLabel1)
        Me.pvExport.Controls.Add(Me.gridExportEvents)
        Me.pvExport.Image = CType(resources.GetObject("pvExport.Image"), System.Drawing.Image)
        Me.pvExport.ItemSize = New System.Drawing.SizeF(102.0!, 22.0!)
        Me.pvExport.Location = New System.Drawing.Point(6, 28)
        Me.pvExport.Name = "pvExport"
        Me.pvExport.Size = New System.Drawing.Size(1162, 709)
        Me.pvExport.Text = "Export Events"
        '
        'btnExportToClipboard
        '
        Me.btnExportToClipboard.Location = New System.Drawing.Point(853, 101)
        Me.btnExportToClipboard.Name = "btnExportToClipboard"
        Me.btnExportToClipboard.Size = New System.Drawing.Size(181, 24)
        Me.btnExportToClipboard.TabIndex = 112
        Me.btnExportToClipboard.Text = "Export to Clipboard"
        '
        'btnExportEvents
        '
        Me.btnExportEvents.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportEvents.Location = New System.Drawing.Point(571, 101)
        Me.btnExportEvents.Name = "btnExportEvents"
        Me.btnExportEvents.Size = New System.Drawing.Size(181, 24)
        Me.btnExportEvents.TabIndex = 111
        Me.btnExportEvents.Text = "Export to File"
        '
        'btnExportPath
        '
        Me.btnExportPath.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnExportPath.Image = CType(resources.GetObject("btnExportPath.Image"), System.Drawing.Image)
        Me.btnExportPath.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExportPath.Location = New System.Drawing.Point(1040, 58)
        Me.btnExportPath.Name = "btnExportPath"
        Me.btnExportPath.Size = New System.Drawing.Size(32, 20)
        Me.btnExportPath.TabIndex = 110
        '
        'txtExportFilename
        '
        Me.txtExportFilename.Location = New System.Drawing.Point(571, 58)
        Me.txtExportFilename.Name = "txtExportFilename"
        Me.txtExportFilename.Size = New System.Drawing.Size(463, 22)
        Me.txtExportFilename.TabIndex = 108
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(461, 59)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(104, 21)
        Me.RadLabel1.TabIndex = 109
        Me.RadLabel1.Text = "Export Filename"
        '
        'gridExportEvents
        '
        Me.gridExportEvents.EnableGestures = False
        Me.gridExportEvents.Location = New System.Drawing.Point(18, 58)
        '
        '
        '
        Me.gridExportEvents.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.gridExportEvents.MasterTemplate.AllowAddNewRow = False
        Me.gridExportEvents.MasterTemplate.AllowColumnChooser = False
        Me.gridExportEvents.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.gridExportEvents.MasterTemplate.AllowColumnReorder = False
        Me.gridExportEvents.MasterTemplate.AllowColumnResize = False
        Me.gridExportEvents.MasterTemplate.AllowDeleteRow = False
        Me.gridExportEvents.MasterTemplate.AllowDragToGroup = False
        Me.gridExportEvents.MasterTemplate.AllowEditRow = False
        Me.gridExportEvents.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.gridExportEvents.MasterTemplate.AllowRowResize = False
        GridViewTextBoxColumn1.HeaderText = "Id"
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "evId"
        GridViewTextBoxColumn2.HeaderText = "Name"
        GridViewTextBoxColumn2.MaxWidth = 225
        GridViewTextBoxColumn2.Name = "evName"
        GridViewTextBoxColumn2.Width = 225
        GridViewTextBoxColumn3.HeaderText = "Type"
        GridViewTextBoxColumn3.Name = "evType"
        GridViewTextBoxColumn3.Width = 150
        GridViewTextBoxColumn4.HeaderText = "Source"
        GridViewTextBoxColumn4.Name = "evSource"
        GridViewTextBoxColumn4.Width = 60
        Me.gridExportEvents.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4})
        Me.gridExportEvents.MasterTemplate.EnableGrouping = False
        Me.gridExportEvents.MasterTemplate.MultiSelect = True
        Me.gridExportEvents.MasterTemplate.ShowFilteringRow = False
        Me.gridExportEvents.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridExportEvents.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridExportEvents.Name = "gridExportEvents"
        Me.gridExportEvents.ShowGroupPanel = False
        Me.gridExportEvents.Size = New System.Drawing.Size(434, 552)
        Me.gridExportEvents.TabIndex = 0
        '
        'pvImport
        '
        Me.pvImport.Controls.Add(Me.btnImportFromClipboard)
        Me.pvImport.Controls.Add(Me.RadGroupBox3)
        Me.pvImport.Controls.Add(Me.RadGroupBox2)
        Me.pvImport.Controls.Add(Me.RadGroupBox1)
        Me.pvImport.Controls.Add(Me.btnImportSelectedEvents)
        Me.pvImport.Controls.Add(Me.btnImportPath)
        Me.pvImport.Controls.Add(Me.txtImportFilename)
        Me.pvImport.Controls.Add(Me.RadLabel2)
        Me.pvImport.Controls.Add(Me.gridImportEvents)
        Me.pvImport.Image = CType(resources.GetObject("pvImport.Image"), System.Drawing.Image)
        Me.pvImport.ItemSize = New System.Drawing.SizeF(104.0!, 22.0!)
        Me.pvImport.Location = New System.Drawing.Point(6, 28)
        Me.pvImport.Name = "pvImport"
        Me.pvImport.Size = New System.Drawing.Size(1162, 709)
        Me.pvImport.Text = "Import Events"
        '
        'btnImportFromClipboard
        '
        Me.btnImportFromClipboard.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnImportFromClipboard.Image = CType(resources.GetObject("btnImportFromClipboard.Image"), System.Drawing.Image)
        Me.btnImportFromClipboard.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnImportFromClipboard.Location = New System.Drawing.Point(1118, 14)
        Me.btnImportFromClipboard.Name = "btnImportFromClipboard"
        Me.btnImportFromClipboard.Size = New System.Drawing.Size(32, 20)
        Me.btnImportFromClipboard.TabIndex = 126
        Me.ToolTip1.SetToolTip(Me.btnImportFromClipboard, "Import Events from Clipboard")
        '
        'RadGroupBox3
        '
        Me.RadGroupBox3.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox3.Controls.Add(Me.rdoDuplicateSkip)
        Me.RadGroupBox3.Controls.Add(Me.rdoDuplicateOverwrite)
        Me.RadGroupBox3.Controls.Add(Me.rdoDuplicatePrefix)
        Me.RadGroupBox3.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox3.HeaderText = "On Duplicate Event"
        Me.RadGroupBox3.Location = New System.Drawing.Point(625, 40)
        Me.RadGroupBox3.Name = "RadGroupBox3"
        Me.RadGroupBox3.Size = New System.Drawing.Size(173, 85)
        Me.RadGroupBox3.TabIndex = 125
        Me.RadGroupBox3.Text = "On Duplicate Event"
        '
        'rdoDuplicateSkip
        '
        Me.rdoDuplicateSkip.Location = New System.Drawing.Point(112, 31)
        Me.rdoDuplicateSkip.Name = "rdoDuplicateSkip"
        Me.rdoDuplicateSkip.Size = New System.Drawing.Size(41, 19)
        Me.rdoDuplicateSkip.TabIndex = 127
        Me.rdoDuplicateSkip.TabStop = False
        Me.rdoDuplicateSkip.Text = "Skip"
        Me.ToolTip1.SetToolTip(Me.rdoDuplicateSkip, "Do not import duplicate events")
        '
        'rdoDuplicateOverwrite
        '
        Me.rdoDuplicateOverwrite.Location = New System.Drawing.Point(19, 31)
        Me.rdoDuplicateOverwrite.Name = "rdoDuplicateOverwrite"
        Me.rdoDuplicateOverwrite.Size = New System.Drawing.Size(71, 19)
        Me.rdoDuplicateOverwrite.TabIndex = 125
        Me.rdoDuplicateOverwrite.TabStop = False
        Me.rdoDuplicateOverwrite.Text = "Overwrite"
        Me.ToolTip1.SetToolTip(Me.rdoDuplicateOverwrite, "Overwrite existing event and replace it with the imported one")
        '
        'rdoDuplicatePrefix
        '
        Me.rdoDuplicatePrefix.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rdoDuplicatePrefix.Location = New System.Drawing.Point(19, 54)
        Me.rdoDuplicatePrefix.Name = "rdoDuplicatePrefix"
        Me.rdoDuplicatePrefix.Size = New System.Drawing.Size(49, 19)
        Me.rdoDuplicatePrefix.TabIndex = 126
        Me.rdoDuplicatePrefix.Text = "Prefix"
        Me.rdoDuplicatePrefix.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Me.ToolTip1.SetToolTip(Me.rdoDuplicatePrefix, "Add an (IMPORTED) prefix to the event name, keeping the original event as well")
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.rdoEnabledEnabled)
        Me.RadGroupBox2.Controls.Add(Me.rdoEnabledDefault)
        Me.RadGroupBox2.Controls.Add(Me.rdoEnabledDisabled)
        Me.RadGroupBox2.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox2.HeaderText = "Event Enabled Status"
        Me.RadGroupBox2.Location = New System.Drawing.Point(804, 41)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(199, 84)
        Me.RadGroupBox2.TabIndex = 120
        Me.RadGroupBox2.Text = "Event Enabled Status"
        '
        'rdoEnabledEnabled
        '
        Me.rdoEnabledEnabled.Location = New System.Drawing.Point(123, 30)
        Me.rdoEnabledEnabled.Name = "rdoEnabledEnabled"
        Me.rdoEnabledEnabled.Size = New System.Drawing.Size(62, 19)
        Me.rdoEnabledEnabled.TabIndex = 130
        Me.rdoEnabledEnabled.TabStop = False
        Me.rdoEnabledEnabled.Text = "Enabled"
        Me.ToolTip1.SetToolTip(Me.rdoEnabledEnabled, "When importing set the imported events to Enabled")
        '
        'rdoEnabledDefault
        '
        Me.rdoEnabledDefault.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rdoEnabledDefault.Location = New System.Drawing.Point(29, 30)
        Me.rdoEnabledDefault.Name = "rdoEnabledDefault"
        Me.rdoEnabledDefault.Size = New System.Drawing.Size(58, 19)
        Me.rdoEnabledDefault.TabIndex = 128
        Me.rdoEnabledDefault.Text = "Default"
        Me.rdoEnabledDefault.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        Me.ToolTip1.SetToolTip(Me.rdoEnabledDefault, "When importing, use the imported events Enabled status")
        '
        'rdoEnabledDisabled
        '
        Me.rdoEnabledDisabled.Location = New System.Drawing.Point(29, 53)
        Me.rdoEnabledDisabled.Name = "rdoEnabledDisabled"
        Me.rdoEnabledDisabled.Size = New System.Drawing.Size(66, 19)
        Me.rdoEnabledDisabled.TabIndex = 129
        Me.rdoEnabledDisabled.TabStop = False
        Me.rdoEnabledDisabled.Text = "Disabled"
        Me.ToolTip1.SetToolTip(Me.rdoEnabledDisabled, "When importing set the imported events to Disabled")
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.Controls.Add(Me.RadLabel7)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel6)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel5)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel4)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel3)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel8)
        Me.RadGroupBox1.Controls.Add(Me.RadLabel9)
        Me.RadGroupBox1.Controls.Add(Me.txtEventOrder)
        Me.RadGroupBox1.Controls.Add(Me.cmbEventSource)
        Me.RadGroupBox1.Controls.Add(Me.cmbEventType)
        Me.RadGroupBox1.Controls.Add(Me.txtEventScript)
        Me.RadGroupBox1.Controls.Add(Me.txtEventConditionals)
        Me.RadGroupBox1.Controls.Add(Me.txtEventDescription)
        Me.RadGroupBox1.Controls.Add(Me.txtEventName)
        Me.RadGroupBox1.Controls.Add(Me.chkServerEvent)
        Me.RadGroupBox1.Controls.Add(Me.chkAdvancedScript)
        Me.RadGroupBox1.Controls.Add(Me.chkEventEnabled)
        Me.RadGroupBox1.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox1.HeaderText = "Event Preview"
        Me.RadGroupBox1.Location = New System.Drawing.Point(479, 131)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(657, 541)
        Me.RadGroupBox1.TabIndex = 119
        Me.RadGroupBox1.Text = "Event Preview"
        '
        'RadLabel7
        '
        Me.RadLabel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel7.Location = New System.Drawing.Point(512, 74)
        Me.RadLabel7.Name = "RadLabel7"
        Me.RadLabel7.Size = New System.Drawing.Size(42, 16)
        Me.RadLabel7.TabIndex = 34
        Me.RadLabel7.Text = "Source"
        '
        'RadLabel6
        '
        Me.RadLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel6.Location = New System.Drawing.Point(519, 49)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(35, 16)
        Me.RadLabel6.TabIndex = 33
        Me.RadLabel6.Text = "Order"
        '
        'RadLabel5
        '
        Me.RadLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel5.Location = New System.Drawing.Point(71, 278)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(35, 16)
        Me.RadLabel5.TabIndex = 32
        Me.RadLabel5.Text = "Script"
        '
        'RadLabel4
        '
        Me.RadLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel4.Location = New System.Drawing.Point(37, 161)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(69, 16)
        Me.RadLabel4.TabIndex = 31
        Me.RadLabel4.Text = "Conditionals"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(43, 101)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(63, 16)
        Me.RadLabel3.TabIndex = 30
        Me.RadLabel3.Text = "Description"
        '
        'RadLabel8
        '
        Me.RadLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel8.Location = New System.Drawing.Point(76, 76)
        Me.RadLabel8.Name = "RadLabel8"
        Me.RadLabel8.Size = New System.Drawing.Size(31, 16)
        Me.RadLabel8.TabIndex = 29
        Me.RadLabel8.Text = "Type"
        '
        'RadLabel9
        '
        Me.RadLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel9.Location = New System.Drawing.Point(70, 48)
        Me.RadLabel9.Name = "RadLabel9"
        Me.RadLabel9.Size = New System.Drawing.Size(36, 16)
        Me.RadLabel9.TabIndex = 28
        Me.RadLabel9.Text = "Name"
        '
        'txtEventOrder
        '
        Me.txtEventOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEventOrder.Location = New System.Drawing.Point(560, 48)
        Me.txtEventOrder.Name = "txtEventOrder"
        Me.txtEventOrder.ReadOnly = True
        Me.txtEventOrder.Size = New System.Drawing.Size(60, 22)
        Me.txtEventOrder.TabIndex = 27
        '
        'cmbEventSource
        '
        Me.cmbEventSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEventSource.DropDownAnimationEnabled = True
        Me.cmbEventSource.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "RAT"
        RadListDataItem2.Text = "User"
        Me.cmbEventSource.Items.Add(RadListDataItem1)
        Me.cmbEventSource.Items.Add(RadListDataItem2)
        Me.cmbEventSource.Location = New System.Drawing.Point(560, 72)
        Me.cmbEventSource.Name = "cmbEventSource"
        Me.cmbEventSource.ReadOnly = True
        Me.cmbEventSource.Size = New System.Drawing.Size(60, 22)
        Me.cmbEventSource.TabIndex = 26
        Me.cmbEventSource.Text = "User"
        '
        'cmbEventType
        '
        Me.cmbEventType.DefaultItemsCountInDropDown = 12
        Me.cmbEventType.DropDownAnimationEnabled = True
        Me.cmbEventType.DropDownHeight = 175
        Me.cmbEventType.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem3.Text = "Airdrop Spawned"
        RadListDataItem4.Text = "Backup Completed"
        RadListDataItem5.Text = "Backup Failed"
        RadListDataItem6.Text = "Backup Started"
        RadListDataItem7.Text = "Discord Connected"
        RadListDataItem8.Text = "Discord Disconnected"
        RadListDataItem9.Text = "Discord Public Chat"
        RadListDataItem10.Text = "Player Any Chat"
        RadListDataItem11.Text = "Player Banned"
        RadListDataItem12.Text = "Player Connected"
        RadListDataItem13.Enabled = False
        RadListDataItem13.Text = "Player Denied Command"
        RadListDataItem14.Text = "Player Died"
        RadListDataItem15.Text = "Player Disconnected"
        RadListDataItem16.Enabled = False
        RadListDataItem16.Text = "Player Entered Area"
        RadListDataItem17.Enabled = False
        RadListDataItem17.Text = "Player Failed Host Check"
        RadListDataItem18.Enabled = False
        RadListDataItem18.Text = "Player Failed Ping Check"
        RadListDataItem19.Enabled = False
        RadListDataItem19.Text = "Player Failed VAC Ban Check"
        RadListDataItem20.Text = "Player Friends Chat"
        RadListDataItem21.Text = "Player Kicked"
        RadListDataItem22.Text = "Player Killed Player"
        RadListDataItem23.Text = "Player Killed Zombie"
        RadListDataItem24.Enabled = False
        RadListDataItem24.Text = "Player Leveled"
        RadListDataItem25.Text = "Player New Connected"
        RadListDataItem26.Text = "Player Party Chat"
        RadListDataItem27.Text = "Player Public Chat"
        RadListDataItem28.Text = "Player Spawn Died"
        RadListDataItem29.Text = "Player Spawn Join"
        RadListDataItem30.Text = "Player Spawn Teleport"
        RadListDataItem31.Text = "Player Unbanned"
        RadListDataItem32.Text = "RAT Connected"
        RadListDataItem33.Text = "Server Down"
        RadListDataItem34.Enabled = False
        RadListDataItem34.Text = "Server Failed Ping Check"
        RadListDataItem35.Enabled = False
        RadListDataItem35.Text = "Server Failed RAM Check"
        RadListDataItem36.Text = "Server Ready"
        RadListDataItem37.Text = "Server Restart"
        RadListDataItem38.Text = "Server Shutdown Minute"
        RadListDataItem39.Text = "Server Shutdown Second"
        RadListDataItem40.Text = "Server Shutdown Now"
        RadListDataItem41.Text = "Server Shutdown Canceled"
        RadListDataItem42.Text = "Server Up"
        RadListDataItem43.Text = "Text Match"
        RadListDataItem44.Enabled = False
        RadListDataItem44.Text = "Timer Tick"
        Me.cmbEventType.Items.Add(RadListDataItem3)
        Me.cmbEventType.Items.Add(RadListDataItem4)
        Me.cmbEventType.Items.Add(RadListDataItem5)
        Me.cmbEventType.Items.Add(RadListDataItem6)
        Me.cmbEventType.Items.Add(RadListDataItem7)
        Me.cmbEventType.Items.Add(RadListDataItem8)
        Me.cmbEventType.Items.Add(RadListDataItem9)
        Me.cmbEventType.Items.Add(RadListDataItem10)
        Me.cmbEventType.Items.Add(RadListDataItem11)
        Me.cmbEventType.Items.Add(RadListDataItem12)
        Me.cmbEventType.Items.Add(RadListDataItem13)
        Me.cmbEventType.Items.Add(RadListDataItem14)
        Me.cmbEventType.Items.Add(RadListDataItem15)
        Me.cmbEventType.Items.Add(RadListDataItem16)
        Me.cmbEventType.Items.Add(RadListDataItem17)
        Me.cmbEventType.Items.Add(RadListDataItem18)
        Me.cmbEventType.Items.Add(RadListDataItem19)
        Me.cmbEventType.Items.Add(RadListDataItem20)
        Me.cmbEventType.Items.Add(RadListDataItem21)
        Me.cmbEventType.Items.Add(RadListDataItem22)
        Me.cmbEventType.Items.Add(RadListDataItem23)
        Me.cmbEventType.Items.Add(RadListDataItem24)
        Me.cmbEventType.Items.Add(RadListDataItem25)
        Me.cmbEventType.Items.Add(RadListDataItem26)
        Me.cmbEventType.Items.Add(RadListDataItem27)
        Me.cmbEventType.Items.Add(RadListDataItem28)
        Me.cmbEventType.Items.Add(RadListDataItem29)
        Me.cmbEventType.Items.Add(RadListDataItem30)
        Me.cmbEventType.Items.Add(RadListDataItem31)
        Me.cmbEventType.Items.Add(RadListDataItem32)
        Me.cmbEventType.Items.Add(RadListDataItem33)
        Me.cmbEventType.Items.Add(RadListDataItem34)
        Me.cmbEventType.Items.Add(RadListDataItem35)
        Me.cmbEventType.Items.Add(RadListDataItem36)
        Me.cmbEventType.Items.Add(RadListDataItem37)
        Me.cmbEventType.Items.Add(RadListDataItem38)
        Me.cmbEventType.Items.Add(RadListDataItem39)
        Me.cmbEventType.Items.Add(RadListDataItem40)
        Me.cmbEventType.Items.Add(RadListDataItem41)
        Me.cmbEventType.Items.Add(RadListDataItem42)
        Me.cmbEventType.Items.Add(RadListDataItem43)
        Me.cmbEventType.Items.Add(RadListDataItem44)
        Me.cmbEventType.Location = New System.Drawing.Point(112, 74)
        Me.cmbEventType.Name = "cmbEventType"
        Me.cmbEventType.ReadOnly = True
        Me.cmbEventType.Size = New System.Drawing.Size(187, 22)
        Me.cmbEventType.TabIndex = 25
        '
        'txtEventScript
        '
        Me.txtEventScript.AcceptsReturn = True
        Me.txtEventScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEventScript.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEventScript.Location = New System.Drawing.Point(112, 277)
        Me.txtEventScript.Multiline = True
        Me.txtEventScript.Name = "txtEventScript"
        Me.txtEventScript.ReadOnly = True
        Me.txtEventScript.RootElement.StretchVertically = True
        Me.txtEventScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEventScript.Size = New System.Drawing.Size(508, 240)
        Me.txtEventScript.TabIndex = 24
        '
        'txtEventConditionals
        '
        Me.txtEventConditionals.AcceptsReturn = True
        Me.txtEventConditionals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEventConditionals.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEventConditionals.Location = New System.Drawing.Point(112, 160)
        Me.txtEventConditionals.Multiline = True
        Me.txtEventConditionals.Name = "txtEventConditionals"
        Me.txtEventConditionals.ReadOnly = True
        Me.txtEventConditionals.RootElement.StretchVertically = True
        Me.txtEventConditionals.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEventConditionals.Size = New System.Drawing.Size(508, 111)
        Me.txtEventConditionals.TabIndex = 23
        Me.txtEventConditionals.WordWrap = False
        '
        'txtEventDescription
        '
        Me.txtEventDescription.AcceptsReturn = True
        Me.txtEventDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEventDescription.Location = New System.Drawing.Point(112, 100)
        Me.txtEventDescription.Multiline = True
        Me.txtEventDescription.Name = "txtEventDescription"
        Me.txtEventDescription.ReadOnly = True
        Me.txtEventDescription.RootElement.StretchVertically = True
        Me.txtEventDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtEventDescription.Size = New System.Drawing.Size(508, 54)
        Me.txtEventDescription.TabIndex = 22
        '
        'txtEventName
        '
        Me.txtEventName.Location = New System.Drawing.Point(112, 48)
        Me.txtEventName.Name = "txtEventName"
        Me.txtEventName.ReadOnly = True
        Me.txtEventName.Size = New System.Drawing.Size(289, 22)
        Me.txtEventName.TabIndex = 21
        '
        'chkServerEvent
        '
        Me.chkServerEvent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkServerEvent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkServerEvent.Location = New System.Drawing.Point(525, 24)
        Me.chkServerEvent.Name = "chkServerEvent"
        Me.chkServerEvent.ReadOnly = True
        Me.chkServerEvent.Size = New System.Drawing.Size(95, 14)
        Me.chkServerEvent.TabIndex = 20
        Me.chkServerEvent.Text = "Is Server Event"
        '
        'chkAdvancedScript
        '
        Me.chkAdvancedScript.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAdvancedScript.Enabled = False
        Me.chkAdvancedScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdvancedScript.Location = New System.Drawing.Point(404, 24)
        Me.chkAdvancedScript.Name = "chkAdvancedScript"
        Me.chkAdvancedScript.ReadOnly = True
        Me.chkAdvancedScript.Size = New System.Drawing.Size(101, 14)
        Me.chkAdvancedScript.TabIndex = 19
        Me.chkAdvancedScript.Text = "Advanced Script"
        '
        'chkEventEnabled
        '
        Me.chkEventEnabled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEventEnabled.Location = New System.Drawing.Point(112, 24)
        Me.chkEventEnabled.Name = "chkEventEnabled"
        Me.chkEventEnabled.ReadOnly = True
        Me.chkEventEnabled.Size = New System.Drawing.Size(60, 14)
        Me.chkEventEnabled.TabIndex = 18
        Me.chkEventEnabled.Text = "Enabled"
        '
        'btnImportSelectedEvents
        '
        Me.btnImportSelectedEvents.Location = New System.Drawing.Point(1009, 51)
        Me.btnImportSelectedEvents.Name = "btnImportSelectedEvents"
        Me.btnImportSelectedEvents.Size = New System.Drawing.Size(141, 28)
        Me.btnImportSelectedEvents.TabIndex = 118
        Me.btnImportSelectedEvents.Text = "&Import Selected Events"
        '
        'btnImportPath
        '
        Me.btnImportPath.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnImportPath.Image = CType(resources.GetObject("btnImportPath.Image"), System.Drawing.Image)
        Me.btnImportPath.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnImportPath.Location = New System.Drawing.Point(1084, 14)
        Me.btnImportPath.Name = "btnImportPath"
        Me.btnImportPath.Size = New System.Drawing.Size(32, 20)
        Me.btnImportPath.TabIndex = 116
        '
        'txtImportFilename
        '
        Me.txtImportFilename.Location = New System.Drawing.Point(625, 14)
        Me.txtImportFilename.Name = "txtImportFilename"
        Me.txtImportFilename.Size = New System.Drawing.Size(453, 22)
        Me.txtImportFilename.TabIndex = 114
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(531, 16)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(88, 16)
        Me.RadLabel2.TabIndex = 115
        Me.RadLabel2.Text = "Import Filename"
        '
        'gridImportEvents
        '
        Me.gridImportEvents.EnableGestures = False
        Me.gridImportEvents.Location = New System.Drawing.Point(18, 3)
        '
        '
        '
        Me.gridImportEvents.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom
        Me.gridImportEvents.MasterTemplate.AllowAddNewRow = False
        Me.gridImportEvents.MasterTemplate.AllowColumnChooser = False
        Me.gridImportEvents.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.gridImportEvents.MasterTemplate.AllowColumnReorder = False
        Me.gridImportEvents.MasterTemplate.AllowColumnResize = False
        Me.gridImportEvents.MasterTemplate.AllowDeleteRow = False
        Me.gridImportEvents.MasterTemplate.AllowDragToGroup = False
        Me.gridImportEvents.MasterTemplate.AllowEditRow = False
        Me.gridImportEvents.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.gridImportEvents.MasterTemplate.AllowRowResize = False
        GridViewTextBoxColumn5.HeaderText = "Id"
        GridViewTextBoxColumn5.IsVisible = False
        GridViewTextBoxColumn5.Name = "evId"
        GridViewTextBoxColumn6.HeaderText = "Name"
        GridViewTextBoxColumn6.MaxWidth = 225
        GridViewTextBoxColumn6.Name = "evName"
        GridViewTextBoxColumn6.Width = 225
        GridViewTextBoxColumn7.HeaderText = "Type"
        GridViewTextBoxColumn7.Name = "evType"
        GridViewTextBoxColumn7.Width = 150
        GridViewTextBoxColumn8.HeaderText = "Source"
        GridViewTextBoxColumn8.Name = "evSource"
        GridViewTextBoxColumn8.Width = 60
        GridViewTextBoxColumn9.HeaderText = "Parameters"
        GridViewTextBoxColumn9.IsVisible = False
        GridViewTextBoxColumn9.Name = "evParams"
        GridViewTextBoxColumn9.VisibleInColumnChooser = False
        GridViewTextBoxColumn10.HeaderText = "Script"
        GridViewTextBoxColumn10.IsVisible = False
        GridViewTextBoxColumn10.Name = "evScript"
        GridViewTextBoxColumn10.VisibleInColumnChooser = False
        Me.gridImportEvents.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9, GridViewTextBoxColumn10})
        Me.gridImportEvents.MasterTemplate.EnableGrouping = False
        Me.gridImportEvents.MasterTemplate.MultiSelect = True
        Me.gridImportEvents.MasterTemplate.ShowFilteringRow = False
        Me.gridImportEvents.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridImportEvents.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.gridImportEvents.Name = "gridImportEvents"
        Me.gridImportEvents.ShowGroupPanel = False
        Me.gridImportEvents.Size = New System.Drawing.Size(434, 669)
        Me.gridImportEvents.TabIndex = 113
        '
        'ofdMain
        '
        Me.ofdMain.DefaultExt = ""
        Me.ofdMain.ShowNetworkLocations = False
        '
        'frmEventImportExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1198, 767)
        Me.Controls.Add(Me.pvImportExport)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEventImportExport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import & Export Events"
        CType(Me.pvImportExport, ComponentModel.ISupportInitialize).EndInit()
        Me.pvImportExport.ResumeLayout(False)
        Me.pvExport.ResumeLayout(False)
        Me.pvExport.PerformLayout()
        CType(Me.btnExportToClipboard, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportEvents, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportPath, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExportFilename, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridExportEvents.MasterTemplate, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridExportEvents, ComponentModel.ISupportInitialize).EndInit()
        Me.pvImport.ResumeLayout(False)
        Me.pvImport.PerformLayout()
        CType(Me.btnImportFromClipboard, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox3, ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox3.ResumeLayout(False)
        Me.RadGroupBox3.PerformLayout()
        CType(Me.rdoDuplicateSkip, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDuplicateOverwrite, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoDuplicatePrefix, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.rdoEnabledEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoEnabledDefault, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoEnabledDisabled, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        Me.RadGroupBox1.PerformLayout()
        CType(Me.RadLabel7, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel8, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel9, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventOrder, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEventSource, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEventType, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventScript, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventConditionals, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventDescription, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEventName, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkServerEvent, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAdvancedScript, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEventEnabled, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnImportSelectedEvents, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnImportPath, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtImportFilename, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridImportEvents.MasterTemplate, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridImportEvents, ComponentModel.ISupportInitialize).EndInit()
        CType(Me, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pvImportExport As Telerik.WinControls.UI.RadPageView
    Friend WithEvents pvExport As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents pvImport As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents gridExportEvents As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnExportPath As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtExportFilename As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnExportEvents As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnExportToClipboard As Telerik.WinControls.UI.RadButton
    Friend WithEvents sfdMain As Telerik.WinControls.UI.RadSaveFileDialog
    Friend WithEvents btnImportSelectedEvents As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnImportPath As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtImportFilename As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents gridImportEvents As Telerik.WinControls.UI.RadGridView
    Friend WithEvents ofdMain As Telerik.WinControls.UI.RadOpenFileDialog
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtEventOrder As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmbEventSource As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents cmbEventType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents txtEventScript As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtEventConditionals As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtEventDescription As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtEventName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkServerEvent As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkAdvancedScript As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkEventEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents RadGroupBox3 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents rdoDuplicateSkip As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents rdoDuplicateOverwrite As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoDuplicatePrefix As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoEnabledEnabled As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoEnabledDefault As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoEnabledDisabled As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents btnImportFromClipboard As Telerik.WinControls.UI.RadButton
End Class
End Namespace
