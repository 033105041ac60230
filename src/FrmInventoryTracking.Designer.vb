Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInventoryTracking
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
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewDateTimeColumn1 As Telerik.WinControls.UI.GridViewDateTimeColumn = New Telerik.WinControls.UI.GridViewDateTimeColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInventoryTracking))
        Me.gridInvItems = New Telerik.WinControls.UI.RadGridView()
        Me.cmbStartDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.cmbEndDate = New Telerik.WinControls.UI.RadDateTimePicker()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.txtPosition = New Telerik.WinControls.UI.RadTextBox()
        Me.spnBlockRadius = New Telerik.WinControls.UI.RadSpinEditor()
        Me.btnStartSearch = New Telerik.WinControls.UI.RadButton()
        Me.lstNearbyPlayers = New Telerik.WinControls.UI.RadListView()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.ttInvCheck = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkDisplayCleanView = New Telerik.WinControls.UI.RadCheckBox()
        Me.btnExportToCSV = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel6 = New Telerik.WinControls.UI.RadLabel()
        CType(Me.gridInvItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInvItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnBlockRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnStartSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstNearbyPlayers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisplayCleanView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportToCSV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridInvItems
        '
        Me.gridInvItems.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridInvItems.Location = New System.Drawing.Point(12, 173)
        '
        '
        '
        Me.gridInvItems.MasterTemplate.AllowAddNewRow = False
        Me.gridInvItems.MasterTemplate.AllowColumnReorder = False
        Me.gridInvItems.MasterTemplate.AllowDeleteRow = False
        Me.gridInvItems.MasterTemplate.AllowDragToGroup = False
        Me.gridInvItems.MasterTemplate.AllowEditRow = False
        Me.gridInvItems.MasterTemplate.AllowSearchRow = True
        Me.gridInvItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.DataType = GetType(Integer)
        GridViewTextBoxColumn1.HeaderText = "Id"
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "id"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 118
        GridViewTextBoxColumn2.HeaderText = "Player Name"
        GridViewTextBoxColumn2.Name = "player_name"
        GridViewTextBoxColumn2.Width = 139
        GridViewTextBoxColumn3.HeaderText = "Cross Id"
        GridViewTextBoxColumn3.Name = "cross_id"
        GridViewTextBoxColumn3.Width = 139
        GridViewDateTimeColumn1.AllowFiltering = False
        GridViewDateTimeColumn1.AllowGroup = False
        GridViewDateTimeColumn1.HeaderText = "Date/Time"
        GridViewDateTimeColumn1.Name = "date_time"
        GridViewDateTimeColumn1.Width = 145
        GridViewTextBoxColumn4.HeaderText = "Distance"
        GridViewTextBoxColumn4.MaxWidth = 75
        GridViewTextBoxColumn4.MinWidth = 50
        GridViewTextBoxColumn4.Name = "distance"
        GridViewTextBoxColumn4.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn4.Width = 75
        GridViewTextBoxColumn5.HeaderText = "Position"
        GridViewTextBoxColumn5.Name = "position"
        GridViewTextBoxColumn5.Width = 139
        GridViewTextBoxColumn6.HeaderText = "Item Name"
        GridViewTextBoxColumn6.Name = "item_name"
        GridViewTextBoxColumn6.Width = 169
        GridViewTextBoxColumn7.HeaderText = "Location"
        GridViewTextBoxColumn7.Name = "item_location"
        GridViewTextBoxColumn7.Width = 80
        GridViewTextBoxColumn8.DataType = GetType(Integer)
        GridViewTextBoxColumn8.HeaderText = "Count"
        GridViewTextBoxColumn8.Name = "item_count"
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn8.Width = 80
        GridViewTextBoxColumn9.DataType = GetType(Integer)
        GridViewTextBoxColumn9.HeaderText = "Quality"
        GridViewTextBoxColumn9.Name = "item_quality"
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn9.Width = 115
        Me.gridInvItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewDateTimeColumn1, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9})
        Me.gridInvItems.MasterTemplate.EnableFiltering = True
        Me.gridInvItems.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridInvItems.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.gridInvItems.Name = "gridInvItems"
        Me.gridInvItems.ReadOnly = True
        Me.gridInvItems.Size = New System.Drawing.Size(1072, 738)
        Me.gridInvItems.TabIndex = 0
        '
        'cmbStartDate
        '
        Me.cmbStartDate.CalendarSize = New System.Drawing.Size(290, 320)
        Me.cmbStartDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.cmbStartDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.cmbStartDate.Location = New System.Drawing.Point(114, 13)
        Me.cmbStartDate.Name = "cmbStartDate"
        Me.cmbStartDate.Size = New System.Drawing.Size(222, 22)
        Me.cmbStartDate.TabIndex = 2
        Me.cmbStartDate.TabStop = False
        Me.cmbStartDate.Text = "2023-07-30 15:11:39"
        Me.cmbStartDate.Value = New Date(2023, 7, 30, 15, 11, 39, 509)
        '
        'cmbEndDate
        '
        Me.cmbEndDate.CalendarSize = New System.Drawing.Size(290, 320)
        Me.cmbEndDate.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.cmbEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.cmbEndDate.Location = New System.Drawing.Point(114, 41)
        Me.cmbEndDate.Name = "cmbEndDate"
        Me.cmbEndDate.Size = New System.Drawing.Size(222, 22)
        Me.cmbEndDate.TabIndex = 3
        Me.cmbEndDate.TabStop = False
        Me.cmbEndDate.Text = "2023-07-30 15:11:39"
        Me.cmbEndDate.Value = New Date(2023, 7, 30, 15, 11, 39, 509)
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(56, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(51, 21)
        Me.RadLabel1.TabIndex = 4
        Me.RadLabel1.Text = "Start at"
        Me.ttInvCheck.SetToolTip(Me.RadLabel1, "The date and time to start the search")
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(62, 41)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(45, 21)
        Me.RadLabel2.TabIndex = 5
        Me.RadLabel2.Text = "End at"
        Me.ttInvCheck.SetToolTip(Me.RadLabel2, "The date and time to end the search")
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(20, 68)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(87, 21)
        Me.RadLabel3.TabIndex = 6
        Me.RadLabel3.Text = "Map Position"
        Me.ttInvCheck.SetToolTip(Me.RadLabel3, "The position on the map to start the search.  Leave blank to ignore position and " &
        "only use start/end time")
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(24, 95)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(83, 21)
        Me.RadLabel4.TabIndex = 7
        Me.RadLabel4.Text = "Block Radius"
        Me.ttInvCheck.SetToolTip(Me.RadLabel4, "If a map position is set, only return matches within this many blocks")
        '
        'txtPosition
        '
        Me.txtPosition.Location = New System.Drawing.Point(114, 69)
        Me.txtPosition.Name = "txtPosition"
        Me.txtPosition.Size = New System.Drawing.Size(100, 22)
        Me.txtPosition.TabIndex = 8
        '
        'spnBlockRadius
        '
        Me.spnBlockRadius.Location = New System.Drawing.Point(114, 97)
        Me.spnBlockRadius.Name = "spnBlockRadius"
        Me.spnBlockRadius.NullableValue = New Decimal(New Integer() {50, 0, 0, 0})
        Me.spnBlockRadius.Size = New System.Drawing.Size(54, 22)
        Me.spnBlockRadius.TabIndex = 9
        Me.spnBlockRadius.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnBlockRadius.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'btnStartSearch
        '
        Me.btnStartSearch.Image = CType(resources.GetObject("btnStartSearch.Image"), System.Drawing.Image)
        Me.btnStartSearch.Location = New System.Drawing.Point(114, 139)
        Me.btnStartSearch.Name = "btnStartSearch"
        Me.btnStartSearch.Size = New System.Drawing.Size(110, 24)
        Me.btnStartSearch.TabIndex = 10
        Me.btnStartSearch.Text = "&Search"
        Me.ttInvCheck.SetToolTip(Me.btnStartSearch, "Begin the search")
        '
        'lstNearbyPlayers
        '
        Me.lstNearbyPlayers.AllowColumnReorder = False
        Me.lstNearbyPlayers.AllowColumnResize = False
        Me.lstNearbyPlayers.AllowEdit = False
        Me.lstNearbyPlayers.AllowRemove = False
        Me.lstNearbyPlayers.GroupItemSize = New System.Drawing.Size(200, 24)
        Me.lstNearbyPlayers.ItemSize = New System.Drawing.Size(200, 24)
        Me.lstNearbyPlayers.Location = New System.Drawing.Point(460, 12)
        Me.lstNearbyPlayers.Name = "lstNearbyPlayers"
        Me.lstNearbyPlayers.Size = New System.Drawing.Size(265, 148)
        Me.lstNearbyPlayers.TabIndex = 11
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(357, 12)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(97, 21)
        Me.RadLabel5.TabIndex = 12
        Me.RadLabel5.Text = "Nearby Players"
        Me.ttInvCheck.SetToolTip(Me.RadLabel5, "Once a search is performed, matching player names will be displayed here, click a" &
        " name to only show results for that player.")
        '
        'chkDisplayCleanView
        '
        Me.chkDisplayCleanView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayCleanView.Location = New System.Drawing.Point(215, 98)
        Me.chkDisplayCleanView.Name = "chkDisplayCleanView"
        Me.chkDisplayCleanView.Size = New System.Drawing.Size(121, 17)
        Me.chkDisplayCleanView.TabIndex = 13
        Me.chkDisplayCleanView.Text = "Display Clean View"
        Me.chkDisplayCleanView.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'btnExportToCSV
        '
        Me.btnExportToCSV.Image = CType(resources.GetObject("btnExportToCSV.Image"), System.Drawing.Image)
        Me.btnExportToCSV.Location = New System.Drawing.Point(947, 139)
        Me.btnExportToCSV.Name = "btnExportToCSV"
        Me.btnExportToCSV.Size = New System.Drawing.Size(137, 24)
        Me.btnExportToCSV.TabIndex = 14
        Me.btnExportToCSV.Text = "Export to CSV"
        '
        'RadLabel6
        '
        Me.RadLabel6.Location = New System.Drawing.Point(220, 71)
        Me.RadLabel6.Name = "RadLabel6"
        Me.RadLabel6.Size = New System.Drawing.Size(235, 21)
        Me.RadLabel6.TabIndex = 15
        Me.RadLabel6.Text = "(format: x y z) (0 0 0 = Center of map)"
        '
        'FrmInventoryTracking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1096, 923)
        Me.Controls.Add(Me.RadLabel6)
        Me.Controls.Add(Me.btnExportToCSV)
        Me.Controls.Add(Me.chkDisplayCleanView)
        Me.Controls.Add(Me.RadLabel5)
        Me.Controls.Add(Me.lstNearbyPlayers)
        Me.Controls.Add(Me.btnStartSearch)
        Me.Controls.Add(Me.spnBlockRadius)
        Me.Controls.Add(Me.txtPosition)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.cmbEndDate)
        Me.Controls.Add(Me.cmbStartDate)
        Me.Controls.Add(Me.gridInvItems)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmInventoryTracking"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Inventory Tracking"
        CType(Me.gridInvItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInvItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnBlockRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnStartSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstNearbyPlayers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisplayCleanView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportToCSV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gridInvItems As Telerik.WinControls.UI.RadGridView
    Friend WithEvents cmbStartDate As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents cmbEndDate As Telerik.WinControls.UI.RadDateTimePicker
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtPosition As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents spnBlockRadius As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents btnStartSearch As Telerik.WinControls.UI.RadButton
    Friend WithEvents lstNearbyPlayers As Telerik.WinControls.UI.RadListView
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ttInvCheck As System.Windows.Forms.ToolTip
    Friend WithEvents chkDisplayCleanView As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnExportToCSV As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel6 As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
