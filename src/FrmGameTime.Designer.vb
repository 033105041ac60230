Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGameTime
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGameTime))
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.btnSetTime = New Telerik.WinControls.UI.RadButton()
        Me.rdoAM = New Telerik.WinControls.UI.RadRadioButton()
        Me.rdoPM = New Telerik.WinControls.UI.RadRadioButton()
        Me.nudDay = New Telerik.WinControls.UI.RadSpinEditor()
        Me.nudHour = New Telerik.WinControls.UI.RadSpinEditor()
        Me.nudMinute = New Telerik.WinControls.UI.RadSpinEditor()
        Me.RadLabel4 = New Telerik.WinControls.UI.RadLabel()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSetTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoAM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rdoPM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadLabel1
        '
        Me.RadLabel1.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel1.Location = New System.Drawing.Point(132, 12)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(62, 41)
        Me.RadLabel1.TabIndex = 0
        Me.RadLabel1.Text = "Day"
        '
        'RadLabel2
        '
        Me.RadLabel2.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel2.Location = New System.Drawing.Point(52, 121)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(78, 41)
        Me.RadLabel2.TabIndex = 1
        Me.RadLabel2.Text = "Hour"
        '
        'RadLabel3
        '
        Me.RadLabel3.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel3.Location = New System.Drawing.Point(180, 121)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(106, 41)
        Me.RadLabel3.TabIndex = 2
        Me.RadLabel3.Text = "Minute"
        '
        'btnSetTime
        '
        Me.btnSetTime.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSetTime.Location = New System.Drawing.Point(116, 242)
        Me.btnSetTime.Name = "btnSetTime"
        Me.btnSetTime.Size = New System.Drawing.Size(110, 37)
        Me.btnSetTime.TabIndex = 3
        Me.btnSetTime.Text = "&Set Time"
        '
        'rdoAM
        '
        Me.rdoAM.Location = New System.Drawing.Point(286, 168)
        Me.rdoAM.Name = "rdoAM"
        Me.rdoAM.Size = New System.Drawing.Size(38, 18)
        Me.rdoAM.TabIndex = 4
        Me.rdoAM.Text = "AM"
        '
        'rdoPM
        '
        Me.rdoPM.Location = New System.Drawing.Point(286, 193)
        Me.rdoPM.Name = "rdoPM"
        Me.rdoPM.Size = New System.Drawing.Size(37, 18)
        Me.rdoPM.TabIndex = 5
        Me.rdoPM.Text = "PM"
        '
        'nudDay
        '
        Me.nudDay.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudDay.Location = New System.Drawing.Point(116, 59)
        Me.nudDay.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.nudDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDay.Name = "nudDay"
        Me.nudDay.NullableValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDay.Size = New System.Drawing.Size(100, 41)
        Me.nudDay.TabIndex = 6
        Me.nudDay.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudHour
        '
        Me.nudHour.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudHour.Location = New System.Drawing.Point(49, 168)
        Me.nudHour.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.nudHour.Name = "nudHour"
        Me.nudHour.Size = New System.Drawing.Size(100, 41)
        Me.nudHour.TabIndex = 7
        Me.nudHour.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudMinute
        '
        Me.nudMinute.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudMinute.Location = New System.Drawing.Point(180, 168)
        Me.nudMinute.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nudMinute.Name = "nudMinute"
        Me.nudMinute.Size = New System.Drawing.Size(100, 41)
        Me.nudMinute.TabIndex = 8
        Me.nudMinute.TextAlignment = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RadLabel4
        '
        Me.RadLabel4.Font = New System.Drawing.Font("Segoe UI", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadLabel4.Location = New System.Drawing.Point(155, 168)
        Me.RadLabel4.Name = "RadLabel4"
        Me.RadLabel4.Size = New System.Drawing.Size(19, 41)
        Me.RadLabel4.TabIndex = 9
        Me.RadLabel4.Text = ":"
        '
        'FrmGameTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 306)
        Me.Controls.Add(Me.RadLabel4)
        Me.Controls.Add(Me.nudMinute)
        Me.Controls.Add(Me.nudHour)
        Me.Controls.Add(Me.nudDay)
        Me.Controls.Add(Me.rdoPM)
        Me.Controls.Add(Me.rdoAM)
        Me.Controls.Add(Me.btnSetTime)
        Me.Controls.Add(Me.RadLabel3)
        Me.Controls.Add(Me.RadLabel2)
        Me.Controls.Add(Me.RadLabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGameTime"
        Me.RootElement.ApplyShapeToControl = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set Game Time"
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSetTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoAM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rdoPM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RadLabel1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RadLabel3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents btnSetTime As Telerik.WinControls.UI.RadButton
    Friend WithEvents rdoAM As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents rdoPM As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents nudDay As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents nudHour As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents nudMinute As Telerik.WinControls.UI.RadSpinEditor
    Friend WithEvents RadLabel4 As Telerik.WinControls.UI.RadLabel
End Class
End Namespace
