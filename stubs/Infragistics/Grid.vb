' Stand-in for the Infragistics grid and combo (namespace Infragistics.Win.UltraWinGrid). UltraGrid is a
' DataGridView and UltraCombo a ComboBox; both take a DataTable, DataSet, DataView or list, raise
' InitializeLayout with a layout whose Bands(0).Columns(key) change what is shown, and report their rows,
' cells, active and selected rows. UltraGridPrintDocument prints a grid's rows.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

#Region " Enums "
    Public Enum AutoFitStyle
        None = 0
        ResizeAllColumns = 1
        ExtendLastColumn = 2
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        Edit = 1
        EditAndSelectText = 2
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem = 0
        ScrollToFill = 1
    End Enum

    Public Enum ScrollStyle
        [Default] = 0
        Immediate = 1
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        [Select] = 1
        SortMulti = 3
    End Enum

    Public Enum ViewStyleBand
        Vertical = 0
        Horizontal = 1
        OutlookGroupBy = 2
    End Enum

    Public Enum ViewStyle
        SingleBand = 0
        MultiBand = 1
    End Enum

    Public Enum RowConnectorStyle
        [Default] = 0
        None = 1
        Solid = 2
    End Enum

    Public Enum ColumnStyle
        [Default] = 0
        Edit = 1
        CheckBox = 2
    End Enum

    Public Enum Activation
        AllowEdit = 0
        NoEdit = 2
        Disabled = 3
    End Enum

    Public Enum UltraComboStyle
        [Default] = 0
        DropDown = 1
        DropDownList = 2
    End Enum

    Public Enum GridEventIds
        InitializeLayout = 0
        InitializeRow = 1
        AfterRowActivate = 2
        AfterSelectChange = 3
        ClickCell = 4
        AfterSortChange = 5
    End Enum

    Public Enum SortIndicator
        None = 0
        Ascending = 1
        Descending = 2
        Disabled = 3
    End Enum

    Public Enum Scrollbars
        [Default] = 0
        None = 1
        Horizontal = 2
        Vertical = 3
        Both = 4
        Automatic = 5
    End Enum
#End Region

