Namespace RAT4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmScheduledEvents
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
        Dim SchedulerDailyPrintStyle1 As Telerik.WinControls.UI.SchedulerDailyPrintStyle = New Telerik.WinControls.UI.SchedulerDailyPrintStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmScheduledEvents))
        Me.calScheduledEvents = New Telerik.WinControls.UI.RadScheduler()
        Me.schNavEvents = New Telerik.WinControls.UI.RadSchedulerNavigator()
        Me.btnNewEvent = New Telerik.WinControls.UI.RadButton()
        Me.reminderEvents = New Telerik.WinControls.UI.RadSchedulerReminder(Me.components)
        Me.RadButton1 = New Telerik.WinControls.UI.RadButton()
        CType(Me.calScheduledEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.schNavEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNewEvent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'calScheduledEvents
        '
        Me.calScheduledEvents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.calScheduledEvents.AutoScroll = True
        Me.calScheduledEvents.Culture = New System.Globalization.CultureInfo("en-US")
        Me.calScheduledEvents.Location = New System.Drawing.Point(12, 95)
        Me.calScheduledEvents.Name = "calScheduledEvents"
        SchedulerDailyPrintStyle1.AppointmentFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        SchedulerDailyPrintStyle1.DateEndRange = New Date(2020, 10, 15, 0, 0, 0, 0)
        SchedulerDailyPrintStyle1.DateHeadingFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        SchedulerDailyPrintStyle1.DateStartRange = New Date(2020, 10, 10, 0, 0, 0, 0)
        SchedulerDailyPrintStyle1.PageHeadingFont = New System.Drawing.Font("Microsoft Sans Serif", 22.0!, System.Drawing.FontStyle.Bold)
        Me.calScheduledEvents.PrintStyle = SchedulerDailyPrintStyle1
        Me.calScheduledEvents.Size = New System.Drawing.Size(1304, 632)
        Me.calScheduledEvents.TabIndex = 0
        '
        'schNavEvents
        '
        Me.schNavEvents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.schNavEvents.AssociatedScheduler = Me.calScheduledEvents
        Me.schNavEvents.DateFormat = "yyyy/MM/dd"
        Me.schNavEvents.Location = New System.Drawing.Point(12, 12)
        Me.schNavEvents.Name = "schNavEvents"
        Me.schNavEvents.NavigationStepType = Telerik.WinControls.UI.NavigationStepTypes.Month
        Me.schNavEvents.RootElement.StretchVertically = False
        Me.schNavEvents.Size = New System.Drawing.Size(1304, 77)
        Me.schNavEvents.TabIndex = 1
        '
        'btnNewEvent
        '
        Me.btnNewEvent.Location = New System.Drawing.Point(329, 740)
        Me.btnNewEvent.Name = "btnNewEvent"
        Me.btnNewEvent.Size = New System.Drawing.Size(110, 24)
        Me.btnNewEvent.TabIndex = 2
        Me.btnNewEvent.Text = "New Events"
        Me.btnNewEvent.Visible = False
        '
        'reminderEvents
        '
        Me.reminderEvents.AssociatedScheduler = Me.calScheduledEvents
        Me.reminderEvents.ThemeName = Nothing
        Me.reminderEvents.TimeInterval = 60000
        '
        'RadButton1
        '
        Me.RadButton1.Location = New System.Drawing.Point(512, 740)
        Me.RadButton1.Name = "RadButton1"
        Me.RadButton1.Size = New System.Drawing.Size(110, 24)
        Me.RadButton1.TabIndex = 3
        Me.RadButton1.Text = "RadButton1"
        Me.RadButton1.Visible = False
        '
        'FrmScheduledEvents
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1328, 776)
        Me.Controls.Add(Me.RadButton1)
        Me.Controls.Add(Me.btnNewEvent)
        Me.Controls.Add(Me.schNavEvents)
        Me.Controls.Add(Me.calScheduledEvents)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmScheduledEvents"
        Me.RootElement.ApplyShapeToControl = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scheduled Events"
        CType(Me.calScheduledEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.schNavEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNewEvent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents calScheduledEvents As Telerik.WinControls.UI.RadScheduler
    Friend WithEvents schNavEvents As Telerik.WinControls.UI.RadSchedulerNavigator
    Friend WithEvents btnNewEvent As Telerik.WinControls.UI.RadButton
    Friend WithEvents reminderEvents As Telerik.WinControls.UI.RadSchedulerReminder
    Friend WithEvents RadButton1 As Telerik.WinControls.UI.RadButton
End Class
End Namespace
