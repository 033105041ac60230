Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmEULA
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
        Me.txtAgreement = New Telerik.WinControls.UI.RadTextBox()
        Me.btnAgree = New Telerik.WinControls.UI.RadButton()
        Me.btnDecline = New Telerik.WinControls.UI.RadButton()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAgreement
        '
        Me.txtAgreement.Location = New System.Drawing.Point(12, 12)
        Me.txtAgreement.Multiline = True
        Me.txtAgreement.Name = "txtAgreement"
        Me.txtAgreement.ReadOnly = True
        Me.txtAgreement.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAgreement.Size = New System.Drawing.Size(520, 300)
        Me.txtAgreement.TabIndex = 2
        Me.txtAgreement.Text = "LICENCE AGREEMENT" & vbCrLf & vbCrLf &
            "This program administers a game's dedicated server: its console, players, events, scripts, backups and schedules. Read this agreement before you use it. By choosing Agree you accept its terms." & vbCrLf & vbCrLf &
            "1. You may install and use this program to administer game servers that you run or are allowed to administer." & vbCrLf & vbCrLf &
            "2. The program is given as it is, without any warranty. Its authors are not liable for lost data, damaged worlds or saves, downtime, or any other harm that comes from using it." & vbCrLf & vbCrLf &
            "3. You alone answer for the commands, scripts and events you run with it, and for how you treat players and their data on your servers, under the laws that apply to you." & vbCrLf & vbCrLf &
            "4. You may not sell the program or present it as your own work." & vbCrLf & vbCrLf &
            "5. If you break these terms the agreement ends, and you must stop using the program." & vbCrLf & vbCrLf &
            "If you do not agree, choose Decline and the program will close."
        '
        'btnAgree
        '
        Me.btnAgree.Location = New System.Drawing.Point(346, 324)
        Me.btnAgree.Name = "btnAgree"
        Me.btnAgree.Size = New System.Drawing.Size(90, 26)
        Me.btnAgree.TabIndex = 0
        Me.btnAgree.Text = "Agree"
        '
        'btnDecline
        '
        Me.btnDecline.Location = New System.Drawing.Point(442, 324)
        Me.btnDecline.Name = "btnDecline"
        Me.btnDecline.Size = New System.Drawing.Size(90, 26)
        Me.btnDecline.TabIndex = 1
        Me.btnDecline.Text = "Decline"
        '
        'FrmEULA
        '
        Me.AcceptButton = Me.btnAgree
        Me.CancelButton = Me.btnDecline
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 362)
        Me.Controls.Add(Me.txtAgreement)
        Me.Controls.Add(Me.btnAgree)
        Me.Controls.Add(Me.btnDecline)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEULA"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Licence Agreement"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtAgreement As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnAgree As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDecline As Telerik.WinControls.UI.RadButton
End Class
End Namespace