#Region " Layout "
    ''' <summary>
    ''' Nothing in this stub reads any of these settings. Appearances, borders, cell and header
    ''' click actions, row selectors and row spacing therefore change nothing on screen, unlike the
    ''' library, where they style the grid and decide what a click does.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property ActiveRowAppearance As New Appearance
        Public Property CellAppearance As New Appearance
        Public Property RowAppearance As New Appearance
        Public Property ActiveCellAppearance As New Appearance
        Public Property CardAreaAppearance As New Appearance
        Public Property GroupByRowAppearance As New Appearance
        Public Property TemplateAddRowAppearance As New Appearance
        Public Property HeaderAppearance As New Appearance
        Public Property RowSelectorAppearance As New Appearance
        Public Property SelectedRowAppearance As New Appearance
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property CellPadding As Integer
        Public Property RowSelectorWidth As Integer
        Public Property RowSpacingAfter As Integer
        Public Property RowSpacingBefore As Integer
    End Class

    Public Class GroupByBox
        Public Property Appearance As New Appearance
        Public Property BandLabelAppearance As New Appearance
        Public Property PromptAppearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Hidden As Boolean
    End Class

    Public Class CheckedListSettings
        Public Property CheckStateMember As String
    End Class

    Public Class LayoutsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridLayout)
    End Class

    ''' <summary>How a grid or combo shows its data: its bands, their columns and a few settings.</summary>
    Public Class UltraGridLayout
        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _combo As UltraCombo
        Private _autoFit As AutoFitStyle
        Private _scrollbars As Scrollbars
        Friend ReadOnly BandList As New List(Of UltraGridBand)

        Public Sub New()
        End Sub

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
            BandList.Add(New UltraGridBand(Me, grid, Nothing, 0))
        End Sub

        Friend Sub New(ByVal combo As UltraCombo)
            _combo = combo
            BandList.Add(New UltraGridBand(Me, Nothing, combo, 0))
        End Sub

        Public ReadOnly Property Bands(ByVal index As Integer) As UltraGridBand
            Get
                Return BandList(index)
            End Get
        End Property

        ''' <summary>
        ''' Of the layout settings, only Scrollbars and AutoFitStyle act on the grid here. Override,
        ''' GroupByBox, Appearance, the view styles, the scroll regions and the row connectors are
        ''' only stored, where the library draws and lays out the grid by them.
        ''' </summary>
        Public Property Override As New UltraGridOverride
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property ValueLists As New ValueListsCollection
        Public ReadOnly Property UIElement As New UIElement
        Public Property Appearance As New Appearance
        Public Property MaxRowScrollRegions As Integer
        Public Property MaxColScrollRegions As Integer
        Public Property ViewStyle As ViewStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property InterBandSpacing As Integer
        Public Property RowConnectorStyle As RowConnectorStyle
        Public Property RowConnectorColor As Color

        Public Property Scrollbars As Scrollbars
            Get
                Return _scrollbars
            End Get
            Set(ByVal value As Scrollbars)
                _scrollbars = value
                If _grid Is Nothing Then Return
                Select Case value
                    Case Scrollbars.None : _grid.ScrollBars = System.Windows.Forms.ScrollBars.None
                    Case Scrollbars.Horizontal : _grid.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
                    Case Scrollbars.Vertical : _grid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
                    Case Else : _grid.ScrollBars = System.Windows.Forms.ScrollBars.Both
                End Select
            End Set
        End Property

        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return _autoFit
            End Get
            Set(ByVal value As AutoFitStyle)
                _autoFit = value
                If _grid IsNot Nothing Then _grid.ApplyAutoFit()
            End Set
        End Property

        ''' <summary>Band 0 is the bound list; a DataSet's relations from the first table give band 1 on.</summary>
        Friend Sub SetChildBands(ByVal relations As DataRelationCollection)
            BandList.RemoveRange(1, BandList.Count - 1)
            If relations Is Nothing Then Return
            For Each rel As DataRelation In relations
                Dim band As New UltraGridBand(Me, Nothing, Nothing, BandList.Count)
                band.Columns.Fill(rel.ChildTable.Columns)
                BandList.Add(band)
            Next
        End Sub
    End Class

    Public Class UltraGridBand
        Friend ReadOnly Layout As UltraGridLayout
        Friend ReadOnly Grid As UltraGrid
        Friend ReadOnly Combo As UltraCombo
        Private _colHeadersVisible As Boolean = True

        Friend Sub New(ByVal layout As UltraGridLayout, ByVal grid As UltraGrid, ByVal combo As UltraCombo, ByVal index As Integer)
            Me.Layout = layout
            Me.Grid = grid
            Me.Combo = combo
            Me.Index = index
            Columns = New ColumnsCollection(Me)
        End Sub

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Columns As ColumnsCollection
        Public Property UseRowLayout As Boolean
        Public Property HeaderVisible As Boolean

        Public Property ColHeadersVisible As Boolean
            Get
                Return _colHeadersVisible
            End Get
            Set(ByVal value As Boolean)
                _colHeadersVisible = value
                If Grid IsNot Nothing Then Grid.ColumnHeadersVisible = value
            End Set
        End Property

        ''' <summary>Adds a new row to the bound list and makes it the active row.</summary>
        Public Function AddNew() As UltraGridRow
            If Grid Is Nothing Then Return Nothing
            Return Grid.AddNewRow()
        End Function
    End Class

    Public Class HeaderBase
        Friend Column As UltraGridColumn
        Public Overridable Property Caption As String
    End Class

    Public Class ColumnHeader
        Inherits HeaderBase

        Private _caption As String
        Private _toolTip As String

        Public Overrides Property Caption As String
            Get
                If Column.GridColumn IsNot Nothing Then Return Column.GridColumn.HeaderText
                Return If(_caption, Column.Key)
            End Get
            Set(ByVal value As String)
                _caption = value
                If Column.GridColumn IsNot Nothing Then Column.GridColumn.HeaderText = value
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return _toolTip
            End Get
            Set(ByVal value As String)
                _toolTip = value
                If Column.GridColumn IsNot Nothing Then Column.GridColumn.ToolTipText = value
            End Set
        End Property

        Public Property VisiblePosition As Integer
            Get
                Return If(Column.GridColumn Is Nothing, Column.Index, Column.GridColumn.DisplayIndex)
            End Get
            Set(ByVal value As Integer)
                If Column.GridColumn IsNot Nothing AndAlso Column.GridColumn.DataGridView IsNot Nothing Then
                    Column.GridColumn.DisplayIndex = Math.Max(0, Math.Min(value, Column.GridColumn.DataGridView.Columns.Count - 1))
                End If
            End Set
        End Property
    End Class

    ''' <summary>A column: on a grid it stands for a DataGridView column, on a combo it only holds its settings.</summary>
    Public Class UltraGridColumn
        Friend GridColumn As DataGridViewColumn
        Friend Band As UltraGridBand
        Private _key As String
        Private _hidden As Boolean
        Private _width As Integer = 100
        Private _activation As Activation
        Private _valueList As ValueList
        Private _dataType As Type = GetType(String)

        Friend Sub New(ByVal band As UltraGridBand, ByVal key As String, ByVal gridColumn As DataGridViewColumn)
            Me.Band = band
            _key = key
            Me.GridColumn = gridColumn
            Header = New ColumnHeader With {.Column = Me}
        End Sub

        Public ReadOnly Property Header As ColumnHeader
        Public Property CellClickAction As CellClickAction
        Private _style As ColumnStyle

        ''' <summary>CheckBox turns a grid column into a check box column.</summary>
        Public Property Style As ColumnStyle
            Get
                Return _style
            End Get
            Set(ByVal value As ColumnStyle)
                _style = value
                If value = ColumnStyle.CheckBox AndAlso GridColumn IsNot Nothing AndAlso Not TypeOf GridColumn Is DataGridViewCheckBoxColumn Then
                    Band.Grid.ReplaceColumn(Me, New DataGridViewCheckBoxColumn)
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stored only: sorting is the DataGridView's own, so a SortComparer is never called and
        ''' SortIndicator draws no arrow. The library sorts the column with the comparer and shows
        ''' the indicator.
        ''' </summary>
        Public Property SortComparer As IComparer
        Public Property SortIndicator As SortIndicator

        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Band.Columns.IndexOf(Me)
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                If GridColumn IsNot Nothing Then Return Not GridColumn.Visible
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                If GridColumn IsNot Nothing Then GridColumn.Visible = Not value
            End Set
        End Property

        Public Property Width As Integer
            Get
                If GridColumn IsNot Nothing Then Return GridColumn.Width
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                If GridColumn IsNot Nothing AndAlso value > 0 Then GridColumn.Width = value
            End Set
        End Property

        Public Property DataType As Type
            Get
                If GridColumn IsNot Nothing AndAlso GridColumn.ValueType IsNot Nothing Then Return GridColumn.ValueType
                Return _dataType
            End Get
            Set(ByVal value As Type)
                _dataType = value
                If GridColumn IsNot Nothing Then GridColumn.ValueType = value
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                If TypeOf GridColumn Is DataGridViewTextBoxColumn Then Return CType(GridColumn, DataGridViewTextBoxColumn).MaxInputLength
                Return 0
            End Get
            Set(ByVal value As Integer)
                If TypeOf GridColumn Is DataGridViewTextBoxColumn AndAlso value > 0 Then CType(GridColumn, DataGridViewTextBoxColumn).MaxInputLength = value
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return _activation
            End Get
            Set(ByVal value As Activation)
                _activation = value
                ' NoEdit and Disabled both only make the column read-only here. In the library,
                ' Disabled also greys the cells and keeps them from being activated.
                If GridColumn IsNot Nothing Then GridColumn.ReadOnly = (value <> Activation.AllowEdit)
            End Set
        End Property

        Public Property ValueList As ValueList
            Get
                Return _valueList
            End Get
            Set(ByVal value As ValueList)
                _valueList = value
                If Band.Grid IsNot Nothing Then Band.Grid.Invalidate()
            End Set
        End Property

        Public Sub PerformAutoResize()
            If GridColumn IsNot Nothing AndAlso GridColumn.DataGridView IsNot Nothing Then
                GridColumn.DataGridView.AutoResizeColumn(GridColumn.Index, DataGridViewAutoSizeColumnMode.AllCells)
            End If
        End Sub
    End Class

    ''' <summary>A band's columns; on a grid they follow the DataGridView's columns.</summary>
    Public Class ColumnsCollection
        Implements IEnumerable(Of UltraGridColumn)

        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _own As New List(Of UltraGridColumn)

        Friend Sub New(ByVal band As UltraGridBand)
            _band = band
        End Sub

        Private ReadOnly Property List As List(Of UltraGridColumn)
            Get
                If _band.Grid Is Nothing Then Return _own
                Dim result As New List(Of UltraGridColumn)
                For Each c As DataGridViewColumn In _band.Grid.Columns
                    result.Add(_band.Grid.WrapColumn(c))
                Next
                Return result
            End Get
        End Property

        ''' <summary>For a combo or a child band: one column per field of the list.</summary>
        Friend Sub Fill(ByVal columns As DataColumnCollection)
            _own.Clear()
            For Each c As DataColumn In columns
                _own.Add(New UltraGridColumn(_band, c.ColumnName, Nothing) With {.DataType = c.DataType})
            Next
        End Sub

        Friend Sub Fill(ByVal props As PropertyDescriptorCollection)
            Dim old As New List(Of UltraGridColumn)(_own)
            _own.Clear()
            For Each p As PropertyDescriptor In props
                Dim col As UltraGridColumn = old.Find(Function(c) String.Equals(c.Key, p.Name, StringComparison.OrdinalIgnoreCase))
                If col Is Nothing Then col = New UltraGridColumn(_band, p.Name, Nothing) With {.DataType = p.PropertyType}
                _own.Add(col)
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As Object) As UltraGridColumn
            Get
                Dim all As List(Of UltraGridColumn) = List
                If TypeOf key Is String Then
                    For Each c As UltraGridColumn In all
                        If String.Equals(c.Key, CStr(key), StringComparison.OrdinalIgnoreCase) Then Return c
                    Next
                    Throw New ArgumentException("Key not found: " & CStr(key), "key")
                End If
                Return all(CInt(key))
            End Get
        End Property

        Public Function IndexOf(ByVal column As UltraGridColumn) As Integer
            Return List.IndexOf(column)
        End Function

        Public Function Exists(ByVal key As String) As Boolean
            For Each c As UltraGridColumn In List
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        ''' <summary>Adds an unbound column.</summary>
        Public Function Add(ByVal key As String, Optional ByVal caption As String = Nothing) As UltraGridColumn
            If _band.Grid Is Nothing Then
                Dim col As New UltraGridColumn(_band, key, Nothing)
                If caption IsNot Nothing Then col.Header.Caption = caption
                _own.Add(col)
                Return col
            End If
            Dim gc As New DataGridViewTextBoxColumn With {.Name = key, .HeaderText = If(caption, key)}
            _band.Grid.Columns.Add(gc)
            Return _band.Grid.WrapColumn(gc)
        End Function

        Public Sub Remove(ByVal key As Object)
            Dim col As UltraGridColumn = Item(key)
            If col.GridColumn IsNot Nothing Then
                _band.Grid.Columns.Remove(col.GridColumn)
            Else
                _own.Remove(col)
            End If
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridColumn) Implements IEnumerable(Of UltraGridColumn).GetEnumerator
            Return List.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class
