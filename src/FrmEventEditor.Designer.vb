Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEventEditor
    Inherits System.Windows.Forms.Form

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
        Me.lvEvents = New System.Windows.Forms.ListView()
        Me.colId = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colEnabled = New System.Windows.Forms.ColumnHeader()
        Me.lblName = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblType = New System.Windows.Forms.Label()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.chkEnabled = New System.Windows.Forms.CheckBox()
        Me.lblOrder = New System.Windows.Forms.Label()
        Me.txtOrder = New System.Windows.Forms.TextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblConditionals = New System.Windows.Forms.Label()
        Me.txtConditionals = New System.Windows.Forms.TextBox()
        Me.lblScript = New System.Windows.Forms.Label()
        Me.txtScript = New System.Windows.Forms.TextBox()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnImportExport = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvEvents
        '
        Me.lvEvents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lvEvents.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colId, Me.colName, Me.colType, Me.colEnabled})
        Me.lvEvents.FullRowSelect = True
        Me.lvEvents.HideSelection = False
        Me.lvEvents.Location = New System.Drawing.Point(12, 12)
        Me.lvEvents.MultiSelect = False
        Me.lvEvents.Name = "lvEvents"
        Me.lvEvents.Size = New System.Drawing.Size(380, 500)
        Me.lvEvents.TabIndex = 0
        Me.lvEvents.View = System.Windows.Forms.View.Details
        '
        'colId
        '
        Me.colId.Text = "ID"
        Me.colId.Width = 40
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 150
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 125
        '
        'colEnabled
        '
        Me.colEnabled.Text = "Enabled"
        Me.colEnabled.Width = 55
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
        Me.cmbType.Items.AddRange(New Object() {"Airdrop Spawned", "Backup Completed", "Backup Failed", "Backup Started",
            "Discord Connected", "Discord Disconnected", "Discord Public Chat", "Player Any Chat", "Player Banned",
            "Player Connected", "Player Denied Command", "Player Died", "Player Disconnected", "Player Entered Area",
            "Player Failed Host Check", "Player Failed Ping Check", "Player Failed VAC Ban Check", "Player Friends Chat",
            "Player Kicked", "Player Killed Player", "Player Killed Zombie", "Player Leveled", "Player New Connected",
            "Player Party Chat", "Player Public Chat", "Player Spawn Died", "Player Spawn Join", "Player Spawn Teleport",
            "Player Unbanned", "RAT Connected", "Server Down", "Server Failed Ping Check", "Server Failed RAM Check",
            "Server Ready", "Server Restart", "Server Shutdown Minute", "Server Shutdown Second", "Server Shutdown Now",
            "Server Shutdown Canceled", "Server Up", "Text Match", "Timer Tick"})
        Me.cmbType.Location = New System.Drawing.Point(500, 38)
        Me.cmbType.MaxDropDownItems = 12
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
        Me.Controls.Add(Me.lvEvents)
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvEvents As ListView
    Friend WithEvents colId As ColumnHeader
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colType As ColumnHeader
    Friend WithEvents colEnabled As ColumnHeader
    Friend WithEvents lblName As Label
    Friend WithEvents txtName As TextBox
    Friend WithEvents lblType As Label
    Friend WithEvents cmbType As ComboBox
    Friend WithEvents chkEnabled As CheckBox
    Friend WithEvents lblOrder As Label
    Friend WithEvents txtOrder As TextBox
    Friend WithEvents lblDescription As Label
    Friend WithEvents txtDescription As TextBox
    Friend WithEvents lblConditionals As Label
    Friend WithEvents txtConditionals As TextBox
    Friend WithEvents lblScript As Label
    Friend WithEvents txtScript As TextBox
    Friend WithEvents btnNew As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnImportExport As Button
    Friend WithEvents btnSave As Button
End Class
End Namespace
