' Stand-in for Telerik UI for WinForms (core part): base elements and items, enums, message box,
' theme service, form and file dialogs. Written from the calls the program makes; each type does its
' work with the nearest System.Windows.Forms type.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Telerik.WinControls
	Public Enum ElementVisibility
		Visible
		Hidden
		Collapsed
	End Enum
	Public Enum RadMessageIcon
		None
		Info
		Question
		Exclamation
		[Error]
	End Enum
	Public Enum RadDropDownStyle
		DropDown
		DropDownList
	End Enum
	Public Enum DisplayStyle
		None
		Image
		Text
		ImageAndText
	End Enum
	Public Enum RadGridViewBeginEditMode
		BeginEditOnKeystroke
		BeginEditProgrammatically
	End Enum
	Public Enum GradientStyles
		Solid
		Linear
	End Enum
	<Flags> Public Enum ValueResetFlags
		None = 0
		Local = 1
	End Enum

	''' <summary>Key of a styled element value, used with RadElement.ResetValue.</summary>
	Public Class RadProperty
		Public ReadOnly Property Name As String
		Public Sub New(name As String)
			Me.Name = name
		End Sub
	End Class

	''' <summary>Base of every element: a name, a parent, children and locally set values.</summary>
	Public Class RadElement
		Protected ReadOnly Values As New Dictionary(Of String, Object)
		Public ReadOnly Property Children As New List(Of RadElement)
		Public Property Parent As RadElement
		Public Overridable Property Name As String
		Public Property Tag As Object
		Public Overridable Property Text As String = ""
		Public Property AutoSize As Boolean = True
		Public Property Bounds As Rectangle
		Public Property StretchHorizontally As Boolean = True
		Public Property StretchVertically As Boolean = True
		Public Overridable Property MinSize As Size
		Public Property MaxSize As Size
		Public Property DisplayName As String
		Public Property TextWrap As Boolean
		Public Property UseCompatibleTextRendering As Boolean
		Public Property TextRenderingHint As Drawing.Text.TextRenderingHint
		Public Property DisabledTextRenderingHint As Drawing.Text.TextRenderingHint
		Public Property BorderWidth As Single
		Public Property EnableFocusBorderAnimation As Boolean

		Private _vis As ElementVisibility
		Public Overridable Property Visibility As ElementVisibility
			Get
				Return _vis
			End Get
			Set(value As ElementVisibility)
				_vis = value
				OnVisibilityChanged()
			End Set
		End Property
		Protected Overridable Sub OnVisibilityChanged()
		End Sub

		Public Function GetChildAt(index As Integer) As RadElement
			Return Children(index)
		End Function
		Protected Function AddChild(Of T As RadElement)(child As T) As T
			child.Parent = Me
			Children.Add(child)
			Return child
		End Function

		Protected Function GetValue(key As String, fallback As Object) As Object
			Dim v As Object = Nothing
			Return If(Values.TryGetValue(key, v), v, fallback)
		End Function
		Protected Sub SetValue(key As String, value As Object)
			Values(key) = value
			OnValueChanged(key)
		End Sub
		Protected Overridable Sub OnValueChanged(key As String)
		End Sub
		''' <summary>Drops a locally set value, so the element shows its default again.</summary>
		Public Sub ResetValue(prop As RadProperty, Optional flags As ValueResetFlags = ValueResetFlags.Local)
			If Values.Remove(prop.Name) Then OnValueChanged(prop.Name)
		End Sub
		Public Function IsLocallySet(prop As RadProperty) As Boolean
			Return Values.ContainsKey(prop.Name)
		End Function
	End Class

	Public Class VisualElement
		Inherits RadElement
		Public Shared ReadOnly BackColorProperty As New RadProperty("BackColor")
		Public Shared ReadOnly ForeColorProperty As New RadProperty("ForeColor")
		Public Shared ReadOnly FontProperty As New RadProperty("Font")
		Public Overridable Property BackColor As Color
			Get
				Return GetValue("BackColor", Color.Empty)
			End Get
			Set(value As Color)
				SetValue("BackColor", value)
			End Set
		End Property
		Public Overridable Property ForeColor As Color
			Get
				Return GetValue("ForeColor", Color.Empty)
			End Get
			Set(value As Color)
				SetValue("ForeColor", value)
			End Set
		End Property
		Public Overridable Property Font As Font
			Get
				Return GetValue("Font", Nothing)
			End Get
			Set(value As Font)
				SetValue("Font", value)
			End Set
		End Property
	End Class

	''' <summary>Root element of a control (RootElement).</summary>
	Public Class RootRadElement
		Inherits VisualElement
		Public Property ApplyShapeToControl As Boolean
		Public ReadOnly Property Control As Control
		Public Sub New(Optional owner As Control = Nothing)
			Control = owner
		End Sub
	End Class

	''' <summary>
	''' An item shown on a menu, tool strip or status strip. Each item keeps a real ToolStripItem
	''' (made by CreateItem) that mirrors its properties and raises Click.
	''' </summary>
	Public Class RadItem
		Inherits VisualElement
		Private ReadOnly _ts As ToolStripItem
		Private _imageIndex As Integer = -1
		Private _drawText As Boolean = True
		Private _display As DisplayStyle = DisplayStyle.ImageAndText
		Public Event Click As EventHandler
		Public Event DoubleClick As EventHandler

		Public Sub New()
			_ts = CreateItem()
			If _ts IsNot Nothing Then
				_ts.Tag = Me
				AddHandler _ts.DoubleClick, Sub(s, e) RaiseEvent DoubleClick(Me, e)
				HookClick(_ts)
			End If
		End Sub
		Protected Overridable Function CreateItem() As ToolStripItem
			Return New ToolStripLabel()
		End Function
		Protected Overridable Sub HookClick(item As ToolStripItem)
			AddHandler item.Click, Sub(s, e) PerformClick()
		End Sub
		''' <summary>The ToolStripItem that shows this item.</summary>
		Public ReadOnly Property ToolStripItem As ToolStripItem
			Get
				Return _ts
			End Get
		End Property
		Public Sub PerformClick()
			OnClick(EventArgs.Empty)
		End Sub
		Protected Overridable Sub OnClick(e As EventArgs)
			RaiseEvent Click(Me, e)
		End Sub

		Public Overrides Property Name As String
			Get
				Return MyBase.Name
			End Get
			Set(value As String)
				MyBase.Name = value
				If _ts IsNot Nothing Then _ts.Name = value
			End Set
		End Property
		Public Overrides Property Text As String
			Get
				Return If(_ts IsNot Nothing, _ts.Text, MyBase.Text)
			End Get
			Set(value As String)
				MyBase.Text = value
				If _ts IsNot Nothing Then _ts.Text = value
			End Set
		End Property
		''' <summary>A minimum width widens the shown item.</summary>
		Public Overrides Property MinSize As Size
			Get
				Return MyBase.MinSize
			End Get
			Set(value As Size)
				MyBase.MinSize = value
				If _ts IsNot Nothing AndAlso value.Width > _ts.Width Then _ts.Width = value.Width
			End Set
		End Property
		Protected Overrides Sub OnVisibilityChanged()
			If _ts IsNot Nothing Then _ts.Available = (Visibility = ElementVisibility.Visible)
		End Sub
		Public Property Enabled As Boolean
			Get
				Return _ts Is Nothing OrElse _ts.Enabled
			End Get
			Set(value As Boolean)
				If _ts IsNot Nothing Then _ts.Enabled = value
			End Set
		End Property
		Public Property Image As Image
			Get
				Return _ts?.Image
			End Get
			Set(value As Image)
				If _ts IsNot Nothing Then _ts.Image = value
			End Set
		End Property
		''' <summary>Index into the owner's ImageList, used when no Image is set.</summary>
		Public Property ImageIndex As Integer
			Get
				Return _imageIndex
			End Get
			Set(value As Integer)
				_imageIndex = value
				If _ts IsNot Nothing AndAlso _ts.Image Is Nothing Then _ts.ImageIndex = value
			End Set
		End Property
		Public Property ImageKey As String
			Get
				Return _ts?.ImageKey
			End Get
			Set(value As String)
				If _ts IsNot Nothing Then _ts.ImageKey = value
			End Set
		End Property
		Public Property ToolTipText As String
			Get
				Return _ts?.ToolTipText
			End Get
			Set(value As String)
				If _ts IsNot Nothing Then _ts.ToolTipText = value
			End Set
		End Property
		Public Property AccessibleDescription As String
			Get
				Return _ts?.AccessibleDescription
			End Get
			Set(value As String)
				If _ts IsNot Nothing Then _ts.AccessibleDescription = value
			End Set
		End Property
		Public Property TextAlignment As ContentAlignment
			Get
				Return If(_ts IsNot Nothing, _ts.TextAlign, ContentAlignment.MiddleLeft)
			End Get
			Set(value As ContentAlignment)
				If _ts IsNot Nothing Then _ts.TextAlign = value
			End Set
		End Property
		Public Property ImageAlignment As ContentAlignment
			Get
				Return If(_ts IsNot Nothing, _ts.ImageAlign, ContentAlignment.MiddleLeft)
			End Get
			Set(value As ContentAlignment)
				If _ts IsNot Nothing Then _ts.ImageAlign = value
			End Set
		End Property
		Public Property TextImageRelation As TextImageRelation
			Get
				Return If(_ts IsNot Nothing, _ts.TextImageRelation, TextImageRelation.ImageBeforeText)
			End Get
			Set(value As TextImageRelation)
				If _ts IsNot Nothing Then _ts.TextImageRelation = value
			End Set
		End Property
		Public Property DisplayStyle As DisplayStyle
			Get
				Return _display
			End Get
			Set(value As DisplayStyle)
				_display = value
				ApplyDisplay()
			End Set
		End Property
		''' <summary>False shows the image only.</summary>
		Public Property DrawText As Boolean
			Get
				Return _drawText
			End Get
			Set(value As Boolean)
				_drawText = value
				ApplyDisplay()
			End Set
		End Property
		Private Sub ApplyDisplay()
			If _ts Is Nothing Then Return
			Dim d As DisplayStyle = If(_drawText, _display, DisplayStyle.Image)
			_ts.DisplayStyle = If(d = DisplayStyle.Image, ToolStripItemDisplayStyle.Image, If(d = DisplayStyle.Text, ToolStripItemDisplayStyle.Text, If(d = DisplayStyle.None, ToolStripItemDisplayStyle.None, ToolStripItemDisplayStyle.ImageAndText)))
		End Sub
		Protected Overrides Sub OnValueChanged(key As String)
			If _ts Is Nothing Then Return
			Select Case key
				Case "BackColor" : _ts.BackColor = GetValue(key, Color.Empty)
				Case "ForeColor" : _ts.ForeColor = GetValue(key, Color.Empty)
				Case "Font" : If GetValue(key, Nothing) IsNot Nothing Then _ts.Font = GetValue(key, Nothing)
			End Select
		End Sub
	End Class

	''' <summary>
	''' The items of a menu, strip or drop-down button. Adding or removing an item adds or removes
	''' its ToolStripItem in the target collection.
	''' </summary>
	Public Class RadItemOwnerCollection
		Inherits ObjectModel.Collection(Of RadItem)
		Private ReadOnly _owner As RadElement
		Private ReadOnly _target As ToolStripItemCollection
		Public Sub New(owner As RadElement, target As ToolStripItemCollection)
			_owner = owner
			_target = target
		End Sub
		Public Sub AddRange(items As IEnumerable(Of RadItem))
			For Each i As RadItem In items
				Add(i)
			Next
		End Sub
		Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
			MyBase.InsertItem(index, item)
			item.Parent = _owner
			If _target IsNot Nothing AndAlso item.ToolStripItem IsNot Nothing Then _target.Insert(Math.Min(index, _target.Count), item.ToolStripItem)
		End Sub
		Protected Overrides Sub RemoveItem(index As Integer)
			Dim item As RadItem = Me(index)
			MyBase.RemoveItem(index)
			If _target IsNot Nothing AndAlso item.ToolStripItem IsNot Nothing Then _target.Remove(item.ToolStripItem)
		End Sub
		Protected Overrides Sub ClearItems()
			For Each item As RadItem In Me
				If _target IsNot Nothing AndAlso item.ToolStripItem IsNot Nothing Then _target.Remove(item.ToolStripItem)
			Next
			MyBase.ClearItems()
		End Sub
		Protected Overrides Sub SetItem(index As Integer, item As RadItem)
			RemoveItem(index)
			InsertItem(index, item)
		End Sub
	End Class

	''' <summary>A list that reports each change to its owner (Changed) and takes AddRange.</summary>
	Public Class RadCollection(Of T)
		Inherits ObjectModel.Collection(Of T)
		Friend Changed As Action
		Friend Added As Action(Of T)
		Public Sub AddRange(items As IEnumerable(Of T))
			For Each i As T In items
				Add(i)
			Next
		End Sub
		Protected Overrides Sub InsertItem(index As Integer, item As T)
			MyBase.InsertItem(index, item)
			Added?.Invoke(item)
			Changed?.Invoke()
		End Sub
		Protected Overrides Sub RemoveItem(index As Integer)
			MyBase.RemoveItem(index)
			Changed?.Invoke()
		End Sub
		Protected Overrides Sub ClearItems()
			MyBase.ClearItems()
			Changed?.Invoke()
		End Sub
		Protected Overrides Sub SetItem(index As Integer, item As T)
			MyBase.SetItem(index, item)
			Added?.Invoke(item)
			Changed?.Invoke()
		End Sub
	End Class

	Public Class ToolTipTextNeededEventArgs
		Inherits EventArgs
		Public Property ToolTipText As String
		Public Sub New(Optional text As String = "")
			ToolTipText = text
		End Sub
	End Class

	''' <summary>Shows a standard message box and returns the button the user pressed.</summary>
	Public NotInheritable Class RadMessageBox
		Private Sub New()
		End Sub
		Public Shared Function Show(owner As IWin32Window, text As String, Optional caption As String = "", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As RadMessageIcon = RadMessageIcon.None) As DialogResult
			Return MessageBox.Show(owner, text, caption, buttons, ToIcon(icon))
		End Function
		Public Shared Function Show(text As String, Optional caption As String = "", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As RadMessageIcon = RadMessageIcon.None) As DialogResult
			Return MessageBox.Show(text, caption, buttons, ToIcon(icon))
		End Function
		Private Shared Function ToIcon(icon As RadMessageIcon) As MessageBoxIcon
			Select Case icon
				Case RadMessageIcon.Info : Return MessageBoxIcon.Information
				Case RadMessageIcon.Question : Return MessageBoxIcon.Question
				Case RadMessageIcon.Exclamation : Return MessageBoxIcon.Exclamation
				Case RadMessageIcon.Error : Return MessageBoxIcon.Error
			End Select
			Return MessageBoxIcon.None
		End Function
	End Class

	''' <summary>
	''' Keeps the loaded themes by name (a package file registers its file name) and the theme the
	''' application uses.
	''' </summary>
	Public NotInheritable Class ThemeResolutionService
		Private Shared ReadOnly Themes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
		Private Sub New()
		End Sub
		Public Shared Property ApplicationThemeName As String = ""
		''' <summary>Reads a theme package and registers it; a missing file throws.</summary>
		Public Shared Function LoadPackageFile(fileName As String) As Boolean
			Dim content As String = IO.File.ReadAllText(fileName)
			RegisterTheme(IO.Path.GetFileNameWithoutExtension(fileName), content)
			Return True
		End Function
		Public Shared Sub RegisterTheme(themeName As String, Optional content As String = "")
			SyncLock Themes
				Themes(themeName) = content
			End SyncLock
		End Sub
		Public Shared Function GetAvailableThemes() As String()
			SyncLock Themes
				Return Themes.Keys.ToArray()
			End SyncLock
		End Function
	End Class
End Namespace

Namespace Telerik.WinControls.Enumerations
	Public Enum ToggleState
		Off
		[On]
		Indeterminate
	End Enum
	Public Enum SortStyle
		None
		Ascending
		Descending
	End Enum
End Namespace

Namespace Telerik.WinControls.Themes
	''' <summary>Dropping the theme component on a form registers its theme name.</summary>
	Public Class VisualStudio2022LightTheme
		Inherits Component
		Public ReadOnly Property ThemeName As String = "VisualStudio2022Light"
		Public Sub New()
			ThemeResolutionService.RegisterTheme(ThemeName)
		End Sub
	End Class
