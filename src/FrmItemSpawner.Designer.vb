Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmItemSpawner
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewImageColumn1 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim SortDescriptor2 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FrmItemSpawner))
        gridItems = New Telerik.WinControls.UI.RadGridView()
        btnRefreshInventory = New Telerik.WinControls.UI.RadButton()
        RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        ddlPlayerName = New Telerik.WinControls.UI.RadDropDownList()
        btnSpawnItems = New Telerik.WinControls.UI.RadButton()
        btnResetItemList = New Telerik.WinControls.UI.RadButton()
        ttItemSpawner = New ToolTip(components)
        chkResetItemList = New Telerik.WinControls.UI.RadCheckBox()
        btnEditSpawnItems = New Telerik.WinControls.UI.RadButton()
        CType(gridItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridItems.MasterTemplate, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnRefreshInventory, ComponentModel.ISupportInitialize).BeginInit()
        CType(RadLabel1, ComponentModel.ISupportInitialize).BeginInit()
        CType(ddlPlayerName, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnSpawnItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnResetItemList, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkResetItemList, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnEditSpawnItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' gridItems
        gridItems.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        gridItems.BackColor = Color.FromArgb(CByte(233), CByte(240), CByte(249))
        gridItems.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke
        gridItems.Cursor = Cursors.Default
        gridItems.Font = New Font("Segoe UI", 8.25F)
        gridItems.ForeColor = Color.Black
        gridItems.ImeMode = ImeMode.NoControl
        gridItems.Location = New Point(26, 61)
        gridItems.MasterTemplate.AllowAddNewRow = False
        gridItems.MasterTemplate.AllowColumnReorder = False
        gridItems.MasterTemplate.AllowDeleteRow = False
        gridItems.MasterTemplate.AllowDragToGroup = False
        gridItems.MasterTemplate.AllowSearchRow = True
        gridItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.AllowFiltering = False
        GridViewTextBoxColumn1.EnableExpressionEditor = False
        GridViewTextBoxColumn1.HeaderText = "Slot Id"
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "slotId"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn2.HeaderText = "Item Key"
        GridViewTextBoxColumn2.IsVisible = False
        GridViewTextBoxColumn2.Name = "ItemKey"
        GridViewTextBoxColumn2.Width = 25
        GridViewTextBoxColumn3.HeaderText = "Category"
        GridViewTextBoxColumn3.MinWidth = 125
        GridViewTextBoxColumn3.Name = "itemCategory"
        GridViewTextBoxColumn3.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn3.Width = 157
        GridViewImageColumn1.AllowFiltering = False
        GridViewImageColumn1.EnableExpressionEditor = False
        GridViewImageColumn1.HeaderText = "Item"
        GridViewImageColumn1.ImageLayout = ImageLayout.Center
        GridViewImageColumn1.MaxWidth = 70
        GridViewImageColumn1.MinWidth = 70
        GridViewImageColumn1.Name = "itemImage"
        GridViewImageColumn1.Width = 70
        GridViewTextBoxColumn4.EnableExpressionEditor = False
        GridViewTextBoxColumn4.HeaderText = "Name"
        GridViewTextBoxColumn4.MinWidth = 125
        GridViewTextBoxColumn4.Name = "itemName"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn4.Width = 293
        GridViewTextBoxColumn5.AllowFiltering = False
        GridViewTextBoxColumn5.EnableExpressionEditor = False
        GridViewTextBoxColumn5.HeaderText = "Quality"
        GridViewTextBoxColumn5.MaxWidth = 100
        GridViewTextBoxColumn5.MinWidth = 100
        GridViewTextBoxColumn5.Name = "quality"
        GridViewTextBoxColumn5.TextAlignment = ContentAlignment.MiddleCenter
        GridViewTextBoxColumn5.Width = 100
        GridViewTextBoxColumn6.AllowFiltering = False
        GridViewTextBoxColumn6.EnableExpressionEditor = False
        GridViewTextBoxColumn6.HeaderText = "Count"
        GridViewTextBoxColumn6.MaxWidth = 100
        GridViewTextBoxColumn6.MinWidth = 100
        GridViewTextBoxColumn6.Name = "count"
        GridViewTextBoxColumn6.TextAlignment = ContentAlignment.MiddleCenter
        GridViewTextBoxColumn6.Width = 100
        gridItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewImageColumn1, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6})
        gridItems.MasterTemplate.EnableAlternatingRowColor = True
        gridItems.MasterTemplate.EnableGrouping = False
        gridItems.MasterTemplate.PageSize = 25
        gridItems.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "itemCategory"
        SortDescriptor2.PropertyName = "itemName"
        gridItems.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1, SortDescriptor2})
        gridItems.MasterTemplate.ViewDefinition = TableViewDefinition1
        gridItems.Name = "gridItems"
        gridItems.RightToLeft = RightToLeft.No
        gridItems.Size = New Size(715, 694)
        gridItems.TabIndex = 5
        ' btnRefreshInventory
        btnRefreshInventory.Image = CType(resources.GetObject("btnRefreshInventory.Image"), Image)
        btnRefreshInventory.ImageAlignment = ContentAlignment.MiddleCenter
        btnRefreshInventory.Location = New Point(321, 24)
        btnRefreshInventory.Name = "btnRefreshInventory"
        btnRefreshInventory.Size = New Size(25, 24)
        btnRefreshInventory.TabIndex = 11
        ttItemSpawner.SetToolTip(btnRefreshInventory, "Refresh Online Players List")
        ' RadLabel1
        RadLabel1.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        RadLabel1.Location = New Point(26, 29)
        RadLabel1.Name = "RadLabel1"
        RadLabel1.Size = New Size(69, 18)
        RadLabel1.TabIndex = 10
        RadLabel1.Text = "Player Name"
        ' ddlPlayerName
        ddlPlayerName.DropDownAnimationEnabled = True
        ddlPlayerName.Location = New Point(101, 27)
        ddlPlayerName.Name = "ddlPlayerName"
        ddlPlayerName.Size = New Size(214, 22)
        ddlPlayerName.SortStyle = Telerik.WinControls.Enumerations.SortStyle.Ascending
        ddlPlayerName.TabIndex = 9
        CType(ddlPlayerName.GetChildAt(0), Telerik.WinControls.UI.RadDropDownListElement).DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        ' btnSpawnItems
        btnSpawnItems.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnSpawnItems.Location = New Point(631, 24)
        btnSpawnItems.Name = "btnSpawnItems"
        btnSpawnItems.Size = New Size(110, 24)
        btnSpawnItems.TabIndex = 12
        btnSpawnItems.Text = "&Spawn Items"
        ' btnResetItemList
        btnResetItemList.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnResetItemList.Image = CType(resources.GetObject("btnResetItemList.Image"), Image)
        btnResetItemList.ImageAlignment = ContentAlignment.MiddleCenter
        btnResetItemList.Location = New Point(600, 24)
        btnResetItemList.Name = "btnResetItemList"
        btnResetItemList.Size = New Size(25, 24)
        btnResetItemList.TabIndex = 13
        ttItemSpawner.SetToolTip(btnResetItemList, "Reset Item List")
        ' chkResetItemList
        chkResetItemList.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        chkResetItemList.CheckState = CheckState.Checked
        chkResetItemList.Location = New Point(728, 6)
        chkResetItemList.Name = "chkResetItemList"
        chkResetItemList.Size = New Size(13, 13)
        chkResetItemList.TabIndex = 14
        chkResetItemList.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        ttItemSpawner.SetToolTip(chkResetItemList, "Reset Item List After Spawning Items")
        ' btnEditSpawnItems
        btnEditSpawnItems.Anchor = AnchorStyles.Bottom
        btnEditSpawnItems.Location = New Point(327, 761)
        btnEditSpawnItems.Name = "btnEditSpawnItems"
        btnEditSpawnItems.Size = New Size(110, 30)
        btnEditSpawnItems.TabIndex = 15
        btnEditSpawnItems.Text = "&Go Back"
        ttItemSpawner.SetToolTip(btnEditSpawnItems, "Make changes to the selected items to spawn")
        btnEditSpawnItems.Visible = False
        ' FrmItemSpawner
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(766, 794)
        Controls.Add(btnEditSpawnItems)
        Controls.Add(chkResetItemList)
        Controls.Add(btnResetItemList)
        Controls.Add(btnSpawnItems)
        Controls.Add(btnRefreshInventory)
        Controls.Add(RadLabel1)
        Controls.Add(ddlPlayerName)
        Controls.Add(gridItems)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "FrmItemSpawner"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Item Spawner"
        CType(gridItems.MasterTemplate, ComponentModel.ISupportInitialize).EndInit()
        CType(gridItems, ComponentModel.ISupportInitialize).EndInit()
        CType(btnRefreshInventory, ComponentModel.ISupportInitialize).EndInit()
        CType(RadLabel1, ComponentModel.ISupportInitialize).EndInit()
        CType(ddlPlayerName, ComponentModel.ISupportInitialize).EndInit()
        CType(btnSpawnItems, ComponentModel.ISupportInitialize).EndInit()
        CType(btnResetItemList, ComponentModel.ISupportInitialize).EndInit()
        CType(chkResetItemList, ComponentModel.ISupportInitialize).EndInit()
        CType(btnEditSpawnItems, ComponentModel.ISupportInitialize).EndInit()
        CType(Me, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents gridItems As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnRefreshInventory As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ddlPlayerName As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnSpawnItems As Telerik.WinControls.UI.RadButton
    Friend WithEvents ttItemSpawner As ToolTip
    Friend WithEvents btnResetItemList As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkResetItemList As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnEditSpawnItems As Telerik.WinControls.UI.RadButton
End Class
End Namespace