#End Region

#Region " Rows and cells "
    ''' <summary>What a row of a grid over a DataSet with child tables shows.</summary>
    Friend Class BandRow
        Public Band As Integer
        Public Row As DataRow
    End Class

    ''' <summary>A row of a grid (a DataGridView row) or of a combo (one item of its list).</summary>
    Public Class UltraGridRow
        Friend ReadOnly Grid As UltraGrid
        Friend ReadOnly GridRow As DataGridViewRow
        Friend ReadOnly Combo As UltraCombo
        Private ReadOnly _comboIndex As Integer

        Friend ReadOnly BandRow As BandRow

        Friend Sub New(ByVal grid As UltraGrid, ByVal row As DataGridViewRow)
            Me.Grid = grid
            GridRow = row
            BandRow = TryCast(row.Tag, BandRow)
            Cells = New CellsCollection(Me)
        End Sub

        Friend Sub New(ByVal combo As UltraCombo, ByVal index As Integer)
            Me.Combo = combo
            _comboIndex = index
            Cells = New CellsCollection(Me)
        End Sub

        Public ReadOnly Property Cells As CellsCollection

        Public ReadOnly Property Index As Integer
            Get
                If GridRow IsNot Nothing Then Return GridRow.Index
                Return _comboIndex
            End Get
        End Property

        Public ReadOnly Property VisibleIndex As Integer
            Get
                If GridRow Is Nothing Then Return _comboIndex
                Dim n As Integer = 0
                For Each r As DataGridViewRow In Grid.BaseRows
                    If r Is GridRow Then Return n
                    If r.Visible Then n += 1
                Next
                Return -1
            End Get
        End Property

        ''' <summary>The list item the row shows (a DataRowView for tables).</summary>
        Public ReadOnly Property ListObject As Object
            Get
                ' Every row of a grid over a DataSet with child tables, band 0 included, gives the
                ' DataRow itself here. The library gives the DataRowView that the bound list
                ' holds.
                If BandRow IsNot Nothing Then Return BandRow.Row
                If GridRow IsNot Nothing Then Return GridRow.DataBoundItem
                Return Combo.Items(_comboIndex)
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                If GridRow IsNot Nothing Then Return GridRow.Selected
                Return Combo.SelectedIndex = _comboIndex
            End Get
            Set(ByVal value As Boolean)
                If GridRow IsNot Nothing Then
                    GridRow.Selected = value
                ElseIf value Then
                    Combo.SelectedIndex = _comboIndex
                End If
            End Set
        End Property

        Public Property Activated As Boolean
            Get
                If GridRow IsNot Nothing Then Return Grid.CurrentRow Is GridRow
                Return Combo.SelectedIndex = _comboIndex
            End Get
            Set(ByVal value As Boolean)
                If Not value Then Return
                If GridRow IsNot Nothing Then
                    Grid.ActiveRow = Me
                Else
                    Combo.SelectedIndex = _comboIndex
                End If
            End Set
        End Property

        Public Function HasParent() As Boolean
            ' True for every row of a grid bound to a String array, though such a flat list has no
            ' parent rows. The library's HasParent is true only for rows of a child band.
            If Grid IsNot Nothing AndAlso TypeOf Grid.DataSource Is String() Then Return True
            Return BandRow IsNot Nothing AndAlso BandRow.Band > 0
        End Function

        Public Function HasChild() As Boolean
            If BandRow Is Nothing OrElse BandRow.Band > 0 Then Return False
            For Each rel As DataRelation In BandRow.Row.Table.ChildRelations
                If BandRow.Row.GetChildRows(rel).Length > 0 Then Return True
            Next
            Return False
        End Function

        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            Dim other As UltraGridRow = TryCast(obj, UltraGridRow)
            If other Is Nothing Then Return False
            If GridRow IsNot Nothing Then Return other.GridRow Is GridRow
            Return other.Combo Is Combo AndAlso other._comboIndex = _comboIndex
        End Function

        Public Overrides Function GetHashCode() As Integer
            If GridRow IsNot Nothing Then Return GridRow.GetHashCode
            Return _comboIndex
        End Function
    End Class

    Public Class UltraGridCell
        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _key As Object

        Friend Sub New(ByVal row As UltraGridRow, ByVal key As Object)
            _row = row
            _key = key
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return _row
            End Get
        End Property

        Private ReadOnly Property GridCell As DataGridViewCell
            Get
                Return _row.Grid.CellOf(_row.GridRow, _key)
            End Get
        End Property

        ''' <summary>The column of a child-table row's own table.</summary>
        Private ReadOnly Property ColumnIndex As Integer
            Get
                Dim table As DataTable = _row.BandRow.Row.Table
                If TypeOf _key Is String Then
                    If Not table.Columns.Contains(CStr(_key)) Then Throw New ArgumentException("Key not found: " & CStr(_key), "key")
                    Return table.Columns(CStr(_key)).Ordinal
                End If
                Return CInt(_key)
            End Get
        End Property

        Private ReadOnly Property Prop As PropertyDescriptor
            Get
                Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(_row.ListObject)
                If TypeOf _key Is String Then
                    Dim p As PropertyDescriptor = props.Find(CStr(_key), True)
                    If p Is Nothing Then Throw New ArgumentException("Key not found: " & CStr(_key), "key")
                    Return p
                End If
                Return props(CInt(_key))
            End Get
        End Property

        Public Property Value As Object
            Get
                If _row.BandRow IsNot Nothing Then Return _row.BandRow.Row(ColumnIndex)
                If _row.GridRow IsNot Nothing Then Return GridCell.Value
                Return Prop.GetValue(_row.ListObject)
            End Get
            Set(ByVal value As Object)
                If _row.BandRow IsNot Nothing Then
                    _row.BandRow.Row(ColumnIndex) = If(value, DBNull.Value)
                ElseIf _row.GridRow IsNot Nothing Then
                    GridCell.Value = If(value, DBNull.Value)
                Else
                    Prop.SetValue(_row.ListObject, value)
                End If
            End Set
        End Property

        Public ReadOnly Property Text As String
            Get
                ' The raw value as text: neither a column's ValueList display text nor a format is
                ' applied, although OnCellFormatting shows them in the grid. The library's Text is
                ' the text the cell shows.
                Dim v As Object = Value
                If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
                Return v.ToString
            End Get
        End Property

        ''' <summary>
        ''' storeInUndo is ignored, so nothing is recorded for undo. In the library, true puts the
        ''' change into the grid's undo history.
        ''' </summary>
        Public Sub SetValue(ByVal value As Object, ByVal storeInUndo As Boolean)
            Me.Value = value
        End Sub

        Public Property Selected As Boolean
            Get
                If _row.GridRow IsNot Nothing Then Return GridCell.Selected
                Return _row.Selected
            End Get
            Set(ByVal value As Boolean)
                If _row.GridRow IsNot Nothing Then GridCell.Selected = value Else _row.Selected = value
            End Set
        End Property
    End Class

    Public Class CellsCollection
        Private ReadOnly _row As UltraGridRow

        Friend Sub New(ByVal row As UltraGridRow)
            _row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal key As Object) As UltraGridCell
            Get
                If TypeOf key Is String Then
                    If Not Exists(CStr(key)) Then Throw New ArgumentException("Key not found: " & CStr(key), "key")
                Else
                    key = CInt(key)
                End If
                Return New UltraGridCell(_row, key)
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            If _row.BandRow IsNot Nothing Then Return _row.BandRow.Row.Table.Columns.Contains(key)
            If _row.GridRow IsNot Nothing Then Return _row.Grid.FindColumn(key) IsNot Nothing
            Return TypeDescriptor.GetProperties(_row.ListObject).Find(key, True) IsNot Nothing
        End Function

        Public ReadOnly Property Count As Integer
            Get
                If _row.BandRow IsNot Nothing Then Return _row.BandRow.Row.Table.Columns.Count
                If _row.GridRow IsNot Nothing Then Return _row.GridRow.Cells.Count
                Return TypeDescriptor.GetProperties(_row.ListObject).Count
            End Get
        End Property
    End Class

    ''' <summary>The rows of a grid or combo, in the order shown.</summary>
    Public Class RowsCollection
        Implements IEnumerable(Of UltraGridRow)

        Private ReadOnly _grid As UltraGrid
        Private ReadOnly _combo As UltraCombo

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
        End Sub

        Friend Sub New(ByVal combo As UltraCombo)
            _combo = combo
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                If _combo IsNot Nothing Then Return _combo.Items.Count
                ' FillBands adds each child row right after its parent among these same
                ' DataGridView rows. Count, the indexer, enumeration and printing therefore
                ' include child rows, unlike the library, whose Rows holds band 0 rows only, with
                ' children reached through each row's child bands.
                Dim n As Integer = 0
                For Each r As DataGridViewRow In _grid.BaseRows
                    If Not r.IsNewRow Then n += 1
                Next
                Return n
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                If _combo IsNot Nothing Then
                    If index < 0 OrElse index >= _combo.Items.Count Then Throw New ArgumentOutOfRangeException("index")
                    Return New UltraGridRow(_combo, index)
                End If
                Return _grid.WrapRow(_grid.BaseRows(index))
            End Get
        End Property

        Public ReadOnly Property FilteredInRowCount As Integer
            Get
                If _combo IsNot Nothing Then Return Count
                Dim n As Integer = 0
                For Each r As DataGridViewRow In _grid.BaseRows
                    If r.Visible AndAlso Not r.IsNewRow Then n += 1
                Next
                Return n
            End Get
        End Property

        Public Function GetRowAtVisibleIndex(ByVal index As Integer) As UltraGridRow
            If _combo IsNot Nothing Then Return If(index >= 0 AndAlso index < Count, Item(index), Nothing)
            Dim n As Integer = 0
            For Each r As DataGridViewRow In _grid.BaseRows
                If r.Visible AndAlso Not r.IsNewRow Then
                    If n = index Then Return _grid.WrapRow(r)
                    n += 1
                End If
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Dim list As New List(Of UltraGridRow)
            For i As Integer = 0 To Count - 1
                list.Add(Item(i))
            Next
            Return list.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class SelectedRowsCollection
        Implements IEnumerable(Of UltraGridRow)

        Private ReadOnly _grid As UltraGrid

        Friend Sub New(ByVal grid As UltraGrid)
            _grid = grid
        End Sub

        Private ReadOnly Property List As List(Of UltraGridRow)
            Get
                Dim result As New List(Of DataGridViewRow)
                For Each r As DataGridViewRow In _grid.SelectedRows
                    If Not r.IsNewRow Then result.Add(r)
                Next
                result.Sort(Function(a, b) a.Index.CompareTo(b.Index))
                Return result.ConvertAll(Function(r) _grid.WrapRow(r))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                Return List(index)
            End Get
        End Property

        Public Sub Clear()
            _grid.ClearSelection()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Return List.GetEnumerator
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class Selected
        Friend Sub New(ByVal grid As UltraGrid)
            Rows = New SelectedRowsCollection(grid)
        End Sub
        Public ReadOnly Property Rows As SelectedRowsCollection
    End Class

    ''' <summary>Turns the grid's own events off and on.</summary>
    Public Class GridEventManager
        Private ReadOnly _off As New List(Of GridEventIds)
        Public Property AllEventsEnabled As Boolean = True

        Public Sub SetEnabled(ByVal id As GridEventIds, ByVal enabled As Boolean)
            If enabled Then _off.Remove(id) Else If Not _off.Contains(id) Then _off.Add(id)
        End Sub

        Public Function IsEnabled(ByVal id As GridEventIds) As Boolean
            Return AllEventsEnabled AndAlso Not _off.Contains(id)
        End Function
    End Class
