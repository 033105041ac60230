' Stand-in for Telerik UI for WinForms (simple controls): label, button, text box, check box,
' radio and toggle buttons, toggle switch, spin editor, panel, group box, date picker, progress bar
' and page view. Each derives from the nearest System.Windows.Forms control.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI
	Public Class RadLabelRootElement
		Inherits RootRadElement
		Public Sub New(owner As Control)
			MyBase.New(owner)
		End Sub
	End Class

	Public Class RadLabel
		Inherits Label
		Implements ISupportInitialize
		Private _root As RadLabelRootElement
		Private _label As RadLabelElement
		Public Property ThemeName As String
		Public Sub New()
			AutoSize = True
		End Sub
		Public Property TextAlignment As ContentAlignment
			Get
				Return TextAlign
			End Get
			Set(value As ContentAlignment)
				TextAlign = value
			End Set
		End Property
		Public ReadOnly Property RootElement As RadLabelRootElement
			Get
				If _root Is Nothing Then _root = New RadLabelRootElement(Me)
				Return _root
			End Get
		End Property
		''' <summary>The label's text element, a child of RootElement.</summary>
		Public ReadOnly Property LabelElement As RadLabelElement
			Get
				If _label Is Nothing Then
					_label = New RadLabelElement With {.Text = Text, .Parent = RootElement}
					RootElement.Children.Add(_label)
				End If
				Return _label
			End Get
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadButton
		Inherits Button
		Implements ISupportInitialize
		Private _text As String = ""
		Private _style As DisplayStyle = DisplayStyle.ImageAndText
		Public Property ThemeName As String
		''' <summary>Image hides the caption; Text hides the image.</summary>
		Public Property DisplayStyle As DisplayStyle
			Get
				Return _style
			End Get
			Set(value As DisplayStyle)
				_style = value
				Text = _text
			End Set
		End Property
		Public Overrides Property Text As String
			Get
				Return _text
			End Get
			Set(value As String)
				_text = If(value, "")
				MyBase.Text = If(_style = DisplayStyle.Image OrElse _style = DisplayStyle.None, "", _text)
			End Set
		End Property
		Public Property ImageAlignment As ContentAlignment
			Get
				Return ImageAlign
			End Get
			Set(value As ContentAlignment)
				ImageAlign = value
			End Set
		End Property
		Public Property TextAlignment As ContentAlignment
			Get
				Return TextAlign
			End Get
			Set(value As ContentAlignment)
				TextAlign = value
			End Set
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadTextBox
		Inherits TextBox
		Implements ISupportInitialize
		Private _root As RootRadElement
		Public Property ThemeName As String
		Public Property ShowClearButton As Boolean
		Public Property AutoScroll As Boolean
		Public ReadOnly Property RootElement As RootRadElement
			Get
				If _root Is Nothing Then _root = New RootRadElement(Me)
				Return _root
			End Get
		End Property
		Public Property TextAlignment As HorizontalAlignment
			Get
				Return TextAlign
			End Get
			Set(value As HorizontalAlignment)
				TextAlign = value
			End Set
		End Property
		''' <summary>A single-line box takes its height from its font (TextBox does that); anchored to the
		''' bottom only, it grows upward from its bottom edge, as an auto-sized control does.</summary>
		Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
			If Not Multiline AndAlso (Anchor And (AnchorStyles.Top Or AnchorStyles.Bottom)) = AnchorStyles.Bottom Then y += height - PreferredHeight
			MyBase.SetBoundsCore(x, y, width, height, specified)
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	''' <summary>Check box with a ToggleState; ReadOnly stops the user from changing it.</summary>
	Public Class RadCheckBox
		Inherits CheckBox
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Property [ReadOnly] As Boolean
		Public Event ToggleStateChanged As StateChangedEventHandler
		Public Property ToggleState As ToggleState
			Get
				Return CType(CInt(CheckState), ToggleState)
			End Get
			Set(value As ToggleState)
				CheckState = CType(CInt(value), CheckState)
			End Set
		End Property
		Public Property IsChecked As Boolean
			Get
				Return Checked
			End Get
			Set(value As Boolean)
				Checked = value
			End Set
		End Property
		Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
			MyBase.OnCheckStateChanged(e)
			RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
		End Sub
		Protected Overrides Sub OnClick(e As EventArgs)
			If [ReadOnly] Then Return
			MyBase.OnClick(e)
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	''' <summary>A push button that stays down while its ToggleState is On.</summary>
	Public Class RadToggleButton
		Inherits RadCheckBox
		Public Sub New()
			Appearance = Appearance.Button
			TextAlign = ContentAlignment.MiddleCenter
		End Sub
		Public Property ImageAlignment As ContentAlignment
			Get
				Return ImageAlign
			End Get
			Set(value As ContentAlignment)
				ImageAlign = value
			End Set
		End Property
	End Class

	''' <summary>On/off switch; Value is True when on, and the caption shows ON or OFF.</summary>
	Public Class RadToggleSwitch
		Inherits CheckBox
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Event ValueChanged As EventHandler
		Public Sub New()
			Appearance = Appearance.Button
			TextAlign = ContentAlignment.MiddleCenter
			MyBase.Text = "OFF"
		End Sub
		Public Property Value As Boolean
			Get
				Return Checked
			End Get
			Set(value As Boolean)
				Checked = value
			End Set
		End Property
		Protected Overrides Sub OnCheckedChanged(e As EventArgs)
			MyBase.OnCheckedChanged(e)
			MyBase.Text = If(Checked, "ON", "OFF")
			RaiseEvent ValueChanged(Me, e)
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadRadioButton
		Inherits RadioButton
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Event ToggleStateChanged As StateChangedEventHandler
		Public Property ToggleState As ToggleState
			Get
				Return If(Checked, ToggleState.On, ToggleState.Off)
			End Get
			Set(value As ToggleState)
				Checked = (value = ToggleState.On)
			End Set
		End Property
		Public Property IsChecked As Boolean
			Get
				Return Checked
			End Get
			Set(value As Boolean)
				Checked = value
			End Set
		End Property
		Public Property CheckState As CheckState
			Get
				Return If(Checked, CheckState.Checked, CheckState.Unchecked)
			End Get
			Set(value As CheckState)
				Checked = (value = CheckState.Checked)
			End Set
		End Property
		Protected Overrides Sub OnCheckedChanged(e As EventArgs)
			MyBase.OnCheckedChanged(e)
			RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	''' <summary>Numeric editor; values outside Minimum..Maximum are clamped.</summary>
	Public Class RadSpinEditor
		Inherits NumericUpDown
		Implements ISupportInitialize
		Private _init As Boolean
		Public Property ThemeName As String
		Public Shadows Property Value As Decimal
			Get
				Return MyBase.Value
			End Get
			Set(value As Decimal)
				MyBase.Value = If(_init, value, Math.Max(Minimum, Math.Min(Maximum, value)))
			End Set
		End Property
		Public Property NullableValue As Decimal?
			Get
				Return Value
			End Get
			Set(value As Decimal?)
				If value.HasValue Then Me.Value = value.Value
			End Set
		End Property
		Public Property TextAlignment As HorizontalAlignment
			Get
				Return TextAlign
			End Get
			Set(value As HorizontalAlignment)
				TextAlign = value
			End Set
		End Property
		Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
			_init = True
			MyBase.BeginInit()
		End Sub
		Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
			_init = False
			MyBase.EndInit()
		End Sub
	End Class

	Public Class RadPanel
		Inherits Panel
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadGroupBox
		Inherits GroupBox
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Property HeaderMargin As Padding
		Public Property HeaderText As String
			Get
				Return Text
			End Get
			Set(value As String)
				Text = value
			End Set
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadDateTimePickerElement
		Inherits RadElement
		Public Property CalendarSize As Size
		Public Property ShowTimePicker As Boolean
	End Class

	Public Class RadDateTimePicker
		Inherits DateTimePicker
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public ReadOnly Property DateTimePickerElement As New RadDateTimePickerElement
		Public Property CalendarSize As Size
			Get
				Return DateTimePickerElement.CalendarSize
			End Get
			Set(value As Size)
				DateTimePickerElement.CalendarSize = value
			End Set
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Class RadProgressBar
		Inherits ProgressBar
		Implements ISupportInitialize
		Public Property ThemeName As String
		''' <summary>The progress value, kept within Minimum..Maximum.</summary>
		Public Property Value1 As Integer
			Get
				Return Value
			End Get
			Set(value As Integer)
				Me.Value = Math.Max(Minimum, Math.Min(Maximum, value))
			End Set
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class

	Public Enum StripViewButtons
		None = 0
		All = -1
	End Enum

	Public Class RadPageViewElement
		Inherits RadElement
		Public Property ShowItemCloseButton As Boolean
	End Class

	Public Class RadPageViewStripElement
		Inherits RadPageViewElement
		Public Property StripButtons As StripViewButtons = StripViewButtons.All
		Public Property ShowItemPinButton As Boolean
	End Class

	''' <summary>A page of a RadPageView (a tab page).</summary>
	Public Class RadPageViewPage
		Inherits TabPage
		Private _text As String = ""
		Public Property Image As Image
		Public Property ItemSize As SizeF
		''' <summary>The tab caption, shown as written ("&amp;" is not a mnemonic).</summary>
		Public Overrides Property Text As String
			Get
				Return _text
			End Get
			Set(value As String)
				_text = If(value, "")
				MyBase.Text = _text.Replace("&", "&&")
			End Set
		End Property
	End Class

	''' <summary>The pages of a RadPageView, in tab order.</summary>
	Public Class RadPageViewPageCollection
		Implements IEnumerable(Of RadPageViewPage)
		Private ReadOnly _owner As TabControl
		Friend Sub New(owner As TabControl)
			_owner = owner
		End Sub
		Public ReadOnly Property Count As Integer
			Get
				Return _owner.TabPages.Count
			End Get
		End Property
		Default Public ReadOnly Property Item(index As Integer) As RadPageViewPage
			Get
				Return TryCast(_owner.TabPages(index), RadPageViewPage)
			End Get
		End Property
		Default Public ReadOnly Property Item(name As String) As RadPageViewPage
			Get
				Return TryCast(_owner.TabPages(name), RadPageViewPage)
			End Get
		End Property
		Public Sub Add(page As RadPageViewPage)
			_owner.TabPages.Add(page)
		End Sub
		Public Sub Remove(page As RadPageViewPage)
			_owner.TabPages.Remove(page)
		End Sub
		Public Function Contains(page As RadPageViewPage) As Boolean
			Return _owner.TabPages.Contains(page)
		End Function
		Public Function IndexOf(page As RadPageViewPage) As Integer
			Return _owner.TabPages.IndexOf(page)
		End Function
		Public Function GetEnumerator() As IEnumerator(Of RadPageViewPage) Implements IEnumerable(Of RadPageViewPage).GetEnumerator
			Return _owner.TabPages.OfType(Of RadPageViewPage)().GetEnumerator()
		End Function
		Private Function GetNonGenericEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return GetEnumerator()
		End Function
	End Class

	''' <summary>Tabbed page view; DefaultPage is shown first unless a SelectedPage was set.</summary>
	Public Class RadPageView
		Inherits TabControl
		Implements ISupportInitialize
		Private ReadOnly _root As New RootRadElement(Me)
		Private _chosen As Boolean
		Public Property ThemeName As String
		Public Property DefaultPage As RadPageViewPage
		Public Sub New()
			Pages = New RadPageViewPageCollection(Me)
			ViewElement = New RadPageViewStripElement With {.Parent = _root}
			_root.Children.Add(ViewElement)
		End Sub
		Public ReadOnly Property Pages As RadPageViewPageCollection
		Public ReadOnly Property ViewElement As RadPageViewStripElement
		Public Function GetChildAt(index As Integer) As RadElement
			Return _root.GetChildAt(index)
		End Function
		Public Property SelectedPage As RadPageViewPage
			Get
				Return TryCast(SelectedTab, RadPageViewPage)
			End Get
			Set(value As RadPageViewPage)
				If value Is Nothing Then Return
				_chosen = True
				SelectedTab = value
			End Set
		End Property
		Protected Overrides Sub OnCreateControl()
			MyBase.OnCreateControl()
			If Not _chosen AndAlso DefaultPage IsNot Nothing AndAlso TabPages.Contains(DefaultPage) Then SelectedTab = DefaultPage
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout()
		End Sub
	End Class
End Namespace
