' Stand-in for Telerik UI for WinForms (menus and bars): menu, menu items, context menu and its
' manager, status strip, command bar with rows, strips and items, tray icon and toast notifications.
' Items are shown on real MenuStrip/ToolStrip/StatusStrip/ContextMenuStrip items.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI
	Public Class RadMenu
		Inherits MenuStrip
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Sub New()
			Items = New RadItemOwnerCollection(Nothing, MyBase.Items)
		End Sub
		Public Shadows ReadOnly Property Items As RadItemOwnerCollection
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadMenuItem
		Inherits RadItem
		Public Sub New()
			Items = New RadItemOwnerCollection(Me, DirectCast(ToolStripItem, ToolStripMenuItem).DropDownItems)
		End Sub
		Public Sub New(text As String)
			Me.New()
			Me.Text = text
		End Sub
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripMenuItem()
		End Function
		Public ReadOnly Property Items As RadItemOwnerCollection
	End Class

	Public Class RadMenuSeparatorItem
		Inherits RadItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripSeparator()
		End Function
	End Class

	Public Class RadMenuButtonItem
		Inherits RadItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripButton()
		End Function
	End Class

	''' <summary>A menu entry holding a drop-down list.</summary>
	Public Class RadMenuComboItem
		Inherits RadItem
		Public Sub New()
			ComboBoxElement = New RadDropDownListElement(DirectCast(ToolStripItem, ToolStripComboBox).ComboBox) With {.Parent = Me}
		End Sub
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripComboBox()
		End Function
		Public ReadOnly Property ComboBoxElement As RadDropDownListElement
		Public ReadOnly Property Items As RadListDataItemCollection
			Get
				Return ComboBoxElement.Items
			End Get
		End Property
	End Class

	''' <summary>
	''' Context menu on a ContextMenuStrip. DropDownOpening is raised before it opens (its sender
	''' is the element that was clicked) and can cancel the opening.
	''' </summary>
	Public Class RadContextMenu
		Inherits Component
		Private _source As Object
		Public Event DropDownOpening As CancelEventHandler
		Public Sub New()
			DropDown = New ContextMenuStrip()
			Items = New RadItemOwnerCollection(Nothing, DropDown.Items)
			AddHandler DropDown.Opening, Sub(s, e)
											 RaiseEvent DropDownOpening(If(_source, Me), e)
											 _source = Nothing
										 End Sub
		End Sub
		Public Sub New(container As IContainer)
			Me.New()
			container?.Add(Me)
		End Sub
		Public ReadOnly Property DropDown As ContextMenuStrip
		Public ReadOnly Property Items As RadItemOwnerCollection
		Public Sub Show(control As Control, location As Point)
			Dim label = TryCast(control, RadLabel)
			_source = If(label IsNot Nothing, CObj(label.LabelElement), control)
			DropDown.Show(control, location)
		End Sub
		Protected Overrides Sub Dispose(disposing As Boolean)
			If disposing Then DropDown.Dispose()
			MyBase.Dispose(disposing)
		End Sub
	End Class

	''' <summary>Opens the context menu set for a control when it is right-clicked.</summary>
	Public Class RadContextMenuManager
		Inherits Component
		Private ReadOnly _menus As New Dictionary(Of Control, RadContextMenu)
		Public Sub SetRadContextMenu(control As Control, menu As RadContextMenu)
			If _menus.ContainsKey(control) Then RemoveHandler control.MouseUp, AddressOf OnMouseUp
			_menus.Remove(control)
			If menu Is Nothing Then Return
			_menus(control) = menu
			AddHandler control.MouseUp, AddressOf OnMouseUp
		End Sub
		Private Function GetRadContextMenu(control As Control) As RadContextMenu
			Dim m As RadContextMenu = Nothing
			_menus.TryGetValue(control, m)
			Return m
		End Function
		Private Sub OnMouseUp(sender As Object, e As MouseEventArgs)
			If e.Button = MouseButtons.Right Then GetRadContextMenu(sender)?.Show(sender, e.Location)
		End Sub
	End Class

	''' <summary>A label item (on a status strip it is a status label).</summary>
	Public Class RadLabelElement
		Inherits RadItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripStatusLabel()
		End Function
	End Class

	Public Class RadStatusStrip
		Inherits StatusStrip
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Sub New()
			Items = New RadItemOwnerCollection(Nothing, MyBase.Items)
		End Sub
		Public Shadows ReadOnly Property Items As RadItemOwnerCollection
		''' <summary>A spring item takes the free width of the strip.</summary>
		Public Sub SetSpring(item As RadItem, spring As Boolean)
			Dim label = TryCast(item.ToolStripItem, ToolStripStatusLabel)
			If label IsNot Nothing Then label.Spring = spring
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	''' <summary>Command bar: its rows are stacked, each row showing its strips as ToolStrips side by side.</summary>
	Public Class RadCommandBar
		Inherits FlowLayoutPanel
		Implements ISupportInitialize
		Private _images As ImageList
		Public Property ThemeName As String
		Public Sub New()
			AutoSize = True
			AutoSizeMode = AutoSizeMode.GrowAndShrink
			FlowDirection = FlowDirection.TopDown
			WrapContents = False
			Rows = New RadCollection(Of CommandBarRowElement) With {.Added = Sub(r) r.Bar = Me, .Changed = AddressOf Relayout}
		End Sub
		Public ReadOnly Property Rows As RadCollection(Of CommandBarRowElement)
		Public Property ImageList As ImageList
			Get
				Return _images
			End Get
			Set(value As ImageList)
				_images = value
				Relayout()
			End Set
		End Property
		Friend Sub Relayout()
			SuspendLayout()
			Controls.Clear()
			For Each row In Rows
				row.Panel.Controls.Clear()
				For Each strip In row.Strips
					If _images IsNot Nothing Then strip.ToolStrip.ImageList = _images
					row.Panel.Controls.Add(strip.ToolStrip)
				Next
				Controls.Add(row.Panel)
			Next
			ResumeLayout()
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class CommandBarRowElement
		Inherits RadElement
		Friend Bar As RadCommandBar
		Friend ReadOnly Panel As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False, .Margin = Padding.Empty}
		Public Sub New()
			Strips = New RadCollection(Of CommandBarStripElement) With {.Added = Sub(s) s.Parent = Me, .Changed = Sub() Bar?.Relayout()}
		End Sub
		Public ReadOnly Property Strips As RadCollection(Of CommandBarStripElement)
	End Class

	Public Class RadCommandBarOverflowButton
		Inherits RadElement
		Private ReadOnly _strip As ToolStrip
		Friend Sub New(strip As ToolStrip)
			_strip = strip
		End Sub
		Protected Overrides Sub OnVisibilityChanged()
			_strip.CanOverflow = (Visibility = ElementVisibility.Visible)
			_strip.OverflowButton.Visible = _strip.CanOverflow
		End Sub
	End Class

	''' <summary>A strip of command bar items, shown as a ToolStrip.</summary>
	Public Class CommandBarStripElement
		Inherits RadElement
		Public Sub New()
			ToolStrip = New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.None, .AutoSize = True}
			Items = New RadItemOwnerCollection(Me, ToolStrip.Items)
			AddChild(New RadElement With {.Name = "Grip"})
			AddChild(New RadElement With {.Name = "ItemsLayout"})
			OverflowButton = AddChild(New RadCommandBarOverflowButton(ToolStrip))
		End Sub
		Public ReadOnly Property ToolStrip As ToolStrip
		Public ReadOnly Property Items As RadItemOwnerCollection
		Public ReadOnly Property OverflowButton As RadCommandBarOverflowButton
		Public Overrides Property Name As String
			Get
				Return ToolStrip.Name
			End Get
			Set(value As String)
				ToolStrip.Name = value
			End Set
		End Property
		Protected Overrides Sub OnVisibilityChanged()
			ToolStrip.Visible = (Visibility = ElementVisibility.Visible)
		End Sub
	End Class

	Public Class RadCommandBarBaseItem
		Inherits RadItem
		Public Property VisibleInOverflowMenu As Boolean = True
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripButton()
		End Function
	End Class

	''' <summary>Command bar button; like the other command bar buttons it shows only its image unless DrawText is set.</summary>
	Public Class CommandBarButton
		Inherits RadCommandBarBaseItem
		Public Sub New()
			DrawText = False
		End Sub
	End Class

	Public Class CommandBarLabel
		Inherits RadCommandBarBaseItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripLabel()
		End Function
	End Class

	Public Class CommandBarSeparator
		Inherits RadCommandBarBaseItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripSeparator()
		End Function
	End Class

	Public Class CommandBarTextBox
		Inherits RadCommandBarBaseItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripTextBox()
		End Function
	End Class

	''' <summary>A button that stays pressed while its ToggleState is On.</summary>
	Public Class CommandBarToggleButton
		Inherits RadCommandBarBaseItem
		Public Event ToggleStateChanged As StateChangedEventHandler
		Public Sub New()
			DrawText = False
			Dim b = DirectCast(ToolStripItem, ToolStripButton)
			b.CheckOnClick = True
			AddHandler b.CheckedChanged, Sub(s, e) RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
		End Sub
		Public Property ToggleState As ToggleState
			Get
				Return If(DirectCast(ToolStripItem, ToolStripButton).Checked, ToggleState.On, ToggleState.Off)
			End Get
			Set(value As ToggleState)
				DirectCast(ToolStripItem, ToolStripButton).Checked = (value = ToggleState.On)
			End Set
		End Property
	End Class

	Public Class CommandBarDropDownButton
		Inherits RadCommandBarBaseItem
		Public Sub New()
			DrawText = False
			Items = New RadItemOwnerCollection(Me, DirectCast(ToolStripItem, ToolStripDropDownItem).DropDownItems)
		End Sub
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripDropDownButton()
		End Function
		Public ReadOnly Property Items As RadItemOwnerCollection
	End Class

	''' <summary>Drop-down button with an action part: it runs DefaultItem when set, else raises Click.</summary>
	Public Class CommandBarSplitButton
		Inherits CommandBarDropDownButton
		Public Property DefaultItem As RadItem
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripSplitButton()
		End Function
		Protected Overrides Sub HookClick(item As ToolStripItem)
			AddHandler DirectCast(item, ToolStripSplitButton).ButtonClick, Sub(s, e)
																			 If DefaultItem IsNot Nothing Then DefaultItem.PerformClick() Else PerformClick()
																		 End Sub
		End Sub
	End Class

	''' <summary>A drop-down list on a command bar strip.</summary>
	Public Class CommandBarDropDownList
		Inherits RadCommandBarBaseItem
		Public Event SelectedIndexChanged As PositionChangedEventHandler
		Public Property AutoEllipsis As Boolean
		Public Property DropDownAnimationEnabled As Boolean
		Public Sub New()
			Dim combo = DirectCast(ToolStripItem, ToolStripComboBox)
			combo.FlatStyle = FlatStyle.Standard
			ListElement = New RadDropDownListElement(combo.ComboBox) With {.Parent = Me}
			AddHandler combo.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, New Data.PositionChangedEventArgs(combo.SelectedIndex))
		End Sub
		Protected Overrides Function CreateItem() As ToolStripItem
			Return New ToolStripComboBox()
		End Function
		Public ReadOnly Property ListElement As RadDropDownListElement
		Public ReadOnly Property Items As RadListDataItemCollection
			Get
				Return ListElement.Items
			End Get
		End Property
		Public Property SelectedIndex As Integer
			Get
				Return ListElement.SelectedIndex
			End Get
			Set(value As Integer)
				ListElement.SelectedIndex = value
			End Set
		End Property
		Public Property SelectedItem As RadListDataItem
			Get
				Return ListElement.SelectedItem
			End Get
			Set(value As RadListDataItem)
				ListElement.SelectedItem = value
			End Set
		End Property
		Public Property DropDownStyle As RadDropDownStyle
			Get
				Return ListElement.DropDownStyle
			End Get
			Set(value As RadDropDownStyle)
				ListElement.DropDownStyle = value
			End Set
		End Property
		Public Property DropDownHeight As Integer
			Get
				Return DirectCast(ToolStripItem, ToolStripComboBox).DropDownHeight
			End Get
			Set(value As Integer)
				DirectCast(ToolStripItem, ToolStripComboBox).DropDownHeight = value
			End Set
		End Property
	End Class

	''' <summary>Tray icon; TrayContextMenu opens on right-click.</summary>
	Public Class RadNotifyIcon
		Inherits Component
		Private ReadOnly _icon As New NotifyIcon() With {.Visible = True}
		Private _menu As RadContextMenu
		Public Property TrayIcon As Icon
			Get
				Return _icon.Icon
			End Get
			Set(value As Icon)
				_icon.Icon = value
			End Set
		End Property
		''' <summary>Tray tooltip, cut to the 63 characters a tray tooltip can hold.</summary>
		Public Property TooltipText As String
			Get
				Return _icon.Text
			End Get
			Set(value As String)
				_icon.Text = If(value IsNot Nothing AndAlso value.Length > 63, value.Substring(0, 63), value)
			End Set
		End Property
		Public Property ShowTrayIcon As Boolean
			Get
				Return _icon.Visible
			End Get
			Set(value As Boolean)
				_icon.Visible = value
			End Set
		End Property
		Public Property TrayContextMenu As RadContextMenu
			Get
				Return _menu
			End Get
			Set(value As RadContextMenu)
				_menu = value
				_icon.ContextMenuStrip = value?.DropDown
			End Set
		End Property
		Protected Overrides Sub Dispose(disposing As Boolean)
			If disposing Then
				_icon.Visible = False
				_icon.Dispose()
			End If
			MyBase.Dispose(disposing)
		End Sub
	End Class

	Public Class LineRingWaitingBarIndicatorElement
		Inherits RadElement
		Public Property LineThickness As Double = 1
		Public Property ShowHorizontalLine As Boolean
	End Class
	''' <summary>
	''' Keeps named toast notifications; ShowNotification shows one as a small window in the corner of
	''' the screen with the text lines of its toast XML, closed by a click or after a few seconds.
	''' </summary>
	Public Class RadToastNotificationManager
		Inherits Component
		Public Sub New()
		End Sub
		Public Sub New(container As IContainer)
			container?.Add(Me)
		End Sub
		Public ReadOnly Property ToastNotifications As New RadToastNotificationCollection
		Private Const Duration As Integer = 6000

		Public Sub ShowNotification(name As String)
			Dim toast As RadToastNotification = ToastNotifications(name)
			If toast Is Nothing Then Throw New ArgumentException("No toast notification named " & name, NameOf(name))
			Dim lines As List(Of String) = toast.GetLines()
			Dim host As Form = If(Application.OpenForms.Count > 0, Application.OpenForms(0), Nothing)
			Dim show As Action = Sub() ShowWindow(lines)
			If host IsNot Nothing AndAlso host.InvokeRequired Then host.BeginInvoke(show) Else show()
		End Sub

		Private Sub ShowWindow(lines As List(Of String))
			Dim f As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .TopMost = True,
				.StartPosition = FormStartPosition.Manual, .Size = New Size(360, 40 + 20 * Math.Max(1, lines.Count)),
				.Text = If(lines.Count > 0, lines(0), "")}
			Dim l As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8), .Text = String.Join(Environment.NewLine, lines.Skip(1))}
			f.Controls.Add(l)
			Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
			f.Location = New Point(area.Right - f.Width - 8, area.Bottom - f.Height - 8)
			Dim t As New Timer With {.Interval = Duration}
			AddHandler t.Tick, Sub()
								   t.Dispose()
								   f.Close()
							   End Sub
			AddHandler l.Click, Sub() f.Close()
			f.Show()
			t.Start()
		End Sub
	End Class

	Public Class RadToastNotification
		Public Property Name As String = ""
		Public Property Xml As String = ""
		''' <summary>The text elements of the toast XML (or the raw text when it is not XML).</summary>
		Friend Function GetLines() As List(Of String)
			Try
				Dim doc As New System.Xml.XmlDocument()
				doc.LoadXml(Xml)
				Return doc.GetElementsByTagName("text").Cast(Of System.Xml.XmlNode)().Select(Function(n) n.InnerText).ToList()
			Catch ex As System.Xml.XmlException
				Return New List(Of String) From {Xml}
			End Try
		End Function
	End Class

	Public Class RadToastNotificationCollection
		Inherits ObjectModel.Collection(Of RadToastNotification)
		Default Public Overloads ReadOnly Property Item(name As String) As RadToastNotification
			Get
				Return Me.FirstOrDefault(Function(t) t.Name = name)
			End Get
		End Property
	End Class
End Namespace
