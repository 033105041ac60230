Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmWait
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWait))
        Me.lblWaitText = New System.Windows.Forms.Label()
        Me.pbWait = New Telerik.WinControls.UI.RadProgressBar()
        CType(Me.pbWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblWaitText
        '
        Me.lblWaitText.Location = New System.Drawing.Point(32, 9)
        Me.lblWaitText.Name = "lblWaitText"
        Me.lblWaitText.Size = New System.Drawing.Size(233, 137)
        Me.lblWaitText.TabIndex = 0
        Me.lblWaitText.Text = "Please wait while the operation completes..."
        Me.lblWaitText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbWait
        '
        Me.pbWait.Location = New System.Drawing.Point(35, 149)
        Me.pbWait.Name = "pbWait"
        Me.pbWait.Size = New System.Drawing.Size(230, 24)
        Me.pbWait.TabIndex = 1
        Me.pbWait.Visible = False
        '
        'FrmWait
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(303, 188)
        Me.Controls.Add(Me.pbWait)
        Me.Controls.Add(Me.lblWaitText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmWait"
        Me.RootElement.ApplyShapeToControl = True
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Please Wait..."
        Me.TopMost = True
        CType(Me.pbWait, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblWaitText As Label
    Friend WithEvents pbWait As Telerik.WinControls.UI.RadProgressBar
End Class
End Namespace
