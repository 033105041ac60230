' Stand-in for Telerik UI for WinForms (grid): RadGridView on a DataGridView, with its columns,
' rows, sort and filter descriptors, paging, layout save/load, cell and row events, and CSV export.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Telerik.WinControls.Data

Namespace Telerik.WinControls.Data
	Public Enum FilterOperator
		None
		IsEqualTo
		IsNotEqualTo
		Contains
	End Enum

	Public Class SortDescriptor
		Public Property PropertyName As String
		Public Property Direction As ListSortDirection = ListSortDirection.Ascending
	End Class

	''' <summary>Keeps the rows whose value in PropertyName passes Operator with Value.</summary>
	Public Class FilterDescriptor
		Public Property PropertyName As String
		Public Property [Operator] As FilterOperator = FilterOperator.IsEqualTo
		Public Property Value As Object
		Public Property IsFilterEditor As Boolean
		''' <summary>Compares two cell values as numbers when both are numbers, else as text (empty first).</summary>
		Public Shared Function CompareValues(v1 As Object, v2 As Object) As Integer
			Dim a As String = If(v1 Is Nothing OrElse IsDBNull(v1), "", v1.ToString())
			Dim b As String = If(v2 Is Nothing OrElse IsDBNull(v2), "", v2.ToString())
			Dim x, y As Double
			Return If(Double.TryParse(a, x) AndAlso Double.TryParse(b, y), x.CompareTo(y), String.Compare(a, b, StringComparison.OrdinalIgnoreCase))
		End Function
		Public Function Matches(cellValue As Object) As Boolean
			Dim c As Integer = CompareValues(cellValue, Value)
			Select Case [Operator]
				Case FilterOperator.IsEqualTo : Return c = 0
				Case FilterOperator.IsNotEqualTo : Return c <> 0
				Case FilterOperator.Contains : Return If(cellValue, "").ToString().IndexOf(If(Value, "").ToString(), StringComparison.OrdinalIgnoreCase) >= 0
			End Select
			Return True
		End Function
	End Class
End Namespace

