Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmServerVoting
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
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmServerVoting))
        Dim GridViewTextBoxColumn2 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn3 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim GridViewTextBoxColumn4 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn5 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewTextBoxColumn6 As Telerik.WinControls.UI.GridViewTextBoxColumn = New Telerik.WinControls.UI.GridViewTextBoxColumn()
        Dim GridViewCheckBoxColumn1 As Telerik.WinControls.UI.GridViewCheckBoxColumn = New Telerik.WinControls.UI.GridViewCheckBoxColumn()
        Dim TableViewDefinition4 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.txtServerVoteAPIKey = New Telerik.WinControls.UI.RadTextBox()
        Me.cmbVoterTimePeriod = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnRefreshVoters = New Telerik.WinControls.UI.RadButton()
        Me.btnRefreshVotes = New Telerik.WinControls.UI.RadButton()
        Me.dgVoters = New Telerik.WinControls.UI.RadGridView()
        Me.RadGroupBox1 = New Telerik.WinControls.UI.RadGroupBox()
        Me.RadGroupBox2 = New Telerik.WinControls.UI.RadGroupBox()
        Me.dgVoteList = New Telerik.WinControls.UI.RadGridView()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        Me.llServerVote = New Telerik.WinControls.UI.RadLabel()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServerVoteAPIKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVoterTimePeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefreshVoters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefreshVotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgVoters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgVoters.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox1.SuspendLayout()
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadGroupBox2.SuspendLayout()
        CType(Me.dgVoteList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgVoteList.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadLabel4.SuspendLayout()
        CType(Me.llServerVote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(12, 75)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(83, 16)
        Me.RadLabel1.TabIndex = 28
        Me.RadLabel1.Text = "Server API Key"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(72, 112)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(67, 16)
        Me.RadLabel3.TabIndex = 30
        Me.RadLabel3.Text = "Time Period"
        '
        'txtServerVoteAPIKey
        '
        Me.txtServerVoteAPIKey.Location = New System.Drawing.Point(100, 71)
        Me.txtServerVoteAPIKey.Name = "txtServerVoteAPIKey"
        Me.txtServerVoteAPIKey.Size = New System.Drawing.Size(233, 22)
        Me.txtServerVoteAPIKey.TabIndex = 31
        '
        'cmbVoterTimePeriod
        '
        Me.cmbVoterTimePeriod.DropDownAnimationEnabled = True
        Me.cmbVoterTimePeriod.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Current"
        RadListDataItem2.Text = "Previous"
        Me.cmbVoterTimePeriod.Items.Add(RadListDataItem1)
        Me.cmbVoterTimePeriod.Items.Add(RadListDataItem2)
        Me.cmbVoterTimePeriod.Location = New System.Drawing.Point(157, 111)
        Me.cmbVoterTimePeriod.Name = "cmbVoterTimePeriod"
        Me.cmbVoterTimePeriod.Size = New System.Drawing.Size(125, 22)
        Me.cmbVoterTimePeriod.TabIndex = 33
        '
        'btnRefreshVoters
        '
        Me.btnRefreshVoters.Image = CType(resources.GetObject("btnRefreshVoters.Image"), System.Drawing.Image)
        Me.btnRefreshVoters.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRefreshVoters.Location = New System.Drawing.Point(304, 108)
        Me.btnRefreshVoters.Name = "btnRefreshVoters"
        Me.btnRefreshVoters.Size = New System.Drawing.Size(29, 24)
        Me.btnRefreshVoters.TabIndex = 35
        '
        'btnRefreshVotes
        '
        Me.btnRefreshVotes.Image = CType(resources.GetObject("btnRefreshVotes.Image"), System.Drawing.Image)
        Me.btnRefreshVotes.ImageAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRefreshVotes.Location = New System.Drawing.Point(874, 109)
        Me.btnRefreshVotes.Name = "btnRefreshVotes"
        Me.btnRefreshVotes.Size = New System.Drawing.Size(34, 24)
        Me.btnRefreshVotes.TabIndex = 36
        '
        'dgVoters
        '
        Me.dgVoters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgVoters.Location = New System.Drawing.Point(15, 28)
        '
        'dgVoters.MasterTemplate
        '
        Me.dgVoters.MasterTemplate.AllowAddNewRow = False
        Me.dgVoters.MasterTemplate.AllowCellContextMenu = False
        Me.dgVoters.MasterTemplate.AllowColumnChooser = False
        Me.dgVoters.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgVoters.MasterTemplate.AllowColumnReorder = False
        Me.dgVoters.MasterTemplate.AllowDeleteRow = False
        Me.dgVoters.MasterTemplate.AllowDragToGroup = False
        Me.dgVoters.MasterTemplate.AllowEditRow = False
        Me.dgVoters.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.dgVoters.MasterTemplate.AllowRowReorder = True
        Me.dgVoters.MasterTemplate.AllowRowResize = False
        GridViewTextBoxColumn2.AllowGroup = False
        GridViewTextBoxColumn2.AllowHide = False
        GridViewTextBoxColumn2.AllowReorder = False
        GridViewTextBoxColumn2.HeaderText = "Player Name"
        GridViewTextBoxColumn2.MinWidth = 245
        GridViewTextBoxColumn2.Name = "PlayerName"
        GridViewTextBoxColumn2.ReadOnly = True
        GridViewTextBoxColumn2.Width = 245
        GridViewTextBoxColumn3.HeaderText = "Votes"
        GridViewTextBoxColumn3.MaxWidth = 40
        GridViewTextBoxColumn3.MinWidth = 40
        GridViewTextBoxColumn3.Name = "Votes"
        GridViewTextBoxColumn3.ReadOnly = True
        GridViewTextBoxColumn3.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        GridViewTextBoxColumn3.Width = 40
        Me.dgVoters.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn2, GridViewTextBoxColumn3})
        Me.dgVoters.MasterTemplate.EnableGrouping = False
        Me.dgVoters.MasterTemplate.ShowFilteringRow = False
        Me.dgVoters.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgVoters.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.dgVoters.Name = "dgVoters"
        Me.dgVoters.ShowGroupPanel = False
        Me.dgVoters.Size = New System.Drawing.Size(291, 427)
        Me.dgVoters.TabIndex = 37
        '
        'RadGroupBox1
        '
        Me.RadGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RadGroupBox1.Controls.Add(Me.dgVoters)
        Me.RadGroupBox1.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox1.HeaderText = "[ Voter List ]"
        Me.RadGroupBox1.Location = New System.Drawing.Point(12, 130)
        Me.RadGroupBox1.Name = "RadGroupBox1"
        Me.RadGroupBox1.Size = New System.Drawing.Size(321, 472)
        Me.RadGroupBox1.TabIndex = 39
        Me.RadGroupBox1.Text = "[ Voter List ]"
        '
        'RadGroupBox2
        '
        Me.RadGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me.RadGroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadGroupBox2.Controls.Add(Me.dgVoteList)
        Me.RadGroupBox2.HeaderMargin = New System.Windows.Forms.Padding(1)
        Me.RadGroupBox2.HeaderText = "[ Vote List ]"
        Me.RadGroupBox2.Location = New System.Drawing.Point(353, 130)
        Me.RadGroupBox2.Name = "RadGroupBox2"
        Me.RadGroupBox2.Size = New System.Drawing.Size(555, 472)
        Me.RadGroupBox2.TabIndex = 40
        Me.RadGroupBox2.Text = "[ Vote List ]"
        '
        'dgVoteList
        '
        Me.dgVoteList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgVoteList.Location = New System.Drawing.Point(20, 28)
        '
        'dgVoteList.MasterTemplate
        '
        Me.dgVoteList.MasterTemplate.AllowAddNewRow = False
        Me.dgVoteList.MasterTemplate.AllowCellContextMenu = False
        Me.dgVoteList.MasterTemplate.AllowColumnChooser = False
        Me.dgVoteList.MasterTemplate.AllowColumnHeaderContextMenu = False
        Me.dgVoteList.MasterTemplate.AllowColumnReorder = False
        Me.dgVoteList.MasterTemplate.AllowDeleteRow = False
        Me.dgVoteList.MasterTemplate.AllowDragToGroup = False
        Me.dgVoteList.MasterTemplate.AllowEditRow = False
        Me.dgVoteList.MasterTemplate.AllowRowHeaderContextMenu = False
        Me.dgVoteList.MasterTemplate.AllowRowReorder = True
        Me.dgVoteList.MasterTemplate.AllowRowResize = False
        GridViewTextBoxColumn4.HeaderText = "Date"
        GridViewTextBoxColumn4.MaxWidth = 165
        GridViewTextBoxColumn4.MinWidth = 165
        GridViewTextBoxColumn4.Name = "VoteDate"
        GridViewTextBoxColumn4.ReadOnly = True
        GridViewTextBoxColumn4.Width = 165
        GridViewTextBoxColumn5.AllowGroup = False
        GridViewTextBoxColumn5.AllowHide = False
        GridViewTextBoxColumn5.AllowReorder = False
        GridViewTextBoxColumn5.HeaderText = "Player Name"
        GridViewTextBoxColumn5.MinWidth = 155
        GridViewTextBoxColumn5.Name = "PlayerName"
        GridViewTextBoxColumn5.ReadOnly = True
        GridViewTextBoxColumn5.Width = 155
        GridViewTextBoxColumn6.HeaderText = "Steam Id"
        GridViewTextBoxColumn6.MinWidth = 125
        GridViewTextBoxColumn6.Name = "steamId"
        GridViewTextBoxColumn6.ReadOnly = True
        GridViewTextBoxColumn6.Width = 125
        GridViewCheckBoxColumn1.HeaderText = "Claimed"
        GridViewCheckBoxColumn1.MinWidth = 65
        GridViewCheckBoxColumn1.Name = "claimed"
        GridViewCheckBoxColumn1.ReadOnly = True
        GridViewCheckBoxColumn1.Width = 65
        Me.dgVoteList.MasterTemplate.Columns.AddRange(New Telerik.WinControls.UI.GridViewDataColumn() {GridViewTextBoxColumn4, GridViewTextBoxColumn5, GridViewTextBoxColumn6, GridViewCheckBoxColumn1})
        Me.dgVoteList.MasterTemplate.EnableGrouping = False
        Me.dgVoteList.MasterTemplate.ShowFilteringRow = False
        Me.dgVoteList.MasterTemplate.ShowRowHeaderColumn = False
        Me.dgVoteList.MasterTemplate.ViewDefinition = TableViewDefinition4
        Me.dgVoteList.Name = "dgVoteList"
        Me.dgVoteList.ShowGroupPanel = False
        Me.dgVoteList.Size = New System.Drawing.Size(515, 427)
        Me.dgVoteList.TabIndex = 38
        '
        'RadLabel4
        '
        Me.RadLabel4.AutoSize = False
        Me.RadLabel4.Controls.Add(Me.llServerVote)
        Me.RadLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel4.Location = New System.Drawing.Point(12, 12)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(421, 52)
        Me.RadLabel4.TabIndex = 41
        Me.RadLabel4.Text = resources.GetString("RadLabel4.Text")
        '
        'llServerVote
        '
        Me.llServerVote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llServerVote.ForeColor = System.Drawing.Color.Blue
        Me.llServerVote.Location = New System.Drawing.Point(249, 7)
        Me.llServerVote.Name = "llServerVote"
        Me.llServerVote.Size = New System.Drawing.Size(126, 16)
        Me.llServerVote.TabIndex = 42
        Me.llServerVote.Text = "7daystodie-servers.com"
        '
        'FrmServerVoting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 614)
        Me.Controls.Add(Me.btnRefreshVotes)
        Me.Controls.Add(Me.btnRefreshVoters)
        Me.Controls.Add(Me.cmbVoterTimePeriod)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.RadGroupBox2)
        Me.Controls.Add(Me.RadGroupBox1)
        Me.Controls.Add(Me.txtServerVoteAPIKey)
        Me.Controls.Add(Me.RadLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmServerVoting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Server Voting"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServerVoteAPIKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVoterTimePeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefreshVoters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefreshVotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgVoters.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgVoters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox1.ResumeLayout(False)
        CType(Me.RadGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadGroupBox2.ResumeLayout(False)
        CType(Me.dgVoteList.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgVoteList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadLabel4.ResumeLayout(False)
        Me.RadLabel4.PerformLayout()
        CType(Me.llServerVote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents txtServerVoteAPIKey As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents cmbVoterTimePeriod As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnRefreshVoters As Telerik.WinControls.UI.RadButton
    Friend WithEvents btnRefreshVotes As Telerik.WinControls.UI.RadButton
    Friend WithEvents dgVoters As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RadGroupBox1 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadGroupBox2 As Telerik.WinControls.UI.RadGroupBox
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents llServerVote As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dgVoteList As Telerik.WinControls.UI.RadGridView
End Class
End Namespace
