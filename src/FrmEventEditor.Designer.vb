Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEventEditor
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim GridViewTextBoxColumn1 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.gridEvents = New Telerik.WinControls.UI.RadGridView()
        Me.lblName = New Telerik.WinControls.UI.RadLabel()
        Me.txtName = New Telerik.WinControls.UI.RadTextBox()
        Me.lblType = New Telerik.WinControls.UI.RadLabel()
        Me.cmbType = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkEnabled = New Telerik.WinControls.UI.RadCheckBox()
        Me.lblOrder = New Telerik.WinControls.UI.RadLabel()
        Me.txtOrder = New Telerik.WinControls.UI.RadTextBox()
        Me.lblDescription = New Telerik.WinControls.UI.RadLabel()
        Me.txtDescription = New Telerik.WinControls.UI.RadTextBox()
        Me.lblConditionals = New Telerik.WinControls.UI.RadLabel()
        Me.txtConditionals = New Telerik.WinControls.UI.RadTextBox()
        Me.lblScript = New Telerik.WinControls.UI.RadLabel()
        Me.txtScript = New Telerik.WinControls.UI.RadTextBox()
        Me.btnNew = New Telerik.WinControls.UI.RadButton()
        Me.btnDelete = New Telerik.WinControls.UI.RadButton()
        Me.btnImportExport = New Telerik.WinControls.UI.RadButton()
        Me.btnSave = New Telerik.WinControls.UI.RadButton()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridEvents.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridEvents
        '
        Me.gridEvents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gridEvents.Location = New System.Drawing.Point(12, 12)
        '
        'gridEvents
        '
        Me.gridEvents.MasterTemplate.AllowAddNewRow = False
        Me.gridEvents.MasterTemplate.AllowDeleteRow = False
        Me.gridEvents.MasterTemplate.AllowEditRow = False
        GridViewTextBoxColumn1.HeaderText = "ID"
        GridViewTextBoxColumn1.Name = "id"
        GridViewTextBoxColumn1.Width = 40
        GridViewTextBoxColumn2.HeaderText = "Name"
        GridViewTextBoxColumn2.Name = "name"
        GridViewTextBoxColumn2.Width = 150
        GridViewTextBoxColumn3.HeaderText = "Type"
        GridViewTextBoxColumn3.Name = "type"
        GridViewTextBoxColumn3.Width = 125
        GridViewTextBoxColumn4.HeaderText = "Enabled"
        GridViewTextBoxColumn4.Name = "enabled"
        GridViewTextBoxColumn4.Width = 55
        Me.gridEvents.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3, GridViewTextBoxColumn4})
        Me.gridEvents.MasterTemplate.EnableGrouping = False
        Me.gridEvents.MasterTemplate.MultiSelect = False
        Me.gridEvents.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridEvents.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridEvents.Name = "gridEvents"
        Me.gridEvents.Size = New System.Drawing.Size(380, 500)
        Me.gridEvents.TabIndex = 0
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(404, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(90, 18)
        Me.lblName.Text = "Name"
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(500, 12)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(388, 20)
        Me.txtName.TabIndex = 1
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(404, 41)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(90, 18)
        Me.lblType.Text = "Type"
        '
        'cmbType
        '
        Me.cmbType.Items.AddRange(New String() {"Airdrop Spawned", "Backup Completed", "Backup Failed", "Backup Started",
            "Discord Connected", "Discord Disconnected", "Discord Public Chat", "Player Any Chat", "Player Banned",
            "Player Connected", "Player Denied Command", "Player Died", "Player Disconnected", "Player Entered Area",
            "Player Failed Host Check", "Player Failed Ping Check", "Player Failed VAC Ban Check", "Player Friends Chat",
            "Player Kicked", "Player Killed Player", "Player Killed Zombie", "Player Leveled", "Player New Connected",
            "Player Party Chat", "Player Public Chat", "Player Spawn Died", "Player Spawn Join", "Player Spawn Teleport",
            "Player Unbanned", "RAT Connected", "Server Down", "Server Failed Ping Check", "Server Failed RAM Check",
            "Server Ready", "Server Restart", "Server Shutdown Minute", "Server Shutdown Second", "Server Shutdown Now",
            "Server Shutdown Canceled", "Server Up", "Text Match", "Timer Tick"}.Select(Function(t) New Telerik.WinControls.UI.RadListDataItem(t)))
        Me.cmbType.Location = New System.Drawing.Point(500, 38)
        Me.cmbType.DefaultItemsCountInDropDown = 12
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(250, 21)
        Me.cmbType.TabIndex = 2
        '
        'chkEnabled
        '
        Me.chkEnabled.Location = New System.Drawing.Point(770, 39)
        Me.chkEnabled.Name = "chkEnabled"
        Me.chkEnabled.Size = New System.Drawing.Size(90, 20)
        Me.chkEnabled.TabIndex = 3
        Me.chkEnabled.Text = "Enabled"
        '
        'lblOrder
        '
        Me.lblOrder.Location = New System.Drawing.Point(404, 67)
        Me.lblOrder.Name = "lblOrder"
        Me.lblOrder.Size = New System.Drawing.Size(90, 18)
        Me.lblOrder.Text = "Order"
        '
        'txtOrder
        '
        Me.txtOrder.Location = New System.Drawing.Point(500, 64)
        Me.txtOrder.Name = "txtOrder"
        Me.txtOrder.Size = New System.Drawing.Size(80, 20)
        Me.txtOrder.TabIndex = 4
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(404, 93)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(90, 18)
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(500, 90)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(388, 20)
        Me.txtDescription.TabIndex = 5
        '
        'lblConditionals
        '
        Me.lblConditionals.Location = New System.Drawing.Point(404, 119)
        Me.lblConditionals.Name = "lblConditionals"
        Me.lblConditionals.Size = New System.Drawing.Size(90, 18)
        Me.lblConditionals.Text = "Conditionals"
        '
        'txtConditionals
        '
        Me.txtConditionals.AcceptsReturn = True
        Me.txtConditionals.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConditionals.Location = New System.Drawing.Point(500, 116)
        Me.txtConditionals.Multiline = True
        Me.txtConditionals.Name = "txtConditionals"
        Me.txtConditionals.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtConditionals.Size = New System.Drawing.Size(388, 100)
        Me.txtConditionals.TabIndex = 6
        Me.txtConditionals.WordWrap = False
        '
        'lblScript
        '
        Me.lblScript.Location = New System.Drawing.Point(404, 225)
        Me.lblScript.Name = "lblScript"
        Me.lblScript.Size = New System.Drawing.Size(90, 18)
        Me.lblScript.Text = "Script"
        '
        'txtScript
        '
        Me.txtScript.AcceptsReturn = True
        Me.txtScript.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtScript.Location = New System.Drawing.Point(500, 222)
        Me.txtScript.Multiline = True
        Me.txtScript.Name = "txtScript"
        Me.txtScript.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtScript.Size = New System.Drawing.Size(388, 290)
        Me.txtScript.TabIndex = 7
        Me.txtScript.WordWrap = False
        '
        'btnNew
        '
        Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNew.Location = New System.Drawing.Point(12, 522)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(80, 26)
        Me.btnNew.TabIndex = 9
        Me.btnNew.Text = "New"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(98, 522)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 26)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "Delete"
        '
        'btnImportExport
        '
        Me.btnImportExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImportExport.Location = New System.Drawing.Point(184, 522)
        Me.btnImportExport.Name = "btnImportExport"
        Me.btnImportExport.Size = New System.Drawing.Size(110, 26)
        Me.btnImportExport.TabIndex = 11
        Me.btnImportExport.Text = "Import / Export..."
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(808, 522)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(80, 26)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "Save"
        '
        'FrmEventEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.gridEvents)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.chkEnabled)
        Me.Controls.Add(Me.lblOrder)
        Me.Controls.Add(Me.txtOrder)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblConditionals)
        Me.Controls.Add(Me.txtConditionals)
        Me.Controls.Add(Me.lblScript)
        Me.Controls.Add(Me.txtScript)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnImportExport)
        Me.Controls.Add(Me.btnSave)
        Me.MinimumSize = New System.Drawing.Size(916, 400)
        Me.Name = "FrmEventEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Event Editor"
        CType(Me.gridEvents.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gridEvents As Telerik.WinControls.UI.RadGridView
    Friend WithEvents lblName As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblType As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cmbType As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkEnabled As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents lblOrder As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtOrder As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblDescription As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDescription As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblConditionals As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtConditionals As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents lblScript As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtScript As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnNew As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDelete As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnImportExport As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSave As Telerik.WinControls.UI.RadButton
End Class
End Namespace
