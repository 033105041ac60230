Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGlobalVars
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
        Me.lvVars = New System.Windows.Forms.ListView()
        Me.colStore = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colValue = New System.Windows.Forms.ColumnHeader()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvVars
        '
        Me.lvVars.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvVars.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStore, Me.colName, Me.colValue})
        Me.lvVars.FullRowSelect = True
        Me.lvVars.Location = New System.Drawing.Point(12, 12)
        Me.lvVars.Name = "lvVars"
        Me.lvVars.Size = New System.Drawing.Size(560, 380)
        Me.lvVars.TabIndex = 0
        Me.lvVars.View = System.Windows.Forms.View.Details
        '
        'colStore
        '
        Me.colStore.Text = "Store"
        Me.colStore.Width = 60
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 200
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 280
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
        Me.Controls.Add(Me.lvVars)
        Me.Controls.Add(Me.btnRefresh)
        Me.Name = "frmGlobalVars"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Global Variables"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvVars As ListView
    Friend WithEvents colStore As ColumnHeader
    Friend WithEvents colName As ColumnHeader
    Friend WithEvents colValue As ColumnHeader
    Friend WithEvents btnRefresh As Button
End Class
End Namespace