End Namespace

Namespace Telerik.WinControls.UI.Data
	Public Class PositionChangedEventArgs
		Inherits EventArgs
		Public ReadOnly Property Position As Integer
		Public Sub New(position As Integer)
			Me.Position = position
		End Sub
	End Class
End Namespace

Namespace Telerik.WinControls.UI
	Public Class StateChangedEventArgs
		Inherits EventArgs
		Public ReadOnly Property ToggleState As Enumerations.ToggleState
		Public Sub New(state As Enumerations.ToggleState)
			ToggleState = state
		End Sub
	End Class
	Public Delegate Sub StateChangedEventHandler(sender As Object, args As StateChangedEventArgs)
	Public Delegate Sub PositionChangedEventHandler(sender As Object, e As Data.PositionChangedEventArgs)

	Public Class RadForm
		Inherits Form
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public ReadOnly Property RootElement As New RootRadElement(Me)
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			SuspendLayout()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			ResumeLayout(False)
		End Sub
	End Class

	''' <summary>Position settings of a file dialog window.</summary>
	Public Class RadFileDialogForm
		Public Property StartPosition As FormStartPosition = FormStartPosition.CenterParent
	End Class

	''' <summary>Common part of the file and folder dialogs: runs a standard dialog.</summary>
	Public MustInherit Class RadFileDialogBase
		Inherits Component
		Public Property FileName As String = ""
		Public Property InitialDirectory As String = ""
		Public Property Filter As String = ""
		Public Property FilterIndex As Integer = 1
		Public Property DefaultExt As String = ""
		Public Property ShowHiddenFiles As Boolean
		Public Property ShowNetworkLocations As Boolean = True
		Public Property ExpandToCurrentDirectory As Boolean
		Protected ReadOnly DialogForm As New RadFileDialogForm
		Protected MustOverride Function CreateDialog() As CommonDialog
		Protected MustOverride Sub ReadBack(d As CommonDialog)
		Public Function ShowDialog(Optional owner As IWin32Window = Nothing) As DialogResult
			Using d As CommonDialog = CreateDialog()
				Dim fd = TryCast(d, FileDialog)
				If fd IsNot Nothing Then
					fd.FileName = FileName
					fd.InitialDirectory = InitialDirectory
					fd.Filter = Filter
					fd.FilterIndex = FilterIndex
					fd.DefaultExt = DefaultExt
				End If
				Dim r As DialogResult = If(owner Is Nothing, d.ShowDialog(), d.ShowDialog(owner))
				If r = DialogResult.OK Then ReadBack(d)
				Return r
			End Using
		End Function
	End Class

	Public Class RadOpenFileDialog
		Inherits RadFileDialogBase
		Public ReadOnly Property OpenFileDialogForm As RadFileDialogForm
			Get
				Return DialogForm
			End Get
		End Property
		Protected Overrides Function CreateDialog() As CommonDialog
			Return New OpenFileDialog()
		End Function
		Protected Overrides Sub ReadBack(d As CommonDialog)
			With DirectCast(d, OpenFileDialog)
				FileName = .FileName
				FilterIndex = .FilterIndex
			End With
		End Sub
	End Class

	Public Class RadSaveFileDialog
		Inherits RadFileDialogBase
		Public ReadOnly Property SaveFileDialogForm As RadFileDialogForm
			Get
				Return DialogForm
			End Get
		End Property
		Protected Overrides Function CreateDialog() As CommonDialog
			Return New SaveFileDialog()
		End Function
		Protected Overrides Sub ReadBack(d As CommonDialog)
			FileName = DirectCast(d, SaveFileDialog).FileName
			FilterIndex = DirectCast(d, SaveFileDialog).FilterIndex
		End Sub
	End Class

	''' <summary>Folder picker; the chosen folder is returned in FileName.</summary>
	Public Class RadOpenFolderDialog
		Inherits RadFileDialogBase
		Public ReadOnly Property OpenFolderDialogForm As RadFileDialogForm
			Get
				Return DialogForm
			End Get
		End Property
		Protected Overrides Function CreateDialog() As CommonDialog
			Return New FolderBrowserDialog With {.SelectedPath = If(InitialDirectory <> "", InitialDirectory, FileName)}
		End Function
		Protected Overrides Sub ReadBack(d As CommonDialog)
			FileName = DirectCast(d, FolderBrowserDialog).SelectedPath
		End Sub
	End Class
End Namespace
