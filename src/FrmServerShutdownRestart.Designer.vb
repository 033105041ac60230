Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmServerShutdownRestart
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmServerShutdownRestart))
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.grpCountDownSettings = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.spnShutdownSeconds = New Telerik.WinControls.UI.RadSpinEditor()
        Me.spnShutdownMinutes = New Telerik.WinControls.UI.RadSpinEditor()
        Me.chkRestartServer = New Telerik.WinControls.UI.RadCheckBox()
        Me.btnPerformAction = New Telerik.WinControls.UI.RadButton()
        Me.chkOverrideKeepAlive = New Telerik.WinControls.UI.RadCheckBox()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rdoShutdownNoCountdown = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoShutdownWithCountdown = New Telerik.WinControls.UI.RadRadioButton()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.ddShutdownReason = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnCancel = New Telerik.WinControls.UI.RadButton()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCountDownSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpCountDownSettings.SuspendLayout()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnShutdownSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spnShutdownMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestartServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPerformAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOverrideKeepAlive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoShutdownNoCountdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoShutdownWithCountdown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.ddShutdownReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(12, 13)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(144, 16)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Shutdown / Restart Reason"
        '
        'grpCountDownSettings
        '
        Me.grpCountDownSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.grpCountDownSettings.Controls.Add(Me.RadLabel3)
        Me.grpCountDownSettings.Controls.Add(Me.RadLabel2)
        Me.grpCountDownSettings.Controls.Add(Me.spnShutdownSeconds)
        Me.grpCountDownSettings.Controls.Add(Me.spnShutdownMinutes)
        Me.grpCountDownSettings.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.grpCountDownSettings.HeaderText = "Countdown Settings"
        Me.grpCountDownSettings.Location = New System.Drawing.Point(311, 69)
        Me.grpCountDownSettings.Name = "grpCountDownSettings"
        Me.grpCountDownSettings.Size = New System.Drawing.Size(243, 128)
        Me.grpCountDownSettings.TabIndex = 0
        Me.grpCountDownSettings.TabStop = False
        Me.grpCountDownSettings.Text = "Countdown Settings"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(31, 65)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(111, 16)
        Me.RadLabel3.TabIndex = 3
        Me.RadLabel3.Text = "Seconds Countdown"
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(32, 39)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(106, 16)
        Me.RadLabel2.TabIndex = 2
        Me.RadLabel2.Text = "Minutes Countdown"
        '
        'spnShutdownSeconds
        '
        Me.spnShutdownSeconds.Location = New System.Drawing.Point(145, 65)
        Me.spnShutdownSeconds.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.spnShutdownSeconds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnShutdownSeconds.Name = "spnShutdownSeconds"
        Me.spnShutdownSeconds.NullableValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.spnShutdownSeconds.Size = New System.Drawing.Size(57, 22)
        Me.spnShutdownSeconds.TabIndex = 7
        Me.spnShutdownSeconds.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnShutdownSeconds.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'spnShutdownMinutes
        '
        Me.spnShutdownMinutes.Location = New System.Drawing.Point(145, 38)
        Me.spnShutdownMinutes.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.spnShutdownMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.spnShutdownMinutes.Name = "spnShutdownMinutes"
        Me.spnShutdownMinutes.NullableValue = New Decimal(New Integer() {5, 0, 0, 0})
        Me.spnShutdownMinutes.Size = New System.Drawing.Size(57, 22)
        Me.spnShutdownMinutes.TabIndex = 6
        Me.spnShutdownMinutes.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.spnShutdownMinutes.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkRestartServer
        '
        Me.chkRestartServer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRestartServer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRestartServer.Location = New System.Drawing.Point(322, 38)
        Me.chkRestartServer.Name = "chkRestartServer"
        Me.chkRestartServer.Size = New System.Drawing.Size(91, 14)
        Me.chkRestartServer.TabIndex = 2
        Me.chkRestartServer.Text = "Restart Server"
        Me.chkRestartServer.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'btnPerformAction
        '
        Me.btnPerformAction.Location = New System.Drawing.Point(175, 221)
        Me.btnPerformAction.Name = "btnPerformAction"
        Me.btnPerformAction.Size = New System.Drawing.Size(110, 24)
        Me.btnPerformAction.TabIndex = 8
        Me.btnPerformAction.Text = "&Perform Action"
        '
        'chkOverrideKeepAlive
        '
        Me.chkOverrideKeepAlive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOverrideKeepAlive.Location = New System.Drawing.Point(435, 38)
        Me.chkOverrideKeepAlive.Name = "chkOverrideKeepAlive"
        Me.chkOverrideKeepAlive.Size = New System.Drawing.Size(119, 14)
        Me.chkOverrideKeepAlive.TabIndex = 3
        Me.chkOverrideKeepAlive.Text = "Override Keep Alive"
        Me.ttMain.SetToolTip(Me.chkOverrideKeepAlive, "Enabling this will mean your server will NOT restart until you manually restart i" &
        "t in RAT by clicking the Start Server button.")
        '
        'rdoShutdownNoCountdown
        '
        Me.rdoShutdownNoCountdown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoShutdownNoCountdown.Location = New System.Drawing.Point(37, 40)
        Me.rdoShutdownNoCountdown.Name = "rdoShutdownNoCountdown"
        Me.rdoShutdownNoCountdown.Size = New System.Drawing.Size(146, 16)
        Me.rdoShutdownNoCountdown.TabIndex = 4
        Me.rdoShutdownNoCountdown.TabStop = False
        Me.rdoShutdownNoCountdown.Text = "Shutdown No Countdown"
        '
        'rdoShutdownWithCountdown
        '
        Me.rdoShutdownWithCountdown.CheckState = System.Windows.Forms.CheckState.Checked
        Me.rdoShutdownWithCountdown.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdoShutdownWithCountdown.Location = New System.Drawing.Point(37, 67)
        Me.rdoShutdownWithCountdown.Name = "rdoShutdownWithCountdown"
        Me.rdoShutdownWithCountdown.Size = New System.Drawing.Size(152, 16)
        Me.rdoShutdownWithCountdown.TabIndex = 5
        Me.rdoShutdownWithCountdown.Text = "Shutdown with Countdown"
        Me.rdoShutdownWithCountdown.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Controls.Add(Me.rdoShutdownNoCountdown)
        Me.RadGroupBox2.Controls.Add(Me.rdoShutdownWithCountdown)
        Me.RadGroupBox2.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox2.HeaderText = "Shutdown / Restart Type"
        Me.RadGroupBox2.Location = New System.Drawing.Point(33, 69)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(243, 128)
        Me.RadGroupBox2.TabIndex = 7
        Me.RadGroupBox2.TabStop = False
        Me.RadGroupBox2.Text = "Shutdown / Restart Type"
        '
        'ddShutdownReason
        '
        Me.ddShutdownReason.DropDownAnimationEnabled = True
        RadListDataItem1.Text = "Server needs to restart, please join back in a couple of minutes."
        RadListDataItem2.Text = "The server is shutting down now."
        Me.ddShutdownReason.Items.Add(RadListDataItem1)
        Me.ddShutdownReason.Items.Add(RadListDataItem2)
        Me.ddShutdownReason.Location = New System.Drawing.Point(160, 10)
        Me.ddShutdownReason.Name = "ddShutdownReason"
        Me.ddShutdownReason.Size = New System.Drawing.Size(394, 22)
        Me.ddShutdownReason.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(303, 221)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "&Cancel"
        '
        'FrmServerShutdownRestart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 257)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ddShutdownReason)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.chkOverrideKeepAlive)
        Me.Controls.Add(Me.btnPerformAction)
        Me.Controls.Add(Me.chkRestartServer)
        Me.Controls.Add(Me.grpCountDownSettings)
        Me.Controls.Add(Me.RadLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmServerShutdownRestart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shutdown / Restart Server"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCountDownSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpCountDownSettings.ResumeLayout(False)
        Me.grpCountDownSettings.PerformLayout()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnShutdownSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spnShutdownMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestartServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPerformAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOverrideKeepAlive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoShutdownNoCountdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoShutdownWithCountdown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        Me.RadGroupBox2.PerformLayout()
        CType(Me.ddShutdownReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents grpCountDownSettings As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents spnShutdownSeconds As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents spnShutdownMinutes As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents chkRestartServer As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents btnPerformAction As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkOverrideKeepAlive As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rdoShutdownNoCountdown As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoShutdownWithCountdown As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents ddShutdownReason As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnCancel As Telerik.WinControls.UI.RadButton
End Class
End Namespace
