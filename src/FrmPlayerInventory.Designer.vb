Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmPlayerInventory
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
        Dim GridViewImageColumn1 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor1 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewImageColumn2 As Telerik.WinControls.UI.GridViewImageColumn = New Telerik.WinControls.UI.GridViewImageColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn7 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim SortDescriptor2 As Telerik.WinControls.Data.SortDescriptor = New Telerik.WinControls.Data.SortDescriptor()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPlayerInventory))
        Me.ddlPlayerName = New Telerik.WinControls.UI.RadDropDownList()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.gridInventory = New Telerik.WinControls.UI.RadGridView()
        Me.gridInventory2 = New Telerik.WinControls.UI.RadGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnRefreshInventory = New Telerik.WinControls.UI.RadButton()
        CType(Me.ddlPlayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInventory.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInventory2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridInventory2.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefreshInventory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ddlPlayerName
        '
        Me.ddlPlayerName.DropDownAnimationEnabled = True
        Me.ddlPlayerName.Location = New System.Drawing.Point(87, 10)
        Me.ddlPlayerName.Name = "ddlPlayerName"
        Me.ddlPlayerName.Size = New System.Drawing.Size(214, 22)
        Me.ddlPlayerName.SortStyle = Telerik.WinControls.Enumerations.SortStyle.None
        Me.ddlPlayerName.TabIndex = 1
        CType(Me.ddlPlayerName.GetChildAt(0), Telerik.WinControls.UI.RadDropDownListElement).DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(12, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(69, 18)
        Me.RadLabel1.TabIndex = 2
        Me.RadLabel1.Text = "Player Name"
        '
        'gridInventory
        '
        Me.gridInventory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridInventory.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.gridInventory.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke
        Me.gridInventory.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridInventory.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.gridInventory.ForeColor = System.Drawing.Color.Black
        Me.gridInventory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.gridInventory.Location = New System.Drawing.Point(12, 57)
        '
        'gridInventory.MasterTemplate
        '
        Me.gridInventory.MasterTemplate.AllowAddNewRow = False
        Me.gridInventory.MasterTemplate.AllowDeleteRow = False
        Me.gridInventory.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewImageColumn1.EnableExpressionEditor = False
        GridViewImageColumn1.HeaderText = "Item"
        GridViewImageColumn1.ImageLayout = System.Windows.Forms.ImageLayout.Center
        GridViewImageColumn1.MaxWidth = 70
        GridViewImageColumn1.MinWidth = 70
        GridViewImageColumn1.Name = "itemImage"
        GridViewImageColumn1.Width = 70
        GridViewTextBoxColumn1.AllowFiltering = False
        GridViewTextBoxColumn1.EnableExpressionEditor = False
        GridViewTextBoxColumn1.HeaderText = "Quality"
        GridViewTextBoxColumn1.MaxWidth = 80
        GridViewTextBoxColumn1.MinWidth = 80
        GridViewTextBoxColumn1.Name = "quality"
        GridViewTextBoxColumn1.ReadOnly = True
        GridViewTextBoxColumn1.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn1.Width = 80
        GridViewTextBoxColumn2.EnableExpressionEditor = False
        GridViewTextBoxColumn2.HeaderText = "Name"
        GridViewTextBoxColumn2.MinWidth = 125
        GridViewTextBoxColumn2.Name = "itemName"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 277
        GridViewTextBoxColumn3.AllowFiltering = False
        GridViewTextBoxColumn3.EnableExpressionEditor = False
        GridViewTextBoxColumn3.HeaderText = "Count"
        GridViewTextBoxColumn3.MaxWidth = 60
        GridViewTextBoxColumn3.MinWidth = 40
        GridViewTextBoxColumn3.Name = "count"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn3.Width = 60
        GridViewTextBoxColumn4.EnableExpressionEditor = False
        GridViewTextBoxColumn4.HeaderText = "Location"
        GridViewTextBoxColumn4.MaxWidth = 80
        GridViewTextBoxColumn4.MinWidth = 80
        GridViewTextBoxColumn4.Name = "location"
        GridViewTextBoxColumn4.Width = 80
        Me.gridInventory.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewImageColumn1, GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4})
        Me.gridInventory.MasterTemplate.EnableAlternatingRowColor = True
        Me.gridInventory.MasterTemplate.EnableGrouping = False
        Me.gridInventory.MasterTemplate.PageSize = 25
        Me.gridInventory.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor1.PropertyName = "playerName"
        Me.gridInventory.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor1})
        Me.gridInventory.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridInventory.Name = "gridInventory"
        Me.gridInventory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gridInventory.Size = New System.Drawing.Size(562, 744)
        Me.gridInventory.TabIndex = 4
        '
        'gridInventory2
        '
        Me.gridInventory2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridInventory2.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.gridInventory2.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke
        Me.gridInventory2.Cursor = System.Windows.Forms.Cursors.Default
        Me.gridInventory2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.gridInventory2.ForeColor = System.Drawing.Color.Black
        Me.gridInventory2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.gridInventory2.Location = New System.Drawing.Point(580, 57)
        '
        'gridInventory2.MasterTemplate
        '
        Me.gridInventory2.MasterTemplate.AllowAddNewRow = False
        Me.gridInventory2.MasterTemplate.AllowDeleteRow = False
        Me.gridInventory2.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill
        GridViewImageColumn2.EnableExpressionEditor = False
        GridViewImageColumn2.HeaderText = "Item"
        GridViewImageColumn2.ImageLayout = System.Windows.Forms.ImageLayout.Center
        GridViewImageColumn2.MaxWidth = 70
        GridViewImageColumn2.MinWidth = 70
        GridViewImageColumn2.Name = "itemImage"
        GridViewImageColumn2.Width = 70
        GridViewTextBoxColumn5.AllowFiltering = False
        GridViewTextBoxColumn5.EnableExpressionEditor = False
        GridViewTextBoxColumn5.HeaderText = "Quality"
        GridViewTextBoxColumn5.MaxWidth = 80
        GridViewTextBoxColumn5.MinWidth = 80
        GridViewTextBoxColumn5.Name = "quality"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn5.Width = 80
        GridViewTextBoxColumn6.EnableExpressionEditor = False
        GridViewTextBoxColumn6.HeaderText = "Name"
        GridViewTextBoxColumn6.MinWidth = 125
        GridViewTextBoxColumn6.Name = "itemName"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.Width = 356
        GridViewTextBoxColumn7.AllowFiltering = False
        GridViewTextBoxColumn7.EnableExpressionEditor = False
        GridViewTextBoxColumn7.HeaderText = "Count"
        GridViewTextBoxColumn7.MaxWidth = 60
        GridViewTextBoxColumn7.MinWidth = 40
        GridViewTextBoxColumn7.Name = "count"
        GridViewTextBoxColumn7.ReadOnly = True
        GridViewTextBoxColumn7.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn7.Width = 60
        Me.gridInventory2.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewImageColumn2, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewTextBoxColumn7})
        Me.gridInventory2.MasterTemplate.EnableAlternatingRowColor = True
        Me.gridInventory2.MasterTemplate.EnableGrouping = False
        Me.gridInventory2.MasterTemplate.PageSize = 25
        Me.gridInventory2.MasterTemplate.ShowRowHeaderColumn = False
        SortDescriptor2.PropertyName = "playerName"
        Me.gridInventory2.MasterTemplate.SortDescriptors.AddRange(New Telerik.WinControls.Data.SortDescriptor() {SortDescriptor2})
        Me.gridInventory2.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.gridInventory2.Name = "gridInventory2"
        Me.gridInventory2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gridInventory2.Size = New System.Drawing.Size(562, 744)
        Me.gridInventory2.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(12, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(562, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Belt && Equipment"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(580, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(559, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Bag"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRefreshInventory
        '
        Me.btnRefreshInventory.Image = CType(resources.GetObject("btnRefreshInventory.Image"), System.Drawing.Image)
        Me.btnRefreshInventory.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRefreshInventory.Location = New System.Drawing.Point(307, 7)
        Me.btnRefreshInventory.Name = "btnRefreshInventory"
        Me.btnRefreshInventory.Size = New System.Drawing.Size(25, 24)
        Me.btnRefreshInventory.TabIndex = 8
        '
        'FrmPlayerInventory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1153, 813)
        Me.Controls.Add(Me.btnRefreshInventory)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.gridInventory2)
        Me.Controls.Add(Me.gridInventory)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.ddlPlayerName)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmPlayerInventory"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Player Inventory"
        CType(Me.ddlPlayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInventory.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInventory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInventory2.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridInventory2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefreshInventory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ddlPlayerName As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents gridInventory As Telerik.WinControls.UI.RadGridView
    Friend WithEvents gridInventory2 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnRefreshInventory As Telerik.WinControls.UI.RadButton
End Class
End Namespace
