Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmGrabBags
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
        Me.components = New System.ComponentModel.Container()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn8 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn9 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGrabBags))
        Dim GridViewTextBoxColumn11 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn2 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewCheckBoxColumn3 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim GridViewTextBoxColumn12 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn13 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn14 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor2 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn15 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn16 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor3 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.gridBagContents = New Telerik.WinControls.UI.RadGridView()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.btnBagNew = New Telerik.WinControls.UI.RadButton()
        Me.ilGrabBags = New System.Windows.Forms.ImageList(Me.components)
        Me.ttGrabBags = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBagDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnItemDelete = New Telerik.WinControls.UI.RadButton()
        Me.gridBags = New Telerik.WinControls.UI.RadGridView()
        Me.gridItems = New Telerik.WinControls.UI.RadGridView()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBagContents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBagContents.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBagNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBagDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnItemDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridBags.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridItems.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.AutoSize = False
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(17, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(539, 18)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Grab Bags"
        Me.RadLabel1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridBagContents
        '
        Me.gridBagContents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gridBagContents.Location = New System.Drawing.Point(278, 306)
        '
        'gridBagContents
        '
        Me.gridBagContents.MasterTemplate.AllowAddNewRow = False
        Me.gridBagContents.MasterTemplate.AllowColumnChooser = False
        Me.gridBagContents.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.gridBagContents.MasterTemplate.AllowColumnReorder = False
        Me.gridBagContents.MasterTemplate.AllowColumnResize = False
        Me.gridBagContents.MasterTemplate.AllowDeleteRow = False
        Me.gridBagContents.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.gridBagContents.MasterTemplate.AllowRowResize = False
        Me.gridBagContents.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn1.HeaderText = "ID"
        GridViewTextBoxColumn1.IsVisible = False
        GridViewTextBoxColumn1.Name = "itemId"
        GridViewTextBoxColumn1.VisibleInColumnChooser = False
        GridViewTextBoxColumn1.Width = 77
        GridViewTextBoxColumn2.HeaderText = "Bag Id"
        GridViewTextBoxColumn2.IsVisible = False
        GridViewTextBoxColumn2.Name = "bagId"
        GridViewTextBoxColumn2.VisibleInColumnChooser = False
        GridViewTextBoxColumn2.Width = 44
        GridViewCheckBoxColumn1.HeaderText = "Enabled"
        GridViewCheckBoxColumn1.Name = "itemEnabled"
        GridViewCheckBoxColumn1.Width = 72
        GridViewTextBoxColumn3.HeaderText = "Item Code"
        GridViewTextBoxColumn3.IsVisible = False
        GridViewTextBoxColumn3.Name = "itemCode"
        GridViewTextBoxColumn3.Width = 44
        GridViewTextBoxColumn4.HeaderText = "Item Name"
        GridViewTextBoxColumn4.MinWidth = 200
        GridViewTextBoxColumn4.Name = "itemName"
        GridViewTextBoxColumn4.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn4.Width = 222
        GridViewTextBoxColumn5.HeaderText = "Quality Min"
        GridViewTextBoxColumn5.Name = "itemQualityMin"
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn5.Width = 103
        GridViewTextBoxColumn6.HeaderText = "Quality Max"
        GridViewTextBoxColumn6.Name = "itemQualityMax"
        GridViewTextBoxColumn6.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn6.Width = 103
        GridViewTextBoxColumn7.HeaderText = "Quantity Min"
        GridViewTextBoxColumn7.Name = "itemQuantityMin"
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn7.Width = 103
        GridViewTextBoxColumn8.HeaderText = "Quantity Max"
        GridViewTextBoxColumn8.Name = "itemQuantityMax"
        GridViewTextBoxColumn8.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn8.Width = 103
        GridViewTextBoxColumn9.HeaderText = "% Chance"
        GridViewTextBoxColumn9.Name = "itemPerChance"
        GridViewTextBoxColumn9.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn9.Width = 79
        Me.gridBagContents.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewCheckBoxColumn1, GridViewTextBoxColumn3, GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7, GridViewTextBoxColumn8, GridViewTextBoxColumn9})
        Me.gridBagContents.MasterTemplate.EnableGrouping = False
        Me.gridBagContents.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "itemName"
        Me.gridBagContents.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.gridBagContents.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridBagContents.Name = "gridBagContents"
        Me.gridBagContents.Size = New System.Drawing.Size(778, 321)
        Me.gridBagContents.TabIndex = 2
        '
        'RadLabel2
        '
        Me.RadLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadLabel2.AutoSize = False
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(278, 282)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(778, 18)
        Me.RadLabel2.TabIndex = 3
        Me.RadLabel2.Text = "Bag Contents"
        Me.RadLabel2.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RadLabel3
        '
        Me.RadLabel3.AutoSize = False
        Me.RadLabel3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(17, 282)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(255, 18)
        Me.RadLabel3.TabIndex = 4
        Me.RadLabel3.Text = "Item Chooser"
        Me.RadLabel3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ttGrabBags.SetToolTip(Me.RadLabel3, "Double click an item to add it to the selected bag")
        '
        'btnBagNew
        '
        Me.btnBagNew.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBagNew.ImageKey = "Add.png"
        Me.btnBagNew.ImageList = Me.ilGrabBags
        Me.btnBagNew.Location = New System.Drawing.Point(562, 36)
        Me.btnBagNew.Name = "btnBagNew"
        Me.btnBagNew.Size = New System.Drawing.Size(38, 34)
        Me.btnBagNew.TabIndex = 6
        Me.ttGrabBags.SetToolTip(Me.btnBagNew, "Create New Bag")
        '
        'ilGrabBags
        '
        Me.ilGrabBags.ImageStream = CType(resources.GetObject("ilGrabBags.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilGrabBags.TransparentColor = System.Drawing.Color.Transparent
        Me.ilGrabBags.Images.SetKeyName(0, "Save.png")
        Me.ilGrabBags.Images.SetKeyName(1, "Add.png")
        Me.ilGrabBags.Images.SetKeyName(2, "Delete.png")
        Me.ilGrabBags.Images.SetKeyName(3, "Cancel.png")
        Me.ilGrabBags.Images.SetKeyName(4, "Next.png")
        Me.ilGrabBags.Images.SetKeyName(5, "Previous.png")
        '
        'btnBagDelete
        '
        Me.btnBagDelete.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBagDelete.ImageKey = "Delete.png"
        Me.btnBagDelete.ImageList = Me.ilGrabBags
        Me.btnBagDelete.Location = New System.Drawing.Point(562, 76)
        Me.btnBagDelete.Name = "btnBagDelete"
        Me.btnBagDelete.Size = New System.Drawing.Size(38, 34)
        Me.btnBagDelete.TabIndex = 8
        Me.ttGrabBags.SetToolTip(Me.btnBagDelete, "Delete the selected bag and all of its contents")
        '
        'btnItemDelete
        '
        Me.btnItemDelete.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnItemDelete.ImageKey = "Delete.png"
        Me.btnItemDelete.ImageList = Me.ilGrabBags
        Me.btnItemDelete.Location = New System.Drawing.Point(278, 266)
        Me.btnItemDelete.Name = "btnItemDelete"
        Me.btnItemDelete.Size = New System.Drawing.Size(38, 34)
        Me.btnItemDelete.TabIndex = 13
        Me.ttGrabBags.SetToolTip(Me.btnItemDelete, "Remove the selected item from the bag")
        '
        'gridBags
        '
        Me.gridBags.Location = New System.Drawing.Point(15, 36)
        '
        'gridBags
        '
        Me.gridBags.MasterTemplate.AllowAddNewRow = False
        Me.gridBags.MasterTemplate.AllowColumnChooser = False
        Me.gridBags.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.gridBags.MasterTemplate.AllowColumnReorder = False
        Me.gridBags.MasterTemplate.AllowDeleteRow = False
        Me.gridBags.MasterTemplate.AllowDragToGroup = False
        Me.gridBags.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.gridBags.MasterTemplate.AllowRowResize = False
        Me.gridBags.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn11.HeaderText = "ID"
        GridViewTextBoxColumn11.IsVisible = False
        GridViewTextBoxColumn11.Name = "bagId"
        GridViewTextBoxColumn11.VisibleInColumnChooser = False
        GridViewTextBoxColumn11.Width = 77
        GridViewCheckBoxColumn2.HeaderText = "Enabled"
        GridViewCheckBoxColumn2.Name = "bagEnabled"
        GridViewCheckBoxColumn2.Width = 75
        GridViewCheckBoxColumn3.HeaderText = "Is Excluded"
        GridViewCheckBoxColumn3.Name = "bagIsExcluded"
        GridViewCheckBoxColumn3.Width = 93
        GridViewTextBoxColumn12.HeaderText = "Name"
        GridViewTextBoxColumn12.MinWidth = 125
        GridViewTextBoxColumn12.Name = "bagName"
        GridViewTextBoxColumn12.Width = 307
        GridViewTextBoxColumn13.HeaderText = "% Chance"
        GridViewTextBoxColumn13.MaxWidth = 70
        GridViewTextBoxColumn13.MinWidth = 70
        GridViewTextBoxColumn13.Name = "bagPerChance"
        GridViewTextBoxColumn13.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn13.Width = 70
        GridViewTextBoxColumn14.HeaderText = "Group Name"
        GridViewTextBoxColumn14.IsVisible = False
        GridViewTextBoxColumn14.Name = "bagGroupName"
        GridViewTextBoxColumn14.VisibleInColumnChooser = False
        GridViewTextBoxColumn14.Width = 212
        Me.gridBags.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn11, GridViewCheckBoxColumn2, GridViewCheckBoxColumn3, GridViewTextBoxColumn12, GridViewTextBoxColumn13, GridViewTextBoxColumn14})
        Me.gridBags.MasterTemplate.EnableGrouping = False
        Me.gridBags.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor2.PropertyName = "bagName"
        Me.gridBags.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor2})
        Me.gridBags.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.gridBags.Name = "gridBags"
        Me.gridBags.Size = New System.Drawing.Size(541, 212)
        Me.gridBags.TabIndex = 19
        '
        'gridItems
        '
        Me.gridItems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridItems.Location = New System.Drawing.Point(17, 306)
        '
        'gridItems
        '
        Me.gridItems.MasterTemplate.AllowAddNewRow = False
        Me.gridItems.MasterTemplate.AllowColumnChooser = False
        Me.gridItems.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.gridItems.MasterTemplate.AllowColumnReorder = False
        Me.gridItems.MasterTemplate.AllowDeleteRow = False
        Me.gridItems.MasterTemplate.AllowDragToGroup = False
        Me.gridItems.MasterTemplate.AllowEditRow = False
        Me.gridItems.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.gridItems.MasterTemplate.AllowRowResize = False
        Me.gridItems.MasterTemplate.AllowSearchRow = True
        Me.gridItems.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewTextBoxColumn15.HeaderText = "Item Code"
        GridViewTextBoxColumn15.IsVisible = False
        GridViewTextBoxColumn15.Name = "itemCode"
        GridViewTextBoxColumn15.VisibleInColumnChooser = False
        GridViewTextBoxColumn15.Width = 137
        GridViewTextBoxColumn16.HeaderText = "Name"
        GridViewTextBoxColumn16.Name = "itemName"
        GridViewTextBoxColumn16.SortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending
        GridViewTextBoxColumn16.Width = 256
        Me.gridItems.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn15, GridViewTextBoxColumn16})
        Me.gridItems.MasterTemplate.EnableGrouping = False
        Me.gridItems.MasterTemplate.ShowColumnHeaders = False
        Me.gridItems.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor3.PropertyName = "itemName"
        Me.gridItems.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor3})
        Me.gridItems.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.gridItems.Name = "gridItems"
        Me.gridItems.Size = New System.Drawing.Size(255, 321)
        Me.gridItems.TabIndex = 20
        '
        'FrmGrabBags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1072, 639)
        Me.Controls.Add(Me.gridItems)
        Me.Controls.Add(Me.gridBags)
        Me.Controls.Add(Me.btnItemDelete)
        Me.Controls.Add(Me.btnBagDelete)
        Me.Controls.Add(Me.btnBagNew)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.gridBagContents)
        Me.Controls.Add(Me.RadLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGrabBags"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grab Bag Editor"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBagContents.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBagContents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBagNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBagDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnItemDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBags.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridBags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridItems.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents gridBagContents As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnBagNew As Telerik.WinControls.UI.RadButton
    Friend WithEvents ttGrabBags As ToolTip
    Friend WithEvents ilGrabBags As ImageList
    Friend WithEvents btnBagDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnItemDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents gridBags As Telerik.WinControls.UI.RadGridView
    Friend WithEvents gridItems As Telerik.WinControls.UI.RadGridView
End Class
End Namespace
