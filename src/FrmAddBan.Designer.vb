Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAddBan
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
        Me.lblPlayer = New Telerik.WinControls.UI.RadLabel()
        Me.lblDuration = New Telerik.WinControls.UI.RadLabel()
        Me.nudDuration = New Telerik.WinControls.UI.RadSpinEditor()
        Me.cmbUnit = New Telerik.WinControls.UI.RadDropDownList()
        Me.lblReason = New Telerik.WinControls.UI.RadLabel()
        Me.txtReason = New Telerik.WinControls.UI.RadTextBox()
        Me.btnBan = New Telerik.WinControls.UI.RadButton()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        CType(Me.nudDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPlayer
        '
        Me.lblPlayer.Location = New System.Drawing.Point(12, 12)
        Me.lblPlayer.Name = "lblPlayer"
        Me.lblPlayer.Size = New System.Drawing.Size(340, 18)
        Me.lblPlayer.TabIndex = 6
        '
        'lblDuration
        '
        Me.lblDuration.Location = New System.Drawing.Point(12, 42)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(70, 18)
        Me.lblDuration.TabIndex = 7
        Me.lblDuration.Text = "Ban for:"
        '
        'nudDuration
        '
        Me.nudDuration.Location = New System.Drawing.Point(88, 40)
        Me.nudDuration.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudDuration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDuration.Name = "nudDuration"
        Me.nudDuration.Size = New System.Drawing.Size(80, 20)
        Me.nudDuration.TabIndex = 0
        Me.nudDuration.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cmbUnit
        '
        Me.cmbUnit.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cmbUnit.Items.AddRange({"minutes", "hours", "days", "weeks", "months", "years"}.Select(Function(t) New Telerik.WinControls.UI.RadListDataItem(t)))
        Me.cmbUnit.Location = New System.Drawing.Point(176, 39)
        Me.cmbUnit.Name = "cmbUnit"
        Me.cmbUnit.Size = New System.Drawing.Size(100, 21)
        Me.cmbUnit.TabIndex = 1
        '
        'lblReason
        '
        Me.lblReason.Location = New System.Drawing.Point(12, 72)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(70, 18)
        Me.lblReason.TabIndex = 8
        Me.lblReason.Text = "Reason:"
        '
        'txtReason
        '
        Me.txtReason.Location = New System.Drawing.Point(88, 69)
        Me.txtReason.Name = "txtReason"
        Me.txtReason.Size = New System.Drawing.Size(264, 20)
        Me.txtReason.TabIndex = 2
        '
        'btnBan
        '
        Me.btnBan.Location = New System.Drawing.Point(186, 104)
        Me.btnBan.Name = "btnBan"
        Me.btnBan.Size = New System.Drawing.Size(80, 26)
        Me.btnBan.TabIndex = 3
        Me.btnBan.Text = "Ban"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(272, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 26)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'FrmAddBan
        '
        Me.AcceptButton = Me.btnBan
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 142)
        Me.Controls.Add(Me.lblPlayer)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.nudDuration)
        Me.Controls.Add(Me.cmbUnit)
        Me.Controls.Add(Me.lblReason)
        Me.Controls.Add(Me.txtReason)
        Me.Controls.Add(Me.btnBan)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddBan"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ban Player"
        CType(Me.nudDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPlayer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents lblDuration As Telerik.WinControls.UI.RadLabel
    Friend WithEvents nudDuration As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents cmbUnit As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents lblReason As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtReason As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnBan As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
End Class
End Namespace
