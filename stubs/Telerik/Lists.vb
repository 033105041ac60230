' Stand-in for Telerik UI for WinForms (lists): list items and their collections, drop-down list,
' checked drop-down list, list control and list view, built on ComboBox and ListBox.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI
	Public Enum SuggestMode
		StartsWith
		Contains
	End Enum
	Public Enum ScrollState
		AutoHide
		AlwaysHide
	End Enum

	''' <summary>An entry of a drop-down or list; the list shows its Text.</summary>
	Public Class RadListDataItem
		Public Property Text As String = ""
		Public Property Value As Object
		Public Property Tag As Object
		Public Property Enabled As Boolean = True
		Public Property DataBoundItem As Object
		Friend Owner As Object
		Public Sub New()
		End Sub
		Public Sub New(text As String, Optional value As Object = Nothing)
			Me.Text = If(text, "")
			Me.Value = value
		End Sub
		Public Overrides Function ToString() As String
			Return Text
		End Function
	End Class

	Public Class RadCheckedListDataItem
		Inherits RadListDataItem
		Private _checked As Boolean
		Public Sub New()
		End Sub
		Public Sub New(text As String, Optional isChecked As Boolean = False)
			MyBase.New(text)
			_checked = isChecked
		End Sub
		Public Property Checked As Boolean
			Get
				Return _checked
			End Get
			Set(value As Boolean)
				If value = _checked Then Return
				_checked = value
				TryCast(Owner, RadCheckedDropDownList)?.OnItemCheckedChanged(Me)
			End Set
		End Property
	End Class

	Public Class ListViewDataItem
		Public Property Text As String = ""
		Public Property Tag As Object
		Public Sub New()
		End Sub
		Public Sub New(text As String)
			Me.Text = If(text, "")
		End Sub
		Public Overrides Function ToString() As String
			Return Text
		End Function
	End Class

	''' <summary>
	''' Items of a list control. Each change is made on the control's own item list too (by
	''' object, so a sorted control keeps its order).
	''' </summary>
	Public Class ListItemCollection(Of T As Class)
		Inherits ObjectModel.Collection(Of T)
		Private ReadOnly _target As IList
		Private ReadOnly _owner As Object
		Friend ItemRemoved As Action(Of T)
		Public Sub New(target As IList, Optional owner As Object = Nothing)
			_target = target
			_owner = owner
		End Sub
		Protected ReadOnly Property Owner As Object
			Get
				Return _owner
			End Get
		End Property
		Public Sub AddRange(items As IEnumerable(Of T))
			For Each i As T In items
				Add(i)
			Next
		End Sub
		Protected Overrides Sub InsertItem(index As Integer, item As T)
			MyBase.InsertItem(index, item)
			Dim d = TryCast(item, RadListDataItem)
			If d IsNot Nothing Then d.Owner = _owner
			_target.Insert(Math.Min(index, _target.Count), item)
		End Sub
		Protected Overrides Sub RemoveItem(index As Integer)
			Dim item As T = Me(index)
			MyBase.RemoveItem(index)
			_target.Remove(item)
			ItemRemoved?.Invoke(item)
		End Sub
		Protected Overrides Sub ClearItems()
			MyBase.ClearItems()
			_target.Clear()
		End Sub
		Protected Overrides Sub SetItem(index As Integer, item As T)
			RemoveItem(index)
			InsertItem(index, item)
		End Sub
	End Class

	Public Class RadListDataItemCollection
		Inherits ListItemCollection(Of RadListDataItem)
		Public Sub New(target As IList, Optional owner As Object = Nothing)
			MyBase.New(target, owner)
		End Sub
		Public Overloads Function Add(text As String) As RadListDataItem
			Dim item As RadListDataItem = If(TypeOf Owner Is RadCheckedDropDownList, New RadCheckedListDataItem(text), New RadListDataItem(text))
			Add(item)
			Return item
		End Function
	End Class

	Public Class ListViewDataItemCollection
		Inherits ListItemCollection(Of ListViewDataItem)
		Public Sub New(target As IList)
			MyBase.New(target)
		End Sub
		Public Overloads Function Add(text As String) As ListViewDataItem
			Dim item As New ListViewDataItem(text)
			Add(item)
			Return item
		End Function
	End Class

	Public Class AutoCompleteSuggestHelper
		Public Property SuggestMode As SuggestMode
	End Class

	''' <summary>
	''' The list part of a drop-down: its items, selection, style and sort order, kept on the
	''' ComboBox that shows them.
	''' </summary>
	Public Class RadDropDownListElement
		Inherits RadElement
		Implements ISupportInitialize
		Private ReadOnly _combo As ComboBox
		Public ReadOnly Property Items As RadListDataItemCollection
		Public ReadOnly Property AutoCompleteSuggest As New AutoCompleteSuggestHelper
		Public Sub New(combo As ComboBox)
			_combo = combo
			Items = New RadListDataItemCollection(combo.Items, combo)
		End Sub
		Public Property DropDownStyle As RadDropDownStyle
			Get
				Return If(_combo.DropDownStyle = ComboBoxStyle.DropDownList, RadDropDownStyle.DropDownList, RadDropDownStyle.DropDown)
			End Get
			Set(value As RadDropDownStyle)
				_combo.DropDownStyle = If(value = RadDropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
			End Set
		End Property
		Public Property SortStyle As SortStyle
			Get
				Return If(_combo.Sorted, SortStyle.Ascending, SortStyle.None)
			End Get
			Set(value As SortStyle)
				_combo.Sorted = (value <> SortStyle.None)
			End Set
		End Property
		''' <summary>The selected position; a position past the last item selects nothing.</summary>
		Public Property SelectedIndex As Integer
			Get
				Return _combo.SelectedIndex
			End Get
			Set(value As Integer)
				_combo.SelectedIndex = If(value < _combo.Items.Count, value, -1)
			End Set
		End Property
		Public Property SelectedItem As RadListDataItem
			Get
				Return TryCast(_combo.SelectedItem, RadListDataItem)
			End Get
			Set(value As RadListDataItem)
				_combo.SelectedItem = value
			End Set
		End Property
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			_combo.BeginUpdate()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			_combo.EndUpdate()
		End Sub
	End Class

	''' <summary>The visual of a list entry while its text is formatted.</summary>
	Public Class RadListVisualItem
		Inherits VisualElement
		Public ReadOnly Property Data As RadListDataItem
		Public Sub New(data As RadListDataItem, text As String)
			Me.Data = data
			Me.Text = text
		End Sub
	End Class
	Public Class VisualItemFormattingEventArgs
		Inherits EventArgs
		Public ReadOnly Property VisualItem As RadListVisualItem
		Public Sub New(item As RadListVisualItem)
			VisualItem = item
		End Sub
	End Class
	Public Delegate Sub VisualListItemFormattingEventHandler(sender As Object, args As VisualItemFormattingEventArgs)

	''' <summary>Drop-down list: a ComboBox whose items are RadListDataItems.</summary>
	Public Class RadDropDownList
		Inherits ComboBox
		Implements ISupportInitialize
		Private ReadOnly _root As New RootRadElement(Me)
		Public Property ThemeName As String
		Public Property [ReadOnly] As Boolean
		Public Property DropDownMinSize As Size
		Public Property DropDownAnimationEnabled As Boolean
		Public Property ShowItemToolTips As Boolean
		Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler
		Public Event VisualListItemFormatting As VisualListItemFormattingEventHandler
		Public Sub New()
			FormattingEnabled = True
			DropDownListElement = New RadDropDownListElement(Me) With {.Parent = _root}
			_root.Children.Add(DropDownListElement)
		End Sub
		Public ReadOnly Property DropDownListElement As RadDropDownListElement
		Public Function GetChildAt(index As Integer) As RadElement
			Return _root.GetChildAt(index)
		End Function
		Public Shadows ReadOnly Property Items As RadListDataItemCollection
			Get
				Return DropDownListElement.Items
			End Get
		End Property
		Public Shadows Property SelectedItem As RadListDataItem
			Get
				Return DropDownListElement.SelectedItem
			End Get
			Set(value As RadListDataItem)
				DropDownListElement.SelectedItem = value
			End Set
		End Property
		Public Shadows Property DropDownStyle As RadDropDownStyle
			Get
				Return DropDownListElement.DropDownStyle
			End Get
			Set(value As RadDropDownStyle)
				DropDownListElement.DropDownStyle = value
			End Set
		End Property
		Public Shadows Property SelectedIndex As Integer
			Get
				Return DropDownListElement.SelectedIndex
			End Get
			Set(value As Integer)
				DropDownListElement.SelectedIndex = value
			End Set
		End Property
		Public Property SortStyle As SortStyle
			Get
				Return DropDownListElement.SortStyle
			End Get
			Set(value As SortStyle)
				DropDownListElement.SortStyle = value
			End Set
		End Property
		Public Property DefaultItemsCountInDropDown As Integer
			Get
				Return MaxDropDownItems
			End Get
			Set(value As Integer)
				MaxDropDownItems = Math.Max(1, Math.Min(100, value))
			End Set
		End Property
		Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			RaiseEvent SelectedIndexChanged(Me, New Data.PositionChangedEventArgs(SelectedIndex))
		End Sub
		Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
			If [ReadOnly] Then e.Handled = True
			MyBase.OnKeyPress(e)
		End Sub
		''' <summary>Each entry's text passes through VisualListItemFormatting before it is shown.</summary>
		Protected Overrides Sub OnFormat(e As ListControlConvertEventArgs)
			MyBase.OnFormat(e)
			Dim item = TryCast(e.ListItem, RadListDataItem)
			If item Is Nothing Then Return
			Dim visual As New RadListVisualItem(item, item.Text)
			RaiseEvent VisualListItemFormatting(Me, New VisualItemFormattingEventArgs(visual))
			e.Value = visual.Text
		End Sub
		Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
			BeginUpdate()
		End Sub
		Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
			EndUpdate()
		End Sub
	End Class

	Public Class RadCheckedListDataItemEventArgs
		Inherits EventArgs
		Public ReadOnly Property Item As RadCheckedListDataItem
		Public Sub New(item As RadCheckedListDataItem)
			Me.Item = item
		End Sub
	End Class
	Public Delegate Sub RadCheckedListDataItemEventHandler(sender As Object, e As RadCheckedListDataItemEventArgs)

	''' <summary>
	''' Drop-down whose entries are checked and unchecked by picking them. The text lists the
	''' checked entries, each followed by ";"; setting the text checks the entries it names.
	''' </summary>
	Public Class RadCheckedDropDownList
		Inherits ComboBox
		Implements ISupportInitialize
		Private _syncing As Boolean
		Public Property ThemeName As String
		Public Event ItemCheckedChanged As RadCheckedListDataItemEventHandler
		Public Sub New()
			Items = New RadListDataItemCollection(MyBase.Items, Me)
		End Sub
		Public Shadows ReadOnly Property Items As RadListDataItemCollection
		Private ReadOnly Property CheckedItems As IList(Of RadCheckedListDataItem)
			Get
				Return Items.OfType(Of RadCheckedListDataItem).Where(Function(i) i.Checked).ToList()
			End Get
		End Property
		Public Overrides Property Text As String
			Get
				Return MyBase.Text
			End Get
			Set(value As String)
				MyBase.Text = value
				If _syncing Then Return
				_syncing = True
				Dim names = If(value, "").Split(";"c).Select(Function(s) s.Trim()).ToList()
				For Each i In Items.OfType(Of RadCheckedListDataItem)()
					i.Checked = names.Contains(i.Text, StringComparer.OrdinalIgnoreCase)
				Next
				_syncing = False
			End Set
		End Property
		Friend Sub OnItemCheckedChanged(item As RadCheckedListDataItem)
			RaiseEvent ItemCheckedChanged(Me, New RadCheckedListDataItemEventArgs(item))
			If Not _syncing Then
				_syncing = True
				MyBase.Text = String.Concat(CheckedItems.Select(Function(i) i.Text & ";"))
				_syncing = False
			End If
		End Sub
		Protected Overrides Sub OnSelectionChangeCommitted(e As EventArgs)
			MyBase.OnSelectionChangeCommitted(e)
			Dim item = TryCast(MyBase.SelectedItem, RadCheckedListDataItem)
			If item Is Nothing Then Return
			item.Checked = Not item.Checked
			Dim shown As String = String.Concat(CheckedItems.Select(Function(i) i.Text & ";"))
			If IsHandleCreated Then BeginInvoke(Sub()
													SelectedIndex = -1
													MyBase.Text = shown
												End Sub)
		End Sub
		Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
			BeginUpdate()
		End Sub
		Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
			EndUpdate()
		End Sub
	End Class

	''' <summary>List box of RadListDataItems, or of bound rows (DataSource/DisplayMember/ValueMember).</summary>
	Public Class RadListControl
		Inherits ListBox
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler
		Public Sub New()
			Items = New RadListDataItemCollection(MyBase.Items, Me)
		End Sub
		''' <summary>The selected position; a position past the last item selects nothing.</summary>
		Public Overrides Property SelectedIndex As Integer
			Get
				Return MyBase.SelectedIndex
			End Get
			Set(value As Integer)
				MyBase.SelectedIndex = If(value < MyBase.Items.Count, value, -1)
			End Set
		End Property
		Public Shadows ReadOnly Property Items As RadListDataItemCollection
		''' <summary>The selected entry; a bound row comes back with its display text and value.</summary>
		Public Shadows Property SelectedItem As RadListDataItem
			Get
				Dim o As Object = MyBase.SelectedItem
				If o Is Nothing OrElse TypeOf o Is RadListDataItem Then Return o
				Return New RadListDataItem(GetItemText(o), If(ValueMember <> "", SelectedValue, o)) With {.DataBoundItem = o}
			End Get
			Set(value As RadListDataItem)
				If value Is Nothing Then
					SelectedIndex = -1
				ElseIf value.DataBoundItem IsNot Nothing Then
					MyBase.SelectedItem = value.DataBoundItem
				Else
					MyBase.SelectedItem = value
				End If
			End Set
		End Property
		Public Property SortStyle As SortStyle
			Get
				Return If(Sorted, SortStyle.Ascending, SortStyle.None)
			End Get
			Set(value As SortStyle)
				If DataSource Is Nothing Then Sorted = (value <> SortStyle.None)
			End Set
		End Property
		Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			RaiseEvent SelectedIndexChanged(Me, New Data.PositionChangedEventArgs(SelectedIndex))
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			BeginUpdate()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			EndUpdate()
		End Sub
	End Class

	Public Class ListViewItemEventArgs
		Inherits EventArgs
		Public ReadOnly Property Item As ListViewDataItem
		Public Sub New(item As ListViewDataItem)
			Me.Item = item
		End Sub
	End Class
	Public Delegate Sub ListViewItemEventHandler(sender As Object, e As ListViewItemEventArgs)

	''' <summary>
	''' List view of ListViewDataItems. With AllowRemove the Delete key removes the selected entry,
	''' which raises ItemRemoved.
	''' </summary>
	Public Class RadListView
		Inherits ListBox
		Implements ISupportInitialize
		Public Property ThemeName As String
		Public Property AllowEdit As Boolean
		Public Property AllowRemove As Boolean
		Public Property AllowColumnReorder As Boolean
		Public Property AllowColumnResize As Boolean
		Public Property GroupItemSize As Size
		Public Event SelectedItemChanged As EventHandler
		Public Event ItemRemoved As ListViewItemEventHandler
		Public Sub New()
			Items = New ListViewDataItemCollection(MyBase.Items) With {.ItemRemoved = Sub(i) RaiseEvent ItemRemoved(Me, New ListViewItemEventArgs(i))}
		End Sub
		''' <summary>The selected position; a position past the last item selects nothing.</summary>
		Public Overrides Property SelectedIndex As Integer
			Get
				Return MyBase.SelectedIndex
			End Get
			Set(value As Integer)
				MyBase.SelectedIndex = If(value < MyBase.Items.Count, value, -1)
			End Set
		End Property
		Public Shadows ReadOnly Property Items As ListViewDataItemCollection
		Public Shadows Property SelectedItem As ListViewDataItem
			Get
				Return TryCast(MyBase.SelectedItem, ListViewDataItem)
			End Get
			Set(value As ListViewDataItem)
				MyBase.SelectedItem = value
			End Set
		End Property
		Public Shadows ReadOnly Property SelectedItems As IList(Of ListViewDataItem)
			Get
				Return MyBase.SelectedItems.OfType(Of ListViewDataItem).ToList()
			End Get
		End Property
		Public Property ItemSize As Size
			Get
				Return New Size(Width, ItemHeight)
			End Get
			Set(value As Size)
				If value.Height > 0 Then ItemHeight = Math.Min(255, value.Height)
			End Set
		End Property
		Public Property HorizontalScrollState As ScrollState
			Get
				Return If(HorizontalScrollbar, ScrollState.AutoHide, ScrollState.AlwaysHide)
			End Get
			Set(value As ScrollState)
				HorizontalScrollbar = (value <> ScrollState.AlwaysHide)
			End Set
		End Property
		Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
			MyBase.OnSelectedIndexChanged(e)
			RaiseEvent SelectedItemChanged(Me, e)
		End Sub
		Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
			MyBase.OnKeyDown(e)
			If AllowRemove AndAlso e.KeyCode = Keys.Delete AndAlso SelectedItem IsNot Nothing Then Items.Remove(SelectedItem)
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			BeginUpdate()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			EndUpdate()
		End Sub
	End Class
End Namespace
