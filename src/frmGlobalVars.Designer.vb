Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGlobalVars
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
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.gridVars = New Telerik.WinControls.UI.RadGridView()
        Me.btnRefresh = New Telerik.WinControls.UI.RadButton()
        CType(Me.gridVars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridVars.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridVars
        '
        Me.gridVars.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridVars.Location = New System.Drawing.Point(12, 12)
        '
        'gridVars
        '
        Me.gridVars.MasterTemplate.AllowAddNewRow = False
        Me.gridVars.MasterTemplate.AllowDeleteRow = False
        Me.gridVars.MasterTemplate.AllowEditRow = False
        GridViewTextBoxColumn1.HeaderText = "Store"
        GridViewTextBoxColumn1.Name = "store"
        GridViewTextBoxColumn1.Width = 60
        GridViewTextBoxColumn2.HeaderText = "Name"
        GridViewTextBoxColumn2.Name = "name"
        GridViewTextBoxColumn2.Width = 200
        GridViewTextBoxColumn3.HeaderText = "Value"
        GridViewTextBoxColumn3.Name = "value"
        GridViewTextBoxColumn3.Width = 280
        Me.gridVars.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn1, GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.gridVars.MasterTemplate.EnableGrouping = False
        Me.gridVars.MasterTemplate.ShowRowHeaderColumn = False
        Me.gridVars.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.gridVars.Name = "gridVars"
        Me.gridVars.Size = New System.Drawing.Size(560, 380)
        Me.gridVars.TabIndex = 0
        '
        'btnRefresh
        '
        Me.btnRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefresh.Location = New System.Drawing.Point(492, 402)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(80, 26)
        Me.btnRefresh.TabIndex = 1
        Me.btnRefresh.Text = "Refresh"
        '
        'frmGlobalVars
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 440)
        Me.Controls.Add(Me.gridVars)
        Me.Controls.Add(Me.btnRefresh)
        Me.Name = "frmGlobalVars"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global Variables"
        CType(Me.gridVars.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridVars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gridVars As Telerik.WinControls.UI.RadGridView
    Friend WithEvents btnRefresh As Telerik.WinControls.UI.RadButton
End Class
End Namespace