Namespace Telerik.WinControls.UI
	Public Enum GridViewAutoSizeColumnsMode
		None
		Fill
	End Enum
	Public Enum GridViewSelectionMode
		FullRowSelect
		CellSelect
	End Enum
	Public Enum SystemRowPosition
		Top
		Bottom
	End Enum
	Public Enum RadSortOrder
		None
		Ascending
		Descending
	End Enum
	Public Enum ItemScrollerScrollModes
		Discrete
		Smooth
		Deferred
	End Enum

	Public Class LightVisualElement
		Inherits VisualElement
		Public Shared ReadOnly GradientStyleProperty As New RadProperty("GradientStyle")
		Public Shared ReadOnly DrawFillProperty As New RadProperty("DrawFill")
		Public Property GradientStyle As GradientStyles
			Get
				Return GetValue("GradientStyle", GradientStyles.Linear)
			End Get
			Set(value As GradientStyles)
				SetValue("GradientStyle", value)
			End Set
		End Property
		Public Property DrawFill As Boolean
			Get
				Return GetValue("DrawFill", False)
			End Get
			Set(value As Boolean)
				SetValue("DrawFill", value)
			End Set
		End Property
	End Class

	''' <summary>The visual of a row while it is formatted; a filled BackColor colours the row.</summary>
	Public Class GridRowElement
		Inherits LightVisualElement
		Public ReadOnly Property RowInfo As GridViewRowInfo
		Public Sub New(row As GridViewRowInfo)
			RowInfo = row
		End Sub
	End Class
	Public Class GridCellElement
		Inherits LightVisualElement
		Public ReadOnly Property ColumnInfo As GridViewColumn
		Public ReadOnly Property RowInfo As GridViewRowInfo
		Public Sub New(column As GridViewColumn, row As GridViewRowInfo)
			ColumnInfo = column
			RowInfo = row
		End Sub
	End Class
	Public Class GridHeaderCellElement
		Inherits GridCellElement
		Public Sub New(column As GridViewColumn)
			MyBase.New(column, Nothing)
		End Sub
	End Class
	Public Class GridDataCellElement
		Inherits GridCellElement
		Public Sub New(column As GridViewColumn, row As GridViewRowInfo)
			MyBase.New(column, row)
		End Sub
	End Class

	Public Class RowFormattingEventArgs
		Inherits EventArgs
		Public ReadOnly Property RowElement As GridRowElement
		Public Sub New(element As GridRowElement)
			RowElement = element
		End Sub
	End Class
	Public Delegate Sub RowFormattingEventHandler(sender As Object, e As RowFormattingEventArgs)

	Public Class GridViewCellEventArgs
		Inherits EventArgs
		Public ReadOnly Property Row As GridViewRowInfo
		Public ReadOnly Property Column As GridViewColumn
		Public ReadOnly Property Value As Object
		Public Sub New(row As GridViewRowInfo, column As GridViewColumn, value As Object)
			Me.Row = row
			Me.Column = column
			Me.Value = value
		End Sub
	End Class
	Public Delegate Sub GridViewCellEventHandler(sender As Object, e As GridViewCellEventArgs)
	Public Delegate Sub ToolTipTextNeededEventHandler(sender As Object, e As ToolTipTextNeededEventArgs)

	''' <summary>A grid column. Its cell kind comes from the subclass (text, image, check box, date).</summary>
	Public Class GridViewColumn
		Inherits DataGridViewColumn
		Private _filter As FilterDescriptor
		Public Property AllowFiltering As Boolean = True
		Public Property AllowGroup As Boolean = True
		Public Property AllowHide As Boolean = True
		Public Property AllowReorder As Boolean = True
		Public Property EnableExpressionEditor As Boolean
		Public Property VisibleInColumnChooser As Boolean = True
		Public Property StretchVertically As Boolean
		Public Property HeaderImage As Image
		Public Property MaxWidth As Integer
		Public Property SortOrder As RadSortOrder
		Public Sub New(cell As DataGridViewCell)
			MyBase.New(cell)
			SortMode = DataGridViewColumnSortMode.Automatic
		End Sub
		Public Property FieldName As String
			Get
				Return DataPropertyName
			End Get
			Set(value As String)
				DataPropertyName = value
			End Set
		End Property
		Public Property IsVisible As Boolean
			Get
				Return Visible
			End Get
			Set(value As Boolean)
				Visible = value
			End Set
		End Property
		Public Property MinWidth As Integer
			Get
				Return MinimumWidth
			End Get
			Set(value As Integer)
				MinimumWidth = Math.Max(2, value)
			End Set
		End Property
		''' <summary>Width; it also sets the column's share of the grid in Fill mode.</summary>
		Public Shadows Property Width As Integer
			Get
				Return MyBase.Width
			End Get
			Set(value As Integer)
				MyBase.Width = value
				FillWeight = Math.Max(1, Math.Min(2000, value))
			End Set
		End Property
		Public Property AllowResize As Boolean
			Get
				Return Resizable <> DataGridViewTriState.False
			End Get
			Set(value As Boolean)
				Resizable = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
			End Set
		End Property
		Public Property DataType As Type
			Get
				Return ValueType
			End Get
			Set(value As Type)
				ValueType = value
			End Set
		End Property
		Public Property TextAlignment As ContentAlignment
			Get
				Return CType(CInt(DefaultCellStyle.Alignment), ContentAlignment)
			End Get
			Set(value As ContentAlignment)
				DefaultCellStyle.Alignment = CType(CInt(value), DataGridViewContentAlignment)
			End Set
		End Property
		''' <summary>The column's filter; setting it replaces the column's filter in the grid.</summary>
		Public Property FilterDescriptor As FilterDescriptor
			Get
				Return _filter
			End Get
			Set(value As FilterDescriptor)
				Dim grid = TryCast(DataGridView, RadGridView)
				If grid IsNot Nothing Then
					grid.BeginUpdate()
					For Each f In grid.FilterDescriptors.Where(Function(d) d Is _filter OrElse (d IsNot value AndAlso String.Equals(d.PropertyName, Name, StringComparison.OrdinalIgnoreCase))).ToList()
						grid.FilterDescriptors.Remove(f)
					Next
				End If
				_filter = value
				If value IsNot Nothing Then
					value.PropertyName = Name
					If grid IsNot Nothing AndAlso Not grid.FilterDescriptors.Contains(value) Then grid.FilterDescriptors.Add(value)
				End If
				grid?.EndUpdate()
			End Set
		End Property
		''' <summary>Sizes the column to its content; in Fill mode the content width becomes its share.</summary>
		Public Sub BestFit()
			If DataGridView Is Nothing OrElse Not Visible Then Return
			Dim w As Integer = GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
			If MaxWidth > 0 Then w = Math.Min(MaxWidth, w)
			If InheritedAutoSizeMode = DataGridViewAutoSizeColumnMode.Fill Then FillWeight = Math.Max(1, Math.Min(2000, w)) Else MyBase.Width = Math.Max(MinimumWidth, w)
		End Sub
	End Class

	Public Class GridViewDataColumn
		Inherits GridViewColumn
		Public Sub New()
			MyBase.New(New DataGridViewTextBoxCell())
		End Sub
		Protected Sub New(cell As DataGridViewCell)
			MyBase.New(cell)
		End Sub
	End Class

	Public Class GridViewTextBoxColumn
		Inherits GridViewDataColumn
	End Class

	Public Class GridViewDateTimeColumn
		Inherits GridViewDataColumn
		Public Sub New()
			ValueType = GetType(Date)
		End Sub
	End Class

	Public Class GridViewCheckBoxColumn
		Inherits GridViewDataColumn
		Public Sub New()
			MyBase.New(New DataGridViewCheckBoxCell())
			ValueType = GetType(Boolean)
		End Sub
	End Class

	Public Class GridViewImageColumn
		Inherits GridViewDataColumn
		Public Sub New()
			MyBase.New(New GridImageCell())
			DefaultCellStyle.NullValue = Nothing
			SortMode = DataGridViewColumnSortMode.NotSortable
		End Sub
		Public Property ImageLayout As ImageLayout
			Get
				Dim l = DirectCast(CellTemplate, DataGridViewImageCell).ImageLayout
				Return If(l = DataGridViewImageCellLayout.Zoom, ImageLayout.Zoom, If(l = DataGridViewImageCellLayout.Stretch, ImageLayout.Stretch, ImageLayout.Center))
			End Get
			Set(value As ImageLayout)
				DirectCast(CellTemplate, DataGridViewImageCell).ImageLayout = If(value = ImageLayout.Zoom, DataGridViewImageCellLayout.Zoom, If(value = ImageLayout.Stretch, DataGridViewImageCellLayout.Stretch, DataGridViewImageCellLayout.Normal))
			End Set
		End Property
	End Class

	''' <summary>Image cell that shows nothing for an empty value.</summary>
	Friend Class GridImageCell
		Inherits DataGridViewImageCell
		Private Shared ReadOnly Blank As New Bitmap(1, 1)
		Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
			If value Is Nothing OrElse IsDBNull(value) Then Return Blank
			Return MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
		End Function
	End Class

	''' <summary>The grid's columns, found by index or name (or field or header text), ignoring case.</summary>
	Public Class GridViewColumnCollection
		Implements IEnumerable(Of GridViewDataColumn)
		Private ReadOnly _grid As RadGridView
		Friend Sub New(grid As RadGridView)
			_grid = grid
		End Sub
		Private ReadOnly Property Base As DataGridViewColumnCollection
			Get
				Return _grid.BaseColumns
			End Get
		End Property
		Public ReadOnly Property Count As Integer
			Get
				Return Base.Count
			End Get
		End Property
		Default Public ReadOnly Property Item(index As Integer) As GridViewDataColumn
			Get
				Return TryCast(Base(index), GridViewDataColumn)
			End Get
		End Property
		Default Public ReadOnly Property Item(name As String) As GridViewDataColumn
			Get
				Dim c As DataGridViewColumn = If(Base(name), Base.Cast(Of DataGridViewColumn).FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(x.DataPropertyName, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(x.HeaderText, name, StringComparison.OrdinalIgnoreCase)))
				Return TryCast(c, GridViewDataColumn)
			End Get
		End Property
		Public Sub AddRange(ParamArray columns As GridViewColumn())
			Base.AddRange(columns)
		End Sub
		Public Function GetEnumerator() As IEnumerator(Of GridViewDataColumn) Implements IEnumerable(Of GridViewDataColumn).GetEnumerator
			Return Base.OfType(Of GridViewDataColumn)().ToList().GetEnumerator()
		End Function
		Private Function GetNonGenericEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
			Return GetEnumerator()
		End Function
	End Class

	''' <summary>A row's cells, found by index or column name.</summary>
	Public Class GridViewCellInfoCollection
		Private ReadOnly _row As GridViewRowInfo
		Friend Sub New(row As GridViewRowInfo)
			_row = row
		End Sub
		Public ReadOnly Property Count As Integer
			Get
				Return _row.BaseCells.Count
			End Get
		End Property
		Default Public ReadOnly Property Item(index As Integer) As DataGridViewCell
			Get
				Return _row.BaseCells(index)
			End Get
		End Property
		Default Public ReadOnly Property Item(name As String) As DataGridViewCell
			Get
				Dim grid As DataGridView = If(_row.DataGridView, _row.Grid)
				Dim col As DataGridViewColumn = grid?.Columns(name)
				If col Is Nothing AndAlso TypeOf grid Is RadGridView Then col = DirectCast(grid, RadGridView).Columns(name)
				Return If(col Is Nothing OrElse col.Index >= _row.BaseCells.Count, Nothing, _row.BaseCells(col.Index))
			End Get
		End Property
	End Class

	''' <summary>A grid row. Rows made for a grid before they are added get their cells from it.</summary>
	Public Class GridViewRowInfo
		Inherits DataGridViewRow
		Friend Grid As RadGridView
		Public Sub New()
		End Sub
		Public Sub New(view As GridViewInfo)
			Grid = view.Grid
			CreateCells(view.Grid)
		End Sub
		Friend ReadOnly Property BaseCells As DataGridViewCellCollection
			Get
				Return MyBase.Cells
			End Get
		End Property
		Public Shadows ReadOnly Property Cells As GridViewCellInfoCollection
			Get
				Return New GridViewCellInfoCollection(Me)
			End Get
		End Property
	End Class

	Public Class GridViewDataRowInfo
		Inherits GridViewRowInfo
		Public Sub New()
		End Sub
		Public Sub New(view As GridViewInfo)
			MyBase.New(view)
		End Sub
	End Class

	''' <summary>
	''' The grid's rows. A row added from values holds them before it is added, as in Telerik's grid,
	''' so that the handlers its add raises (the first row becomes the current one) read them.
	''' </summary>
	Friend Class GridViewRowCollection
		Inherits DataGridViewRowCollection
		Public Sub New(grid As DataGridView)
			MyBase.New(grid)
		End Sub
		Public Overrides Function Add(ParamArray values() As Object) As Integer
			Dim row = DirectCast(DataGridView.RowTemplate.Clone(), DataGridViewRow)
			row.CreateCells(DataGridView, values)
			Return Add(row)
		End Function
	End Class

	Public Class GridViewInfo
		Public ReadOnly Property Grid As RadGridView
		Friend Sub New(grid As RadGridView)
			Me.Grid = grid
		End Sub
	End Class

	Public Class TableViewDefinition
	End Class

	''' <summary>Settings of the grid's main template, applied to the DataGridView.</summary>
	Public Class GridViewTemplate
		Implements ISupportInitialize
		Private ReadOnly _grid As RadGridView
		Friend Sub New(grid As RadGridView)
			_grid = grid
		End Sub
		Public Property ViewDefinition As TableViewDefinition
		Public Property AddNewRowPosition As SystemRowPosition = SystemRowPosition.Top
		Public Property AllowCellContextMenu As Boolean = True
		Public Property AllowColumnChooser As Boolean = True
		Public Property AllowColumnHeaderContextMenu As Boolean = True
		Public Property AllowDragToGroup As Boolean = True
		Public Property AllowRowHeaderContextMenu As Boolean = True
		Public Property AllowRowReorder As Boolean
		Public Property AllowSearchRow As Boolean
		Public Property EnableGrouping As Boolean = True
		Public Property EnableFiltering As Boolean
		Public Property EnableCustomFiltering As Boolean
		Public Property ShowFilteringRow As Boolean = True
		Public ReadOnly Property Columns As GridViewColumnCollection
			Get
				Return _grid.Columns
			End Get
		End Property
		Public ReadOnly Property SortDescriptors As RadCollection(Of SortDescriptor)
			Get
				Return _grid.SortDescriptors
			End Get
		End Property
		Public Property AllowAddNewRow As Boolean
			Get
				Return _grid.AllowUserToAddRows
			End Get
			Set(value As Boolean)
				_grid.AllowUserToAddRows = value
			End Set
		End Property
		Public Property AllowDeleteRow As Boolean
			Get
				Return _grid.AllowUserToDeleteRows
			End Get
			Set(value As Boolean)
				_grid.AllowUserToDeleteRows = value
			End Set
		End Property
		Public Property AllowEditRow As Boolean
			Get
				Return Not _grid.ReadOnly
			End Get
			Set(value As Boolean)
				_grid.ReadOnly = Not value
			End Set
		End Property
		Public Property AllowColumnReorder As Boolean
			Get
				Return _grid.AllowUserToOrderColumns
			End Get
			Set(value As Boolean)
				_grid.AllowUserToOrderColumns = value
			End Set
		End Property
		Public Property AllowColumnResize As Boolean
			Get
				Return _grid.AllowUserToResizeColumns
			End Get
			Set(value As Boolean)
				_grid.AllowUserToResizeColumns = value
			End Set
		End Property
		Public Property AllowRowResize As Boolean
			Get
				Return _grid.AllowUserToResizeRows
			End Get
			Set(value As Boolean)
				_grid.AllowUserToResizeRows = value
			End Set
		End Property
		Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
			Get
				Return If(_grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.None)
			End Get
			Set(value As GridViewAutoSizeColumnsMode)
				_grid.AutoSizeColumnsMode = If(value = GridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
			End Set
		End Property
		Public Property EnableAlternatingRowColor As Boolean
			Get
				Return Not _grid.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
			End Get
			Set(value As Boolean)
				_grid.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.FromArgb(240, 244, 250), Color.Empty)
			End Set
		End Property
		Public Property EnablePaging As Boolean
			Get
				Return _grid.EnablePaging
			End Get
			Set(value As Boolean)
				_grid.EnablePaging = value
			End Set
		End Property
		Public Property PageSize As Integer
			Get
				Return _grid.PageSize
			End Get
			Set(value As Integer)
				_grid.PageSize = value
			End Set
		End Property
		Public Property MultiSelect As Boolean
			Get
				Return _grid.MultiSelect
			End Get
			Set(value As Boolean)
				_grid.MultiSelect = value
			End Set
		End Property
		Public Property SelectionMode As GridViewSelectionMode
			Get
				Return If(_grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect, GridViewSelectionMode.FullRowSelect, GridViewSelectionMode.CellSelect)
			End Get
			Set(value As GridViewSelectionMode)
				_grid.SelectionMode = If(value = GridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
			End Set
		End Property
		Public Property ShowColumnHeaders As Boolean
			Get
				Return _grid.ColumnHeadersVisible
			End Get
			Set(value As Boolean)
				_grid.ColumnHeadersVisible = value
			End Set
		End Property
		Public Property ShowRowHeaderColumn As Boolean
			Get
				Return _grid.RowHeadersVisible
			End Get
			Set(value As Boolean)
				_grid.RowHeadersVisible = value
			End Set
		End Property
		Public Sub BestFitColumns()
			_grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
		End Sub
		Public Sub BeginInit() Implements ISupportInitialize.BeginInit
			_grid.BeginUpdate()
		End Sub
		Public Sub EndInit() Implements ISupportInitialize.EndInit
			_grid.EndUpdate()
		End Sub
	End Class

	''' <summary>The pager shown under a paged grid: previous/next page and the page number.</summary>
	Public Class GridViewPagingPanelElement
		Inherits RadElement
		Public Property NumericButtonsCount As Integer = 5
		Public Property ShowFastBackButton As Boolean = True
		Public Property ShowFastForwardButton As Boolean = True
		Friend ReadOnly Strip As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden}
		Private ReadOnly _label As New ToolStripLabel
		Public Sub New(grid As RadGridView)
			Strip.Items.Add(New ToolStripButton("<<", Nothing, Sub() grid.PageIndex = 0))
			Strip.Items.Add(New ToolStripButton("<", Nothing, Sub() grid.PageIndex -= 1))
			Strip.Items.Add(_label)
			Strip.Items.Add(New ToolStripButton(">", Nothing, Sub() grid.PageIndex += 1))
			Strip.Items.Add(New ToolStripButton(">>", Nothing, Sub() grid.PageIndex = Integer.MaxValue))
		End Sub
		Friend Sub Show(page As Integer, pages As Integer)
			_label.Text = $"Page {page + 1} of {Math.Max(1, pages)}"
			Strip.Items(0).Visible = ShowFastBackButton
			Strip.Items(4).Visible = ShowFastForwardButton
		End Sub
	End Class
	Public Class RadGridViewElement
		Inherits RadElement
		Public ReadOnly Property PagingPanelElement As GridViewPagingPanelElement
		Public Sub New(grid As RadGridView)
			PagingPanelElement = New GridViewPagingPanelElement(grid) With {.Parent = Me}
		End Sub
	End Class
	Public Class GridRowScroller
		Public Property ScrollMode As ItemScrollerScrollModes
	End Class
	Public Class GridTableElement
		Inherits RadElement
		Public ReadOnly Property RowScroller As New GridRowScroller
	End Class
	Public Class GridNavigator
		Private ReadOnly _grid As RadGridView
		Friend Sub New(grid As RadGridView)
			_grid = grid
		End Sub
		Public Function SelectFirstRow() As Boolean
			Dim row = _grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) r.Visible AndAlso Not r.IsNewRow)
			If row Is Nothing Then Return False
			_grid.CurrentRow = TryCast(row, GridViewRowInfo)
			Return True
		End Function
	End Class

	''' <summary>
	''' Grid on a DataGridView. Rows are GridViewRowInfos; filter descriptors hide the rows that do
	''' not pass, sort descriptors order the rows (also after rows are added), and paging shows one
	''' page of the passing rows at a time.
	''' </summary>
	Public Class RadGridView
		Inherits DataGridView
		Private _updates As Integer
		Private _dirty, _refreshQueued As Boolean
		Private _paging, _pagerShown As Boolean
		Private _pageSize As Integer = 20
		Private _page As Integer
		Public Property ThemeName As String
		Public Property BeginEditMode As RadGridViewBeginEditMode
		Public Property EnableGestures As Boolean
		Public Property ShowGroupPanel As Boolean
		Public Property ShowGroupPanelScrollbars As Boolean
		Public Shadows Event CellClick As GridViewCellEventHandler
		Public Shadows Event CellEndEdit As GridViewCellEventHandler
		Public Event RowFormatting As RowFormattingEventHandler
		Public Event ToolTipTextNeeded As ToolTipTextNeededEventHandler

		Public Sub New()
			RowTemplate = New GridViewDataRowInfo()
			AllowUserToAddRows = False
			AllowUserToDeleteRows = False
			SelectionMode = DataGridViewSelectionMode.FullRowSelect
			BackgroundColor = SystemColors.Window
			Columns = New GridViewColumnCollection(Me)
			MasterTemplate = New GridViewTemplate(Me)
			MasterView = New GridViewInfo(Me)
			GridViewElement = New RadGridViewElement(Me)
			GridNavigator = New GridNavigator(Me)
			SortDescriptors = New RadCollection(Of SortDescriptor) With {.Changed = AddressOf RefreshView}
			FilterDescriptors = New RadCollection(Of FilterDescriptor) With {.Changed = AddressOf RefreshView}
		End Sub

		Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
			Return New GridViewRowCollection(Me)
		End Function

		Public ReadOnly Property MasterTemplate As GridViewTemplate
		Public ReadOnly Property MasterView As GridViewInfo
		Public ReadOnly Property GridViewElement As RadGridViewElement
		Public ReadOnly Property TableElement As New GridTableElement
		Public ReadOnly Property GridNavigator As GridNavigator
		Public ReadOnly Property SortDescriptors As RadCollection(Of SortDescriptor)
		Public ReadOnly Property FilterDescriptors As RadCollection(Of FilterDescriptor)
		Public Shadows ReadOnly Property Columns As GridViewColumnCollection
		Friend ReadOnly Property BaseColumns As DataGridViewColumnCollection
			Get
				Return MyBase.Columns
			End Get
		End Property
		Public Property EnableFiltering As Boolean
			Get
				Return MasterTemplate.EnableFiltering
			End Get
			Set(value As Boolean)
				MasterTemplate.EnableFiltering = value
			End Set
		End Property
		Public Property EnableCustomFiltering As Boolean
			Get
				Return MasterTemplate.EnableCustomFiltering
			End Get
			Set(value As Boolean)
				MasterTemplate.EnableCustomFiltering = value
			End Set
		End Property
		Public Property ShowFilteringRow As Boolean
			Get
				Return MasterTemplate.ShowFilteringRow
			End Get
			Set(value As Boolean)
				MasterTemplate.ShowFilteringRow = value
			End Set
		End Property

		Public Shadows Property CurrentRow As GridViewRowInfo
			Get
				Return TryCast(MyBase.CurrentRow, GridViewRowInfo)
			End Get
			Set(value As GridViewRowInfo)
				If value Is Nothing OrElse value.DataGridView IsNot Me OrElse Not value.Visible Then
					CurrentCell = Nothing
					Return
				End If
				Dim col As DataGridViewColumn = If(CurrentCell IsNot Nothing AndAlso MyBase.Columns(CurrentCell.ColumnIndex).Visible, MyBase.Columns(CurrentCell.ColumnIndex), MyBase.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault())
				If col IsNot Nothing Then CurrentCell = value.BaseCells(col.Index)
			End Set
		End Property
		Public Property CurrentColumn As GridViewColumn
			Get
				Return If(CurrentCell Is Nothing, Nothing, TryCast(MyBase.Columns(CurrentCell.ColumnIndex), GridViewColumn))
			End Get
			Set(value As GridViewColumn)
				If value IsNot Nothing AndAlso value.Visible AndAlso MyBase.CurrentRow IsNot Nothing Then CurrentCell = MyBase.CurrentRow.Cells(value.Index)
			End Set
		End Property
		''' <summary>The selected rows in grid order.</summary>
		Public Shadows ReadOnly Property SelectedRows As IList(Of GridViewRowInfo)
			Get
				Return MyBase.SelectedRows.OfType(Of GridViewRowInfo)().OrderBy(Function(r) r.Index).ToList()
			End Get
		End Property

		Public Sub BeginUpdate()
			_updates += 1
		End Sub
		Public Sub EndUpdate()
			_updates = Math.Max(0, _updates - 1)
			If _updates = 0 AndAlso _dirty Then RefreshView()
		End Sub
		''' <summary>Starts a batch of changes; the view is brought up to date by EndEdit.</summary>
		Public Overloads Function BeginEdit() As Boolean
			BeginUpdate()
			Return True
		End Function
		''' <summary>Commits a cell edit and ends a batch started by BeginEdit.</summary>
		Public Shadows Function EndEdit() As Boolean
			Dim ok As Boolean = MyBase.EndEdit()
			If _updates > 0 Then EndUpdate()
			Return ok
		End Function

		Public Property EnablePaging As Boolean
			Get
				Return _paging
			End Get
			Set(value As Boolean)
				_paging = value
				_page = 0
				RefreshView()
			End Set
		End Property
		Public Property PageSize As Integer
			Get
				Return _pageSize
			End Get
			Set(value As Integer)
				_pageSize = Math.Max(1, value)
				RefreshView()
			End Set
		End Property
		Public Property PageIndex As Integer
			Get
				Return _page
			End Get
			Set(value As Integer)
				_page = Math.Max(0, value)
				RefreshView()
			End Set
		End Property

		Friend Function Passes(row As DataGridViewRow) As Boolean
			For Each f In FilterDescriptors
				Dim col As DataGridViewColumn = Columns(f.PropertyName)
				If col IsNot Nothing AndAlso Not f.Matches(row.Cells(col.Index).Value) Then Return False
			Next
			Return True
		End Function

		''' <summary>Applies the sort, the filter and the current page to all rows.</summary>
		Public Sub RefreshView()
			_refreshQueued = False
			If _updates > 0 Then
				_dirty = True
				Return
			End If
			_dirty = False
			ApplySort()
			Dim passing As New List(Of DataGridViewRow)
			For Each row As DataGridViewRow In Rows
				If row.IsNewRow Then Continue For
				If Passes(row) Then passing.Add(row) Else SetVisible(row, False)
			Next
			Dim pages As Integer = If(_paging, CInt(Math.Ceiling(passing.Count / _pageSize)), 1)
			_page = Math.Min(_page, Math.Max(0, pages - 1))
			For i As Integer = 0 To passing.Count - 1
				SetVisible(passing(i), Not _paging OrElse i \ _pageSize = _page)
			Next
			GridViewElement.PagingPanelElement.Show(_page, pages)
			PlacePager(_paging AndAlso pages > 1)
		End Sub
		''' <summary>Puts the pager under the grid (in the grid's parent), taking its height from the grid.</summary>
		Private Sub PlacePager(show As Boolean)
			Dim strip As ToolStrip = GridViewElement.PagingPanelElement.Strip
			If show = _pagerShown OrElse Parent Is Nothing Then Return
			_pagerShown = show
			Dim h As Integer = strip.PreferredSize.Height
			If Not show Then
				strip.Parent?.Controls.Remove(strip)
				If Dock = DockStyle.None Then Height += h
				Return
			End If
			If Dock = DockStyle.None Then
				Height -= h
				strip.Dock = DockStyle.None
				strip.AutoSize = False
				strip.SetBounds(Left, Bottom, Width, h)
				strip.Anchor = (Anchor And (AnchorStyles.Left Or AnchorStyles.Right)) Or If((Anchor And AnchorStyles.Bottom) <> 0, AnchorStyles.Bottom, AnchorStyles.Top)
				Parent.Controls.Add(strip)
				strip.BringToFront()
			Else
				strip.Dock = DockStyle.Bottom
				Parent.Controls.Add(strip)
				strip.SendToBack()
			End If
		End Sub
		Protected Overrides Sub OnParentChanged(e As EventArgs)
			MyBase.OnParentChanged(e)
			If _paging Then RefreshView()
		End Sub
		Private Sub SetVisible(row As DataGridViewRow, visible As Boolean)
			If row.Visible = visible Then Return
			If Not visible AndAlso MyBase.CurrentRow Is row Then CurrentCell = Nothing
			row.Visible = visible
		End Sub
		Private Sub ApplySort()
			Dim d = SortDescriptors.FirstOrDefault()
			Dim col As DataGridViewColumn = If(d Is Nothing, SortedColumn, Columns(d.PropertyName))
			If col Is Nothing OrElse Rows.Count < 2 OrElse IsCurrentCellInEditMode Then Return
			Dim dir As ListSortDirection = If(d IsNot Nothing, d.Direction, If(SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending))
			Dim sign As Integer = If(dir = ListSortDirection.Descending, -1, 1)
			Dim i As Integer = col.Index
			' Telerik's grid keeps its current row through a sort; Mono's DataGridView.Sort drops it.
			Dim current As DataGridViewCell = CurrentCell
			Sort(New RowComparer(Function(x As DataGridViewRow, y As DataGridViewRow) sign * FilterDescriptor.CompareValues(x.Cells(i).Value, y.Cells(i).Value)))
			If current IsNot Nothing Then CurrentCell = current
			col.HeaderCell.SortGlyphDirection = If(sign < 0, SortOrder.Descending, SortOrder.Ascending)
		End Sub
		Private Class RowComparer
			Implements IComparer
			Private ReadOnly _cmp As Func(Of DataGridViewRow, DataGridViewRow, Integer)
			Public Sub New(cmp As Func(Of DataGridViewRow, DataGridViewRow, Integer))
				_cmp = cmp
			End Sub
			Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
				Return _cmp(x, y)
			End Function
		End Class

		''' <summary>A sort made by clicking a column header becomes the grid's sort descriptor.</summary>
		Protected Overrides Sub OnSorted(e As EventArgs)
			MyBase.OnSorted(e)
			If SortedColumn Is Nothing Then Return
			Dim dir As ListSortDirection = If(SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
			Dim d = SortDescriptors.FirstOrDefault()
			If d IsNot Nothing AndAlso d.PropertyName = SortedColumn.Name AndAlso d.Direction = dir Then Return
			BeginUpdate()
			SortDescriptors.Clear()
			SortDescriptors.Add(New SortDescriptor With {.PropertyName = SortedColumn.Name, .Direction = dir})
			EndUpdate()
		End Sub

		Protected Overrides Sub OnRowsAdded(e As DataGridViewRowsAddedEventArgs)
			MyBase.OnRowsAdded(e)
			If _updates > 0 Then
				_dirty = True
			ElseIf _paging OrElse SortDescriptors.Count > 0 OrElse SortedColumn IsNot Nothing OrElse FilterDescriptors.Count > 0 Then
				If IsHandleCreated Then
					If Not _refreshQueued Then
						_refreshQueued = True
						BeginInvoke(New MethodInvoker(AddressOf RefreshView))
					End If
				Else
					_dirty = True
				End If
			ElseIf FilterDescriptors.Count > 0 Then
				For i As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
					If Not Rows(i).IsNewRow AndAlso Not Passes(Rows(i)) Then SetVisible(Rows(i), False)
				Next
			End If
		End Sub
		Protected Overrides Sub OnHandleCreated(e As EventArgs)
			MyBase.OnHandleCreated(e)
			If _dirty Then RefreshView()
		End Sub

		Private Function ColumnAt(index As Integer) As GridViewColumn
			Return If(index < 0, Nothing, TryCast(MyBase.Columns(index), GridViewColumn))
		End Function
		Private Function RowAt(index As Integer) As GridViewRowInfo
			Return If(index < 0 OrElse index >= Rows.Count, Nothing, TryCast(Rows(index), GridViewRowInfo))
		End Function
		Protected Overrides Sub OnCellClick(e As DataGridViewCellEventArgs)
			MyBase.OnCellClick(e)
			If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then RaiseEvent CellClick(Me, New GridViewCellEventArgs(RowAt(e.RowIndex), ColumnAt(e.ColumnIndex), Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
		End Sub
		Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
			MyBase.OnCellEndEdit(e)
			RaiseEvent CellEndEdit(Me, New GridViewCellEventArgs(RowAt(e.RowIndex), ColumnAt(e.ColumnIndex), Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
		End Sub
		''' <summary>A right-click makes the clicked row current, so a context menu acts on it.</summary>
		Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
			MyBase.OnCellMouseDown(e)
			If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso Rows(e.RowIndex).Visible Then
				CurrentCell = Rows(e.RowIndex).Cells(e.ColumnIndex)
			End If
		End Sub
		''' <summary>Asks ToolTipTextNeeded for the tooltip of the header or cell under the mouse.</summary>
		Protected Overrides Sub OnCellMouseEnter(e As DataGridViewCellEventArgs)
			MyBase.OnCellMouseEnter(e)
			Dim col = ColumnAt(e.ColumnIndex)
			If col Is Nothing Then Return
			Dim element As GridCellElement = If(e.RowIndex < 0, New GridHeaderCellElement(col), New GridDataCellElement(col, RowAt(e.RowIndex)))
			Dim args As New ToolTipTextNeededEventArgs()
			RaiseEvent ToolTipTextNeeded(element, args)
			If String.IsNullOrEmpty(args.ToolTipText) Then Return
			If e.RowIndex < 0 Then col.ToolTipText = args.ToolTipText Else Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = args.ToolTipText
		End Sub
		''' <summary>Raises RowFormatting for each row drawn; a filled BackColor colours the row.</summary>
		Protected Overrides Sub OnRowPrePaint(e As DataGridViewRowPrePaintEventArgs)
			Dim row = RowAt(e.RowIndex)
			If row IsNot Nothing Then
				Dim element As New GridRowElement(row)
				RaiseEvent RowFormatting(Me, New RowFormattingEventArgs(element))
				Dim back As Color = If(element.DrawFill AndAlso element.IsLocallySet(VisualElement.BackColorProperty), element.BackColor, Color.Empty)
				If row.DefaultCellStyle.BackColor <> back Then row.DefaultCellStyle.BackColor = back
			End If
			MyBase.OnRowPrePaint(e)
		End Sub
		Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
			MyBase.OnColumnWidthChanged(e)
			Dim col = ColumnAt(e.Column.Index)
			If col IsNot Nothing AndAlso col.MaxWidth > 0 AndAlso col.Width > col.MaxWidth AndAlso AutoSizeColumnsMode <> DataGridViewAutoSizeColumnsMode.Fill Then col.Width = col.MaxWidth
		End Sub

		''' <summary>Writes the column order, widths and visibility to an XML file.</summary>
		Public Sub SaveLayout(fileName As String)
			Dim doc As New Xml.XmlDocument()
			Dim root = doc.AppendChild(doc.CreateElement("RadGridViewLayout"))
			For Each c As DataGridViewColumn In MyBase.Columns
				Dim el = DirectCast(root.AppendChild(doc.CreateElement("Column")), Xml.XmlElement)
				el.SetAttribute("Name", c.Name)
				el.SetAttribute("DisplayIndex", c.DisplayIndex.ToString())
				el.SetAttribute("Width", c.Width.ToString())
				el.SetAttribute("Visible", c.Visible.ToString())
			Next
			doc.Save(fileName)
		End Sub
		''' <summary>Reads a file written by SaveLayout; columns it does not name keep their layout.</summary>
		Public Sub LoadLayout(fileName As String)
			Dim doc As New Xml.XmlDocument()
			doc.Load(fileName)
			Dim cols = doc.GetElementsByTagName("Column").Cast(Of Xml.XmlElement)().OrderBy(Function(x) CInt(x.GetAttribute("DisplayIndex")))
			For Each el In cols
				Dim c As DataGridViewColumn = MyBase.Columns(el.GetAttribute("Name"))
				If c Is Nothing Then Continue For
				c.Visible = CBool(el.GetAttribute("Visible"))
				c.Width = CInt(el.GetAttribute("Width"))
				c.DisplayIndex = Math.Min(CInt(el.GetAttribute("DisplayIndex")), MyBase.Columns.Count - 1)
			Next
		End Sub
	End Class
End Namespace

Namespace Telerik.WinControls.UI.Export
	''' <summary>Writes the grid's visible columns and rows to a CSV file.</summary>
	Public Class ExportToCSV
		Private ReadOnly _grid As RadGridView
		Public Sub New(grid As RadGridView)
			_grid = grid
		End Sub
		Public Sub RunExport(fileName As String)
			Dim cols = _grid.BaseColumns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible AndAlso Not TypeOf c Is GridViewImageColumn).OrderBy(Function(c) c.DisplayIndex).ToList()
			Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
				w.WriteLine(String.Join(",", cols.Select(Function(c) Quote(c.HeaderText))))
				For Each row As DataGridViewRow In _grid.Rows
					If row.IsNewRow OrElse Not _grid.Passes(row) Then Continue For
					w.WriteLine(String.Join(",", cols.Select(Function(c) Quote(row.Cells(c.Index).FormattedValue))))
				Next
			End Using
		End Sub
		Private Shared Function Quote(value As Object) As String
			Dim s As String = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
			If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return s
			Return """" & s.Replace("""", """""") & """"
		End Function
	End Class
End Namespace