#End Region

#Region " Event args "
    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Public Sub New(ByVal layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal row As UltraGridRow)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As UltraGridRow
    End Class

    Public Class ClickCellEventArgs
        Inherits EventArgs
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
    End Class
#End Region

#Region " UltraGrid "
    ''' <summary>Grid over a DataGridView.</summary>
    Public Class UltraGrid
        Inherits DataGridView

        Private ReadOnly _columns As New Dictionary(Of DataGridViewColumn, UltraGridColumn)
        Private ReadOnly _rows As RowsCollection
        Private _lastActive As DataGridViewRow
        Private _layoutPending As Boolean
        Private _updating As Integer
        Private _source As Object

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)
        Public Event AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs)
        Public Event ClickCell(ByVal sender As Object, ByVal e As ClickCellEventArgs)
        Public Event AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs)
        Public Event AfterSortChange(ByVal sender As Object, ByVal e As BandEventArgs)

        Public Sub New()
            _rows = New RowsCollection(Me)
            DisplayLayout = New UltraGridLayout(Me)
            Selected = New Selected(Me)
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            BackgroundColor = SystemColors.Window
            RowHeadersWidth = 24
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
        Public ReadOnly Property Selected As Selected
        Public ReadOnly Property EventManager As New GridEventManager

        Public Shadows ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        Friend ReadOnly Property BaseRows As DataGridViewRowCollection
            Get
                Return MyBase.Rows
            End Get
        End Property

        ''' <summary>Binds the list; a DataSet shows its first table. InitializeLayout follows once the columns exist.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return If(_source, MyBase.DataSource)
            End Get
            Set(ByVal value As Object)
                If value IsNot Nothing AndAlso value Is DataSource Then Return
                _layoutPending = True
                _source = Nothing
                Dim ds As DataSet = TryCast(value, DataSet)
                Dim table As DataTable = Nothing
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                    table = If(ds.Tables.Contains(DataMember), ds.Tables(DataMember), ds.Tables(0))
                End If
                MyBase.DataSource = Nothing
                MyBase.DataMember = If(table Is Nothing, "", table.TableName)
                If table Is Nothing Then table = TryCast(value, DataTable)
                MyBase.Rows.Clear()
                ' A table with child relations is not bound but copied into read-only text
                ' columns, each child row indented under its parent. Its cells cannot be edited
                ' and rows do not expand or collapse, unlike the library's hierarchical rows.
                If table IsNot Nothing AndAlso table.ChildRelations.Count > 0 Then
                    _source = value
                    FillBands(table)
                ElseIf TypeOf value Is String() Then
                    _source = value
                    FillValues(CType(value, String()))
                Else
                    If Not AutoGenerateColumns Then Columns.Clear()
                    AutoGenerateColumns = True
                    MyBase.DataSource = value
                End If
                DisplayLayout.SetChildBands(If(table Is Nothing, Nothing, table.ChildRelations))
                If _layoutPending AndAlso (value IsNot Nothing AndAlso ColumnCount > 0) Then RaiseLayout()
            End Set
        End Property

        ''' <summary>A DataSet whose first table has child tables: each row is followed by its child rows,
        ''' indented; band 0 gives the columns, a child row shows its own values in the same places.</summary>
        Private Sub FillBands(ByVal table As DataTable)
            AutoGenerateColumns = False
            Columns.Clear()
            Dim count As Integer = table.Columns.Count
            For Each rel As DataRelation In table.ChildRelations
                count = Math.Max(count, rel.ChildTable.Columns.Count)
            Next
            For i As Integer = 0 To count - 1
                Dim name As String = If(i < table.Columns.Count, table.Columns(i).ColumnName, "Column" & i)
                Columns.Add(New DataGridViewTextBoxColumn With {.Name = name, .HeaderText = name, .ReadOnly = True})
            Next
            For Each parent As DataRowView In table.DefaultView
                AddBandRow(parent.Row, 0)
                For Each rel As DataRelation In table.ChildRelations
                    For Each child As DataRow In parent.Row.GetChildRows(rel)
                        AddBandRow(child, 1)
                    Next
                Next
            Next
        End Sub

        ''' <summary>A list of names: one column with the names themselves; the code takes each as a child row
        ''' of the list (HasParent), as it does the files of a report folder.</summary>
        Private Sub FillValues(ByVal values As String())
            AutoGenerateColumns = False
            Columns.Clear()
            Columns.Add(New DataGridViewTextBoxColumn With {.Name = "Value", .HeaderText = "Value", .ReadOnly = True})
            For Each value As String In values
                MyBase.Rows.Add(value)
            Next
        End Sub

        Private Sub AddBandRow(ByVal source As DataRow, ByVal band As Integer)
            Dim values(ColumnCount - 1) As Object
            For i As Integer = 0 To Math.Min(ColumnCount, source.Table.Columns.Count) - 1
                values(i) = source(i)
            Next
            If band > 0 AndAlso values.Length > 0 Then values(0) = "      " & Convert.ToString(values(0))
            Dim index As Integer = MyBase.Rows.Add(values)
            MyBase.Rows(index).Tag = New BandRow With {.Band = band, .Row = source}
        End Sub

        ''' <summary>Hides a shared column that no band shows.</summary>
        Private Sub ApplyChildBands()
            If _source Is Nothing Then Return
            For i As Integer = 0 To ColumnCount - 1
                Dim shown As Boolean = False
                For Each band As UltraGridBand In DisplayLayout.BandList
                    If i < band.Columns.Count AndAlso Not band.Columns(i).Hidden Then shown = True
                Next
                Columns(i).Visible = shown
            Next
        End Sub

        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            If _layoutPending AndAlso ColumnCount > 0 Then RaiseLayout()
        End Sub

        Private Sub RaiseLayout()
            _layoutPending = False
            ApplyAutoFit()
            If EventManager.IsEnabled(GridEventIds.InitializeLayout) Then RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
            ApplyChildBands()
            For Each r As DataGridViewRow In MyBase.Rows
                RaiseInitializeRow(r)
            Next
        End Sub

        Private Sub RaiseInitializeRow(ByVal r As DataGridViewRow)
            If r.IsNewRow OrElse Not EventManager.IsEnabled(GridEventIds.InitializeRow) Then Return
            RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(WrapRow(r)))
        End Sub

        ''' <summary>
        ''' InitializeRow is raised only for rows bound or added. It is not raised again when a
        ''' cell's value changes, as the library does with ReInitialize set.
        ''' </summary>
        Protected Overrides Sub OnRowsAdded(ByVal e As DataGridViewRowsAddedEventArgs)
            MyBase.OnRowsAdded(e)
            If _layoutPending Then Return
            For i As Integer = e.RowIndex To Math.Min(e.RowIndex + e.RowCount, MyBase.Rows.Count) - 1
                RaiseInitializeRow(MyBase.Rows(i))
            Next
        End Sub

        Friend Sub ApplyAutoFit()
            Select Case DisplayLayout.AutoFitStyle
                Case AutoFitStyle.ResizeAllColumns
                    AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                Case AutoFitStyle.ExtendLastColumn
                    AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                    Dim last As DataGridViewColumn = Columns.GetLastColumn(DataGridViewElementStates.Visible, DataGridViewElementStates.None)
                    If last IsNot Nothing Then last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Case Else
                    AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            End Select
        End Sub

        Friend Function WrapColumn(ByVal c As DataGridViewColumn) As UltraGridColumn
            Dim col As UltraGridColumn = Nothing
            If Not _columns.TryGetValue(c, col) Then
                col = New UltraGridColumn(DisplayLayout.Bands(0), If(String.IsNullOrEmpty(c.DataPropertyName), c.Name, c.DataPropertyName), c)
                _columns(c) = col
            End If
            Return col
        End Function

        Protected Overrides Sub OnColumnRemoved(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnRemoved(e)
            _columns.Remove(e.Column)
        End Sub

        ''' <summary>Puts a column of another kind in the place of a column, keeping its name, binding and look.</summary>
        Friend Sub ReplaceColumn(ByVal col As UltraGridColumn, ByVal gc As DataGridViewColumn)
            Dim old As DataGridViewColumn = col.GridColumn
            gc.Name = old.Name
            gc.DataPropertyName = old.DataPropertyName
            gc.HeaderText = old.HeaderText
            gc.Width = old.Width
            gc.Visible = old.Visible
            gc.ReadOnly = old.ReadOnly
            gc.ValueType = old.ValueType
            Dim index As Integer = old.Index
            Columns.RemoveAt(index)
            Columns.Insert(index, gc)
            col.GridColumn = gc
            _columns(gc) = col
        End Sub

        Friend Function FindColumn(ByVal key As String) As DataGridViewColumn
            For Each c As DataGridViewColumn In Columns
                If String.Equals(c.DataPropertyName, key, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(c.Name, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Friend Function CellOf(ByVal row As DataGridViewRow, ByVal key As Object) As DataGridViewCell
            If TypeOf key Is String Then
                Dim c As DataGridViewColumn = FindColumn(CStr(key))
                If c Is Nothing Then Throw New ArgumentException("Key not found: " & CStr(key), "key")
                Return row.Cells(c.Index)
            End If
            Return row.Cells(CInt(key))
        End Function

        Friend Function WrapRow(ByVal r As DataGridViewRow) As UltraGridRow
            If r Is Nothing Then Return Nothing
            Return New UltraGridRow(Me, r)
        End Function

        ''' <summary>The row with the focus; setting it moves the focus there (Nothing clears it).</summary>
        Public Property ActiveRow As UltraGridRow
            Get
                If CurrentRow Is Nothing OrElse CurrentRow.Index < 0 Then Return Nothing
                Return WrapRow(CurrentRow)
            End Get
            Set(ByVal value As UltraGridRow)
                Try
                    If value Is Nothing OrElse value.GridRow Is Nothing Then
                        CurrentCell = Nothing
                    Else
                        Dim cell As DataGridViewCell = Nothing
                        For Each c As DataGridViewCell In value.GridRow.Cells
                            If c.Visible Then
                                cell = c
                                Exit For
                            End If
                        Next
                        If cell IsNot Nothing Then CurrentCell = cell
                    End If
                Catch ex As InvalidOperationException
                End Try
                CheckActiveRow()
            End Set
        End Property

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            CheckActiveRow()
        End Sub

        Private Sub CheckActiveRow()
            Dim now As DataGridViewRow = CurrentRow
            If now Is _lastActive Then Return
            _lastActive = now
            If now IsNot Nothing AndAlso EventManager.IsEnabled(GridEventIds.AfterRowActivate) Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
            MyBase.OnSelectionChanged(e)
            If EventManager.IsEnabled(GridEventIds.AfterSelectChange) Then RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs)
        End Sub

        Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse Not EventManager.IsEnabled(GridEventIds.ClickCell) Then Return
            RaiseEvent ClickCell(Me, New ClickCellEventArgs)
        End Sub

        Protected Overrides Sub OnSorted(ByVal e As EventArgs)
            MyBase.OnSorted(e)
            If EventManager.IsEnabled(GridEventIds.AfterSortChange) Then RaiseEvent AfterSortChange(Me, New BandEventArgs)
        End Sub

        ''' <summary>Shows a column's ValueList: its text, or its picture for picture lists.</summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If e.ColumnIndex < 0 Then Return
            Dim vl As ValueList = WrapColumn(Columns(e.ColumnIndex)).ValueList
            If vl Is Nothing OrElse vl.DisplayStyle = ValueListDisplayStyle.Picture Then Return
            Dim item As ValueListItem = vl.Find(e.Value)
            If item IsNot Nothing AndAlso item.DisplayText IsNot Nothing Then
                e.Value = item.DisplayText
                e.FormattingApplied = True
            End If
        End Sub

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim vl As ValueList = WrapColumn(Columns(e.ColumnIndex)).ValueList
            If vl Is Nothing Then Return
            Dim item As ValueListItem = vl.Find(e.Value)
            Dim img As Image = If(item Is Nothing, Nothing, TryCast(item.Appearance.Image, Image))
            If vl.DisplayStyle <> ValueListDisplayStyle.Picture AndAlso img Is Nothing Then Return
            Dim selected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
            e.PaintBackground(e.ClipBounds, selected)
            Dim size As Integer = Math.Min(16, e.CellBounds.Height - 2)
            Dim x As Integer = e.CellBounds.Left + (e.CellBounds.Width - size) \ 2
            If vl.DisplayStyle <> ValueListDisplayStyle.Picture Then
                x = e.CellBounds.Left + 2
                Dim text As String = If(item.DisplayText, Convert.ToString(e.Value))
                Dim r As New Rectangle(x + size + 2, e.CellBounds.Top, Math.Max(0, e.CellBounds.Width - size - 4), e.CellBounds.Height)
                TextRenderer.DrawText(e.Graphics, text, e.CellStyle.Font, r, If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
            End If
            If img IsNot Nothing Then e.Graphics.DrawImage(img, x, e.CellBounds.Top + (e.CellBounds.Height - size) \ 2, size, size)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            MyBase.OnDataError(False, e)
        End Sub

        ''' <summary>
        ''' SuspendLayout only holds back layout, so the grid still paints between BeginUpdate and
        ''' EndUpdate. The library's BeginUpdate stops painting until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            _updating += 1
            SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If _updating = 0 Then Return
            _updating -= 1
            ResumeLayout()
            If _updating = 0 Then Invalidate()
        End Sub

        Public Sub DeleteSelectedRows(Optional ByVal displayPrompt As Boolean = True)
            If displayPrompt AndAlso SelectedRows.Count > 0 AndAlso MessageBox.Show("Delete the selected rows?", "Delete", MessageBoxButtons.YesNo) <> DialogResult.Yes Then Return
            For Each r As DataGridViewRow In SelectedRows.Cast(Of DataGridViewRow).ToArray
                If r.IsNewRow Then Continue For
                If TypeOf r.DataBoundItem Is DataRowView Then CType(r.DataBoundItem, DataRowView).Delete() Else MyBase.Rows.Remove(r)
            Next
        End Sub

        Friend Function AddNewRow() As UltraGridRow
            If MyBase.DataSource Is Nothing OrElse BindingContext Is Nothing Then Return Nothing
            Dim cm As CurrencyManager = CType(BindingContext(MyBase.DataSource, DataMember), CurrencyManager)
            cm.AddNew()
            If cm.Position < 0 OrElse cm.Position >= MyBase.Rows.Count Then Return Nothing
            Dim row As UltraGridRow = WrapRow(MyBase.Rows(cm.Position))
            ActiveRow = row
            Return row
        End Function
    End Class
#End Region

#Region " UltraCombo "
    ''' <summary>Drop-down over a list; the drop-down shows the columns not hidden, the box the display column.</summary>
    Public Class UltraCombo
        Inherits ComboBox
        Implements ISupportInitialize

        Private _valueMember As String = ""
        Private _displayMember As String = ""
        Private _lastValue As Object
        Private _quiet As Boolean
        Private _source As Object
        Private _unmatched As Object
        Private ReadOnly _rows As RowsCollection

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event AfterCloseUp(ByVal sender As Object, ByVal e As EventArgs)
        Public Event BeforeDropDown(ByVal sender As Object, ByVal e As CancelEventArgs)
        Public Event ValueChanged As EventHandler

        Public Sub New()
            _rows = New RowsCollection(Me)
            DisplayLayout = New UltraGridLayout(Me)
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
        Public ReadOnly Property CheckedListSettings As New CheckedListSettings
        Public ReadOnly Property Layouts As New LayoutsCollection
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property Appearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
        ''' <summary>
        ''' Stored only: the drop-down width comes from the visible column widths (FitDropDownWidth)
        ''' and its height from the ComboBox. The library sizes the drop-down by this setting.
        ''' </summary>
        Public Property PreferredDropDownSize As Size
        Public Property UseOsThemes As DefaultableBoolean

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        Public Shadows Property DropDownStyle As UltraComboStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, UltraComboStyle.DropDownList, UltraComboStyle.DropDown)
            End Get
            Set(ByVal value As UltraComboStyle)
                MyBase.DropDownStyle = If(value = UltraComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>Binds the list (a DataSet gives its first table); no row is chosen afterwards. The list is
        ''' reached through a BindingSource of its own, so combos bound to one table choose apart.</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                Dim text As String = Me.Text
                Dim list As Object = value
                _quiet = True
                _source = value
                If TypeOf value Is DataSet AndAlso CType(value, DataSet).Tables.Count > 0 Then list = CType(value, DataSet).Tables(0)
                ' A list of texts binds its Nothing entries as empty ones.
                If TypeOf list Is String() Then list = Array.ConvertAll(CType(list, String()), Function(s) If(s, ""))
                MyBase.DataSource = Nothing
                If list IsNot Nothing Then
                    DisplayLayout.Bands(0).Columns.Fill(ListBindingHelper.GetListItemProperties(list))
                    MyBase.DataSource = New BindingSource(list, "")
                    ApplyMembers()
                    RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
                    FitDropDownWidth()
                    SelectedIndex = -1
                    If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList Then Me.Text = text
                    If _unmatched IsNot Nothing Then Me.Value = _unmatched
                End If
                _quiet = False
                _lastValue = Value
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                _valueMember = If(value, "")
                ApplyMembers()
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = If(value, "")
                ApplyMembers()
            End Set
        End Property

        ''' <summary>The box shows DisplayMember, else ValueMember, else the first column.</summary>
        Private Sub ApplyMembers()
            If MyBase.DataSource Is Nothing Then Return
            Dim cols As ColumnsCollection = DisplayLayout.Bands(0).Columns
            Dim display As String = If(_displayMember <> "", _displayMember, If(_valueMember <> "", _valueMember, If(cols.Count > 0, cols(0).Key, "")))
            Dim index As Integer = SelectedIndex
            Dim wasQuiet As Boolean = _quiet
            _quiet = True
            If Items.Count > 0 AndAlso TypeOf Items(0) Is String Then display = ""
            If display <> "" AndAlso cols.Exists(display) AndAlso MyBase.DisplayMember <> display Then MyBase.DisplayMember = display
            If _valueMember <> "" AndAlso cols.Exists(_valueMember) AndAlso MyBase.ValueMember <> _valueMember Then MyBase.ValueMember = _valueMember
            If SelectedIndex <> index Then SelectedIndex = index
            _quiet = wasQuiet
        End Sub

        Private Function ValueOf(ByVal index As Integer) As Object
            Dim member As String = If(_valueMember <> "", _valueMember, MyBase.DisplayMember)
            Dim item As Object = Items(index)
            If member = "" Then Return item
            Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(member, True)
            Return If(p Is Nothing, item, p.GetValue(item))
        End Function

        ''' <summary>The chosen row's ValueMember value; with no row chosen, the text typed (Nothing if empty).
        ''' A value not in the list is chosen once a list that holds it is bound.</summary>
        Public Property Value As Object
            Get
                If SelectedIndex >= 0 Then Return ValueOf(SelectedIndex)
                Return If(Text = "", Nothing, Text)
            End Get
            Set(ByVal value As Object)
                _unmatched = Nothing
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    SelectedIndex = -1
                    Text = ""
                    Return
                End If
                For i As Integer = 0 To Items.Count - 1
                    Dim v As Object = ValueOf(i)
                    If v IsNot Nothing AndAlso Not TypeOf v Is DBNull AndAlso String.Equals(v.ToString, value.ToString, StringComparison.OrdinalIgnoreCase) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
                _unmatched = value
                If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList Then Text = value.ToString
                CheckValueChanged()
            End Set
        End Property

        ''' <summary>Empty text (or Nothing) leaves no row chosen, as on the real combo.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then
                    ' Twice: the first moves the bound list's position to row 0, which chooses that row again.
                    SelectedIndex = -1
                    SelectedIndex = -1
                End If
                MyBase.Text = value
            End Set
        End Property

        Public Property SelectedRow As UltraGridRow
            Get
                Return If(SelectedIndex >= 0, Rows(SelectedIndex), Nothing)
            End Get
            Set(ByVal value As UltraGridRow)
                SelectedIndex = If(value Is Nothing, -1, value.Index)
            End Set
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return SelectedRow
            End Get
            Set(ByVal value As UltraGridRow)
                SelectedRow = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub CheckValueChanged()
            If _quiet Then Return
            Dim now As Object = Value
            If Object.Equals(now, _lastValue) Then Return
            _lastValue = now
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            CheckValueChanged()
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            CheckValueChanged()
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            Dim args As New CancelEventArgs
            RaiseEvent BeforeDropDown(Me, args)
            If args.Cancel Then
                BeginInvoke(New MethodInvoker(Sub() DroppedDown = False))
                Return
            End If
            FitDropDownWidth()
            MyBase.OnDropDown(e)
        End Sub

        Private Sub FitDropDownWidth()
            Dim total As Integer = 0
            For Each c As UltraGridColumn In VisibleColumns()
                total += c.Width
            Next
            DropDownWidth = Math.Max(Width, total + SystemInformation.VerticalScrollBarWidth + 4)
        End Sub

        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent AfterCloseUp(Me, EventArgs.Empty)
        End Sub

        Private Function VisibleColumns() As List(Of UltraGridColumn)
            Dim result As New List(Of UltraGridColumn)
            If MyBase.DataSource Is Nothing Then Return result
            For Each c As UltraGridColumn In DisplayLayout.Bands(0).Columns
                If Not c.Hidden Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>Items in the list show each column not hidden, side by side; the box shows the display text.</summary>
        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            Dim color As Color = If((e.State And DrawItemState.Selected) <> 0, SystemColors.HighlightText, ForeColor)
            Dim cols As List(Of UltraGridColumn) = VisibleColumns()
            ' A combo with fewer than two visible columns draws plain item text. With more, the
            ' columns are drawn side by side, without the header row that the library's drop-down
            ' grid shows.
            If (e.State And DrawItemState.ComboBoxEdit) <> 0 OrElse cols.Count < 2 Then
                TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), Font, e.Bounds, color, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Return
            End If
            Dim x As Integer = e.Bounds.Left
            Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Items(e.Index))
            For Each c As UltraGridColumn In cols
                Dim p As PropertyDescriptor = props.Find(c.Key, True)
                Dim v As Object = If(p Is Nothing, Nothing, p.GetValue(Items(e.Index)))
                Dim r As New Rectangle(x, e.Bounds.Top, c.Width, e.Bounds.Height)
                Dim text As String = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
                Dim item As ValueListItem = If(c.ValueList Is Nothing, Nothing, c.ValueList.Find(v))
                If c.ValueList IsNot Nothing Then
                    If c.ValueList.DisplayStyle = ValueListDisplayStyle.Picture Then text = "" Else If item IsNot Nothing AndAlso item.DisplayText IsNot Nothing Then text = item.DisplayText
                    Dim img As Image = If(item Is Nothing, Nothing, TryCast(item.Appearance.Image, Image))
                    If img IsNot Nothing Then
                        Dim size As Integer = Math.Min(16, r.Height)
                        e.Graphics.DrawImage(img, If(text = "", r.Left + (r.Width - size) \ 2, r.Left), r.Top + (r.Height - size) \ 2, size, size)
                        If text <> "" Then r = New Rectangle(r.Left + size + 2, r.Top, Math.Max(0, r.Width - size - 2), r.Height)
                    End If
                End If
                TextRenderer.DrawText(e.Graphics, text, Font, r, color, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                x += c.Width
            Next
        End Sub
    End Class
#End Region

#Region " Printing "
    Public Class PrintDocumentSection
        Public Property TextLeft As String
        Public Property BorderStyle As UIElementBorderStyle
        Public ReadOnly Property Appearance As New Appearance
    End Class

    ''' <summary>Prints a grid's visible columns and rows, a header and a footer on each page.</summary>
    Public Class UltraGridPrintDocument
        Inherits PrintDocument

        Private _next As Integer

        Public Property Grid As UltraGrid
        Public Property FitWidthToPages As Integer
        Public ReadOnly Property Header As New PrintDocumentSection
        Public ReadOnly Property Footer As New PrintDocumentSection

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            MyBase.OnBeginPrint(e)
            _next = 0
        End Sub

        Private Function SectionFont(ByVal section As PrintDocumentSection, ByVal baseFont As Font) As Font
            If section.Appearance.FontData.Bold = DefaultableBoolean.True Then Return New Font(baseFont, FontStyle.Bold)
            Return baseFont
        End Function

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim g As Graphics = e.Graphics
            Dim area As Rectangle = e.MarginBounds
            Dim font As New Font("Arial", 8)
            Dim y As Single = area.Top
            ' Header and footer TextLeft are drawn exactly as written. Tokens such as [Page #],
            ' which the library replaces, stay literal here.
            If Not String.IsNullOrEmpty(Header.TextLeft) Then
                Dim hf As Font = SectionFont(Header, font)
                g.DrawString(Header.TextLeft, hf, Brushes.Black, area.Left, y)
                y += hf.GetHeight(g) + 6
            End If
            Dim footerHeight As Single = If(String.IsNullOrEmpty(Footer.TextLeft), 0, font.GetHeight(g) + 6)
            If Grid Is Nothing Then
                e.HasMorePages = False
                Return
            End If

            Dim cols As New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In Grid.Columns
                If c.Visible Then cols.Add(c)
            Next
            cols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim total As Integer = 0
            For Each c As DataGridViewColumn In cols
                total += c.Width
            Next
            Dim scale As Single = 1
            ' Any positive FitWidthToPages shrinks the columns to one page width, and only when
            ' they are wider than it; the library spreads the width over that many pages. With 0,
            ' columns past the right margin are drawn beyond it rather than on further pages.
            If FitWidthToPages > 0 AndAlso total > area.Width Then scale = CSng(area.Width / total)
            Dim lineHeight As Single = font.GetHeight(g) + 4

            Dim x As Single = area.Left
            For Each c As DataGridViewColumn In cols
                Dim w As Single = c.Width * scale
                g.DrawRectangle(Pens.Gray, x, y, w, lineHeight)
                g.DrawString(c.HeaderText, New Font(font, FontStyle.Bold), Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineHeight - 2))
                x += w
            Next
            y += lineHeight

            Dim rows As RowsCollection = Grid.Rows
            While _next < rows.Count AndAlso y + lineHeight <= area.Bottom - footerHeight
                Dim row As DataGridViewRow = rows(_next).GridRow
                _next += 1
                If Not row.Visible Then Continue While
                x = area.Left
                For Each c As DataGridViewColumn In cols
                    Dim w As Single = c.Width * scale
                    Dim v As Object = row.Cells(c.Index).FormattedValue
                    g.DrawRectangle(Pens.LightGray, x, y, w, lineHeight)
                    g.DrawString(If(v Is Nothing, "", v.ToString), font, Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineHeight - 2))
                    x += w
                Next
                y += lineHeight
            End While

            If footerHeight > 0 Then
                g.DrawString(Footer.TextLeft, SectionFont(Footer, font), Brushes.Black, area.Left, area.Bottom - footerHeight + 4)
            End If
            e.HasMorePages = _next < rows.Count
        End Sub
    End Class
#End Region

End Namespace
