Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRestoreFromBackup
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
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.cmbBackupSet = New Telerik.WinControls.UI.RadDropDownList()
        Me.chkRestoreServerConfigFile = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkRestoreRATDB = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtUserDataFolder = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel5 = New Telerik.WinControls.UI.RadLabel()
        Me.txtBackupFolder = New Telerik.WinControls.UI.RadTextBox()
        Me.chkRestoreCustomBatchFile = New Telerik.WinControls.UI.RadCheckBox()
        Me.txtRestoreLog = New Telerik.WinControls.UI.RadTextBox()
        Me.btnBeginRestore = New Telerik.WinControls.UI.RadButton()
        Me.chkRestoreGameWorld = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkRestoreSaveGame = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkRestoreRATSchedules = New Telerik.WinControls.UI.RadCheckBox()
        Me.chkRestoreRATCooldowns = New Telerik.WinControls.UI.RadCheckBox()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBackupSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreServerConfigFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreRATDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserDataFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBackupFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreCustomBatchFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRestoreLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBeginRestore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreGameWorld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreSaveGame, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreRATSchedules, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRestoreRATCooldowns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(61, 19)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(93, 21)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Backup Folder"
        '
        'cmbBackupSet
        '
        Me.cmbBackupSet.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cmbBackupSet.Location = New System.Drawing.Point(160, 48)
        Me.cmbBackupSet.Name = "cmbBackupSet"
        Me.cmbBackupSet.Size = New System.Drawing.Size(413, 22)
        Me.cmbBackupSet.TabIndex = 1
        '
        'chkRestoreServerConfigFile
        '
        Me.chkRestoreServerConfigFile.Location = New System.Drawing.Point(342, 113)
        Me.chkRestoreServerConfigFile.Name = "chkRestoreServerConfigFile"
        Me.chkRestoreServerConfigFile.Size = New System.Drawing.Size(152, 17)
        Me.chkRestoreServerConfigFile.TabIndex = 2
        Me.chkRestoreServerConfigFile.Text = "Restore serverconfig.xml"
        '
        'chkRestoreRATDB
        '
        Me.chkRestoreRATDB.Location = New System.Drawing.Point(160, 159)
        Me.chkRestoreRATDB.Name = "chkRestoreRATDB"
        Me.chkRestoreRATDB.Size = New System.Drawing.Size(138, 17)
        Me.chkRestoreRATDB.TabIndex = 7
        Me.chkRestoreRATDB.Text = "Restore RAT database"
        '
        'txtUserDataFolder
        '
        Me.txtUserDataFolder.Location = New System.Drawing.Point(160, 76)
        Me.txtUserDataFolder.Name = "txtUserDataFolder"
        Me.txtUserDataFolder.Size = New System.Drawing.Size(413, 22)
        Me.txtUserDataFolder.TabIndex = 9
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(46, 77)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(108, 21)
        Me.RadLabel4.TabIndex = 8
        Me.RadLabel4.Text = "User Data Folder"
        '
        'RadLabel5
        '
        Me.RadLabel5.Location = New System.Drawing.Point(80, 47)
        Me.RadLabel5.Name = "RadLabel5"
        Me.RadLabel5.Size = New System.Drawing.Size(74, 21)
        Me.RadLabel5.TabIndex = 10
        Me.RadLabel5.Text = "Backup Set"
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.Location = New System.Drawing.Point(160, 20)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.Size = New System.Drawing.Size(413, 22)
        Me.txtBackupFolder.TabIndex = 11
        '
        'chkRestoreCustomBatchFile
        '
        Me.chkRestoreCustomBatchFile.Location = New System.Drawing.Point(342, 136)
        Me.chkRestoreCustomBatchFile.Name = "chkRestoreCustomBatchFile"
        Me.chkRestoreCustomBatchFile.Size = New System.Drawing.Size(209, 17)
        Me.chkRestoreCustomBatchFile.TabIndex = 12
        Me.chkRestoreCustomBatchFile.Text = "Restore customer startup batch file"
        '
        'txtRestoreLog
        '
        Me.txtRestoreLog.Location = New System.Drawing.Point(46, 205)
        Me.txtRestoreLog.Multiline = True
        Me.txtRestoreLog.Name = "txtRestoreLog"
        Me.txtRestoreLog.ReadOnly = True
        Me.txtRestoreLog.RootElement.StretchVertically = True
        Me.txtRestoreLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtRestoreLog.Size = New System.Drawing.Size(527, 214)
        Me.txtRestoreLog.TabIndex = 13
        '
        'btnBeginRestore
        '
        Me.btnBeginRestore.Location = New System.Drawing.Point(259, 441)
        Me.btnBeginRestore.Name = "btnBeginRestore"
        Me.btnBeginRestore.Size = New System.Drawing.Size(110, 24)
        Me.btnBeginRestore.TabIndex = 14
        Me.btnBeginRestore.Text = "Begin Restore"
        '
        'chkRestoreGameWorld
        '
        Me.chkRestoreGameWorld.Location = New System.Drawing.Point(160, 113)
        Me.chkRestoreGameWorld.Name = "chkRestoreGameWorld"
        Me.chkRestoreGameWorld.Size = New System.Drawing.Size(132, 17)
        Me.chkRestoreGameWorld.TabIndex = 15
        Me.chkRestoreGameWorld.Text = "Restore Game World"
        '
        'chkRestoreSaveGame
        '
        Me.chkRestoreSaveGame.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRestoreSaveGame.Location = New System.Drawing.Point(160, 136)
        Me.chkRestoreSaveGame.Name = "chkRestoreSaveGame"
        Me.chkRestoreSaveGame.Size = New System.Drawing.Size(124, 17)
        Me.chkRestoreSaveGame.TabIndex = 16
        Me.chkRestoreSaveGame.Text = "Restore Save Game"
        '
        'chkRestoreRATSchedules
        '
        Me.chkRestoreRATSchedules.Location = New System.Drawing.Point(342, 159)
        Me.chkRestoreRATSchedules.Name = "chkRestoreRATSchedules"
        Me.chkRestoreRATSchedules.Size = New System.Drawing.Size(143, 17)
        Me.chkRestoreRATSchedules.TabIndex = 17
        Me.chkRestoreRATSchedules.Text = "Restore RAT Schedules"
        '
        'chkRestoreRATCooldowns
        '
        Me.chkRestoreRATCooldowns.Location = New System.Drawing.Point(342, 182)
        Me.chkRestoreRATCooldowns.Name = "chkRestoreRATCooldowns"
        Me.chkRestoreRATCooldowns.Size = New System.Drawing.Size(149, 17)
        Me.chkRestoreRATCooldowns.TabIndex = 18
        Me.chkRestoreRATCooldowns.Text = "Restore RAT Cooldowns"
        '
        'FrmRestoreFromBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 483)
        Me.Controls.Add(Me.chkRestoreRATCooldowns)
        Me.Controls.Add(Me.chkRestoreRATSchedules)
        Me.Controls.Add(Me.chkRestoreSaveGame)
        Me.Controls.Add(Me.chkRestoreGameWorld)
        Me.Controls.Add(Me.btnBeginRestore)
        Me.Controls.Add(Me.txtRestoreLog)
        Me.Controls.Add(Me.chkRestoreCustomBatchFile)
        Me.Controls.Add(Me.txtBackupFolder)
        Me.Controls.Add(Me.RadLabel5)
        Me.Controls.Add(Me.txtUserDataFolder)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.chkRestoreRATDB)
        Me.Controls.Add(Me.chkRestoreServerConfigFile)
        Me.Controls.Add(Me.cmbBackupSet)
        Me.Controls.Add(Me.RadLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRestoreFromBackup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restore Backup"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBackupSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreServerConfigFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreRATDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserDataFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBackupFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreCustomBatchFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRestoreLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBeginRestore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreGameWorld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreSaveGame, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreRATSchedules, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRestoreRATCooldowns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents cmbBackupSet As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chkRestoreServerConfigFile As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkRestoreRATDB As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtUserDataFolder As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtBackupFolder As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents chkRestoreCustomBatchFile As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents txtRestoreLog As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnBeginRestore As Telerik.WinControls.UI.RadButton
    Friend WithEvents chkRestoreGameWorld As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkRestoreSaveGame As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkRestoreRATSchedules As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents chkRestoreRATCooldowns As Telerik.WinControls.UI.RadCheckBox
End Class
End Namespace
