Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmRATInstance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRATInstance))
        Me.btnCreateInstance = New Telerik.WinControls.UI.RadButton()
        Me.txtGameServerPath = New Telerik.WinControls.UI.RadTextBox()
        Me.txtNewDBPath = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.txtDesktopShortcutName = New Telerik.WinControls.UI.RadTextBox()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.txtDestinationGameServerFolder = New Telerik.WinControls.UI.RadTextBox()
        Me.txtRATInstanceLog = New Telerik.WinControls.UI.RadTextBox()
        Me.btnSourceGameServerLocation = New Telerik.WinControls.UI.RadButton()
        Me.btnDestinationGameServerLocation = New Telerik.WinControls.UI.RadButton()
        Me.btnDestinationDatabaseLocation = New Telerik.WinControls.UI.RadButton()
        CType(Me.btnCreateInstance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGameServerPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNewDBPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesktopShortcutName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDestinationGameServerFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRATInstanceLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSourceGameServerLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDestinationGameServerLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDestinationDatabaseLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCreateInstance
        '
        Me.btnCreateInstance.Location = New System.Drawing.Point(300, 136)
        Me.btnCreateInstance.Name = "btnCreateInstance"
        Me.btnCreateInstance.Size = New System.Drawing.Size(251, 24)
        Me.btnCreateInstance.TabIndex = 0
        Me.btnCreateInstance.Text = "Create Instance"
        '
        'txtGameServerPath
        '
        Me.txtGameServerPath.Location = New System.Drawing.Point(300, 53)
        Me.txtGameServerPath.Name = "txtGameServerPath"
        Me.txtGameServerPath.Size = New System.Drawing.Size(492, 22)
        Me.txtGameServerPath.TabIndex = 1
        '
        'txtNewDBPath
        '
        Me.txtNewDBPath.Location = New System.Drawing.Point(300, 108)
        Me.txtNewDBPath.Name = "txtNewDBPath"
        Me.txtNewDBPath.Size = New System.Drawing.Size(492, 22)
        Me.txtNewDBPath.TabIndex = 2
        Me.txtNewDBPath.Text = "d:\devtestdb"
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(110, 53)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(184, 21)
        Me.RadLabel1.TabIndex = 3
        Me.RadLabel1.Text = "Source Game Server Location"
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(127, 108)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(167, 21)
        Me.RadLabel2.TabIndex = 4
        Me.RadLabel2.Text = "New Database Path/Name"
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(142, 26)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(152, 21)
        Me.RadLabel3.TabIndex = 6
        Me.RadLabel3.Text = "Desktop Shortcut Name"
        '
        'txtDesktopShortcutName
        '
        Me.txtDesktopShortcutName.Location = New System.Drawing.Point(300, 26)
        Me.txtDesktopShortcutName.Name = "txtDesktopShortcutName"
        Me.txtDesktopShortcutName.Size = New System.Drawing.Size(492, 22)
        Me.txtDesktopShortcutName.TabIndex = 5
        Me.txtDesktopShortcutName.Text = "New RAT Instance"
        '
        'RadLabel4
        '
        Me.RadLabel4.Location = New System.Drawing.Point(82, 80)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(212, 21)
        Me.RadLabel4.TabIndex = 8
        Me.RadLabel4.Text = "Destination Game Server Location"
        '
        'txtDestinationGameServerFolder
        '
        Me.txtDestinationGameServerFolder.Location = New System.Drawing.Point(300, 80)
        Me.txtDestinationGameServerFolder.Name = "txtDestinationGameServerFolder"
        Me.txtDestinationGameServerFolder.Size = New System.Drawing.Size(492, 22)
        Me.txtDestinationGameServerFolder.TabIndex = 7
        '
        'txtRATInstanceLog
        '
        Me.txtRATInstanceLog.Location = New System.Drawing.Point(82, 177)
        Me.txtRATInstanceLog.Multiline = True
        Me.txtRATInstanceLog.Name = "txtRATInstanceLog"
        Me.txtRATInstanceLog.RootElement.StretchVertically = True
        Me.txtRATInstanceLog.Size = New System.Drawing.Size(710, 146)
        Me.txtRATInstanceLog.TabIndex = 9
        '
        'btnSourceGameServerLocation
        '
        Me.btnSourceGameServerLocation.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnSourceGameServerLocation.Image = CType(resources.GetObject("btnSourceGameServerLocation.Image"), System.Drawing.Image)
        Me.btnSourceGameServerLocation.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSourceGameServerLocation.ImageKey = "OpenFolder.png"
        Me.btnSourceGameServerLocation.Location = New System.Drawing.Point(798, 55)
        Me.btnSourceGameServerLocation.Name = "btnSourceGameServerLocation"
        Me.btnSourceGameServerLocation.Size = New System.Drawing.Size(32, 20)
        Me.btnSourceGameServerLocation.TabIndex = 109
        Me.btnSourceGameServerLocation.Text = "RadButton1"
        '
        'btnDestinationGameServerLocation
        '
        Me.btnDestinationGameServerLocation.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnDestinationGameServerLocation.Image = CType(resources.GetObject("btnDestinationGameServerLocation.Image"), System.Drawing.Image)
        Me.btnDestinationGameServerLocation.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDestinationGameServerLocation.ImageKey = "OpenFolder.png"
        Me.btnDestinationGameServerLocation.Location = New System.Drawing.Point(798, 82)
        Me.btnDestinationGameServerLocation.Name = "btnDestinationGameServerLocation"
        Me.btnDestinationGameServerLocation.Size = New System.Drawing.Size(32, 20)
        Me.btnDestinationGameServerLocation.TabIndex = 110
        Me.btnDestinationGameServerLocation.Text = "RadButton1"
        '
        'btnDestinationDatabaseLocation
        '
        Me.btnDestinationDatabaseLocation.DisplayStyle = Telerik.WinControls.DisplayStyle.Image
        Me.btnDestinationDatabaseLocation.Image = CType(resources.GetObject("btnDestinationDatabaseLocation.Image"), System.Drawing.Image)
        Me.btnDestinationDatabaseLocation.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDestinationDatabaseLocation.ImageKey = "OpenFolder.png"
        Me.btnDestinationDatabaseLocation.Location = New System.Drawing.Point(798, 110)
        Me.btnDestinationDatabaseLocation.Name = "btnDestinationDatabaseLocation"
        Me.btnDestinationDatabaseLocation.Size = New System.Drawing.Size(32, 20)
        Me.btnDestinationDatabaseLocation.TabIndex = 111
        Me.btnDestinationDatabaseLocation.Text = "RadButton1"
        '
        'FrmRATInstance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(879, 348)
        Me.Controls.Add(Me.btnDestinationDatabaseLocation)
        Me.Controls.Add(Me.btnDestinationGameServerLocation)
        Me.Controls.Add(Me.btnSourceGameServerLocation)
        Me.Controls.Add(Me.txtRATInstanceLog)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.txtDestinationGameServerFolder)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.txtDesktopShortcutName)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.Controls.Add(Me.txtNewDBPath)
        Me.Controls.Add(Me.txtGameServerPath)
        Me.Controls.Add(Me.btnCreateInstance)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRATInstance"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create New RAT Instance"
        CType(Me.btnCreateInstance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGameServerPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNewDBPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDesktopShortcutName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDestinationGameServerFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRATInstanceLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSourceGameServerLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDestinationGameServerLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDestinationDatabaseLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCreateInstance As Telerik.WinControls.UI.RadButton
    Friend WithEvents txtGameServerPath As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtNewDBPath As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDesktopShortcutName As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtDestinationGameServerFolder As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents txtRATInstanceLog As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents btnDestinationGameServerLocation As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnSourceGameServerLocation As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnDestinationDatabaseLocation As Telerik.WinControls.UI.RadButton
End Class
End Namespace
