' Stand-in for the Xceed grid's unbound row model: rows, cells, columns, groups, detail grids, the combo
' viewer/editor and the enums the designers set. Rows are added by code (DataRows.AddNew, Cells("F").Value,
' EndEdit); the GridControl (GridControl.vb) shows them on a DataGridView and raises the cell and row events.
Imports Xceed.Grid.Collections

Namespace Xceed.Grid

    Public Enum GridScrollBars
        None
        Horizontal
        Vertical
        Both
    End Enum

    ' Only kept: the DataGridView decides when a cell editor shows.
    <Flags>
    Public Enum CellEditorDisplayConditions
        None = 0
        MouseOverCell = 1
        MouseOverRow = 2
        RowIsBeingEdited = 4
        RowIsCurrent = 8
        CellIsCurrent = 16
        Always = 32
    End Enum

    ' What rows and columns need from the grid (GridControl or DetailGrid) that holds them.
    Friend Interface IGridPart
        ReadOnly Property Columns As ColumnList
        ReadOnly Property DataRowTemplate As DataRow
        Function Root() As GridControl
        Sub RowAdded(ByVal row As DataRow)
    End Interface

    ' Stands in for Row: back colour and visibility of any grid row (data, header, group rows).
    Public MustInherit Class Row
        Implements ISupportInitialize

        Private m_backColor As Color = Color.Empty
        Private m_visible As Boolean = True
        Friend Owner As IGridPart

        Public Property BackColor As Color
            Get
                Return m_backColor
            End Get
            Set(ByVal value As Color)
                m_backColor = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Changed()
            End Set
        End Property

        Friend Overridable Sub Changed()
            Dim g = If(Owner Is Nothing, Nothing, Owner.Root())
            If g IsNot Nothing Then g.Touch()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Stands in for CellRow: a row with one cell per column and an edit state.
    Public Class CellRow
        Inherits Row

        Private ReadOnly m_cells As New CellList()
        Private m_editing As Boolean

        Public Event EditEnded As EventHandler

        ' Cells follow the columns of the grid the row belongs to (columns added later get a cell too).
        Public ReadOnly Property Cells As CellList
            Get
                If Owner IsNot Nothing AndAlso m_cells.Count < Owner.Columns.Count Then
                    For Each col As Column In Owner.Columns
                        If m_cells.Find(col.FieldName) Is Nothing Then m_cells.Add(New DataCell(Me, col))
                    Next
                End If
                Return m_cells
            End Get
        End Property

        Public ReadOnly Property IsBeingEdited As Boolean
            Get
                Return m_editing
            End Get
        End Property

        Public Sub BeginEdit()
            m_editing = True
        End Sub

        ' Ends the edit (a pending edit on screen is committed first) and raises EditEnded.
        Public Sub EndEdit()
            Dim g = If(Owner Is Nothing, Nothing, Owner.Root())
            If g IsNot Nothing Then g.CommitScreenEdit(Me)
            If Not m_editing Then Return
            m_editing = False
            RaiseEvent EditEnded(Me, EventArgs.Empty)
            Changed()
        End Sub

        Friend Sub CancelEditState()
            m_editing = False
        End Sub

        Friend Overrides Sub Changed()
            Dim g = If(Owner Is Nothing, Nothing, Owner.Root())
            If g IsNot Nothing Then g.RowChanged(Me)
        End Sub

        Friend Sub CellChanged(ByVal cell As Cell)
            Dim g = If(Owner Is Nothing, Nothing, Owner.Root())
            If g IsNot Nothing Then g.CellChanged(cell)
        End Sub
    End Class

    ' Stands in for DataRow: a data row, also used as the template of new rows; it owns its detail grids.
    Public Class DataRow
        Inherits CellRow

        Private ReadOnly m_details As New DetailGridList()

        Public ReadOnly Property DetailGrids As DetailGridList
            Get
                Return m_details
            End Get
        End Property

        Friend ReadOnly Property Grid As IGridPart
            Get
                Return Owner
            End Get
        End Property
    End Class

    ' Stands in for ColumnManagerRow: the row of column titles (clicking a title sorts).
    Public Class ColumnManagerRow
        Inherits Row
    End Class

    ' Stands in for GroupByRow: the strip above the grid that names the grouping.
    Public Class GroupByRow
        Inherits Row
    End Class

    ' Stands in for GroupManagerRow: a group's header; %GROUPKEY% and %GROUPTITLE% in TitleFormat are replaced.
    Public Class GroupManagerRow
        Inherits Row

        Public Property TitleFormat As String = "%GROUPTITLE%: %GROUPKEY%"
    End Class

    ' Stands in for Cell: value, field, read-only state and the cell's mouse, edit and drag events.
    Public Class Cell
        Private ReadOnly m_row As CellRow
        Private ReadOnly m_column As Column
        Private m_value As Object
        Private m_readOnly As Boolean?

        Public Event DoubleClick As EventHandler
        Public Event EditLeft As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event DragEnter As DragEventHandler

        Friend Sub New(ByVal row As CellRow, ByVal column As Column)
            m_row = row
            m_column = column
        End Sub

        Public ReadOnly Property ParentRow As CellRow
            Get
                Return m_row
            End Get
        End Property

        Friend ReadOnly Property ParentColumn As Column
            Get
                Return m_column
            End Get
        End Property

        Public ReadOnly Property FieldName As String
            Get
                Return m_column.FieldName
            End Get
        End Property

        Public Property Value As Object
            Get
                Return m_value
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is DBNull Then value = Nothing
                m_value = value
                m_row.CellChanged(Me)
            End Set
        End Property

        ' The column's setting unless set on the cell.
        Public Property [ReadOnly] As Boolean
            Get
                Return If(m_readOnly, m_column.ReadOnly)
            End Get
            Set(ByVal value As Boolean)
                m_readOnly = value
            End Set
        End Property

        ' Takes a value typed in on screen without sending it back to the screen.
        Friend Sub SetFromScreen(ByVal value As Object)
            If TypeOf value Is DBNull Then value = Nothing
            m_value = value
        End Sub

        Friend Sub RaiseDoubleClick()
            RaiseEvent DoubleClick(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseEditLeft()
            RaiseEvent EditLeft(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseMouse(ByVal kind As Integer, ByVal e As MouseEventArgs)
            Select Case kind
                Case 0 : RaiseEvent MouseDown(Me, e)
                Case 1 : RaiseEvent MouseUp(Me, e)
                Case Else : RaiseEvent MouseMove(Me, e)
            End Select
        End Sub

        Friend Sub RaiseDragEnter(ByVal e As DragEventArgs)
            RaiseEvent DragEnter(Me, e)
        End Sub
    End Class

    ' Stands in for DataCell: the cell of a data row.
    Public Class DataCell
        Inherits Cell

        Friend Sub New(ByVal row As CellRow, ByVal column As Column)
            MyBase.New(row, column)
        End Sub

        Public Property AllowDrop As Boolean
    End Class

    ' Stands in for Column: a field of the rows, with title, width, format, visibility and read-only state.
    Public Class Column
        Private m_title As String
        Private m_visible As Boolean = True
        Private m_width As Integer = 100
        Friend Owner As IGridPart

        Public Sub New(ByVal fieldName As String)
            Me.New(fieldName, GetType(Object))
        End Sub

        Public Sub New(ByVal fieldName As String, ByVal dataType As Type)
            Me.FieldName = fieldName
            Me.DataType = If(dataType, GetType(Object))
            m_title = fieldName
        End Sub

        Public ReadOnly Property FieldName As String
        Public ReadOnly Property DataType As Type
        Public Property [ReadOnly] As Boolean
        Public Property FormatSpecifier As String = ""
        Public Property CellEditorManager As Editors.CellEditorManager
        Public Property CellViewerManager As Viewers.CellViewerManager

        Public Property Title As String
            Get
                Return m_title
            End Get
            Set(ByVal value As String)
                m_title = value
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(ByVal value As Integer)
                m_width = value
                Changed()
            End Set
        End Property

        Private Sub Changed()
            Dim g = If(Owner Is Nothing, Nothing, Owner.Root())
            If g IsNot Nothing Then g.Touch()
        End Sub

        ' The text a cell of this column shows: the combo's display text or the value through FormatSpecifier.
        Friend Function Display(ByVal value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            Dim list = If(CellViewerManager IsNot Nothing, CellViewerManager.Items(), If(CellEditorManager IsNot Nothing, CellEditorManager.Items(), Nothing))
            If list IsNot Nothing Then
                For Each it In list
                    If Object.Equals(it.Key, value) OrElse Convert.ToString(it.Key) = Convert.ToString(value) Then Return it.Value
                Next
            End If
            If Not String.IsNullOrEmpty(FormatSpecifier) AndAlso TypeOf value Is IFormattable Then
                Try
                    If FormatSpecifier.Contains("{0") Then Return String.Format(FormatSpecifier, value)
                    Return DirectCast(value, IFormattable).ToString(FormatSpecifier, Globalization.CultureInfo.CurrentCulture)
                Catch ex As FormatException
                End Try
            End If
            Return Convert.ToString(value)
        End Function
    End Class

    ' Stands in for Group: groups the rows by the value of the GroupBy field, under its GroupManagerRow header.
    Public Class Group
        Private ReadOnly m_headers As New RowList(Nothing)

        Public Property GroupBy As String

        Public ReadOnly Property HeaderRows As RowList
            Get
                Return m_headers
            End Get
        End Property

        Friend Function Title(ByVal key As Object, ByVal columnTitle As String) As String
            Dim fmt = "%GROUPTITLE%: %GROUPKEY%"
            For Each r In m_headers
                If TypeOf r Is GroupManagerRow Then fmt = DirectCast(r, GroupManagerRow).TitleFormat
            Next
            Return fmt.Replace("%GROUPKEY%", Convert.ToString(key)).Replace("%GROUPTITLE%", columnTitle)
        End Function
    End Class

    Public Delegate Sub InitializingDetailGridEventHandler(ByVal sender As Object, ByVal e As InitializingDetailGridEventArgs)

    ' Carries the detail grid just made for a master row.
    Public Class InitializingDetailGridEventArgs
        Inherits EventArgs

        Public Sub New(ByVal grid As DetailGrid)
            Me.Grid = grid
        End Sub

        Public ReadOnly Property Grid As DetailGrid
    End Class

    ' Stands in for DetailGrid. The one the designer makes is a template: each master row gets its own copy
    ' (same columns, row template and header rows). Expanding or collapsing a copy raises CollapsedChanged on
    ' the copy and on its template, with the copy as sender.
    Public Class DetailGrid
        Implements ISupportInitialize, IGridPart

        Private ReadOnly m_columns As ColumnList
        Private ReadOnly m_rows As DataRowList
        Private ReadOnly m_headers As RowList
        Private m_template As DetailGrid
        Private m_parent As DataRow
        Private m_collapsed As Boolean

        Public Event CollapsedChanged As EventHandler

        Public Sub New()
            m_columns = New ColumnList(Me)
            m_rows = New DataRowList(Me)
            m_headers = New RowList(Me)
        End Sub

        Public ReadOnly Property Columns As ColumnList Implements IGridPart.Columns
            Get
                Return m_columns
            End Get
        End Property

        Public ReadOnly Property DataRows As DataRowList
            Get
                Return m_rows
            End Get
        End Property

        Public ReadOnly Property HeaderRows As RowList
            Get
                Return m_headers
            End Get
        End Property

        Public Property DataRowTemplate As DataRow Implements IGridPart.DataRowTemplate
        Public Property CellEditorDisplayConditions As CellEditorDisplayConditions

        Public ReadOnly Property ParentDataRow As DataRow
            Get
                Return m_parent
            End Get
        End Property

        Public ReadOnly Property Collapsed As Boolean
            Get
                Return m_collapsed
            End Get
        End Property

        Public Sub Expand()
            SetCollapsed(False)
        End Sub

        Public Sub Collapse()
            SetCollapsed(True)
        End Sub

        Private Sub SetCollapsed(ByVal value As Boolean)
            If m_collapsed = value Then Return
            m_collapsed = value
            Dim g = Root()
            If g IsNot Nothing Then g.Touch()
            RaiseCollapsedChanged(Me)
            If m_template IsNot Nothing Then m_template.RaiseCollapsedChanged(Me)
        End Sub

        Private Sub RaiseCollapsedChanged(ByVal sender As DetailGrid)
            RaiseEvent CollapsedChanged(sender, EventArgs.Empty)
        End Sub

        ' The copy this template gives the master row.
        Friend Function CreateFor(ByVal parent As DataRow) As DetailGrid
            Dim d As New DetailGrid() With {.m_template = Me, .m_parent = parent, .DataRowTemplate = DataRowTemplate,
                                            .CellEditorDisplayConditions = CellEditorDisplayConditions}
            For Each c In m_columns
                d.m_columns.AddShared(c)
            Next
            For Each h In m_headers
                d.m_headers.AddShared(h)
            Next
            Return d
        End Function

        Friend Function Root() As GridControl Implements IGridPart.Root
            If m_parent Is Nothing OrElse m_parent.Grid Is Nothing Then Return Nothing
            Return m_parent.Grid.Root()
        End Function

        Friend Sub RowAdded(ByVal row As DataRow) Implements IGridPart.RowAdded
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Dim g = Root()
            If g IsNot Nothing Then g.Touch()
        End Sub
    End Class

End Namespace

Namespace Xceed.Grid.Editors
    ' Stands in for the base of cell editors.
    Public MustInherit Class CellEditorManager
        Friend MustOverride Function Items() As List(Of KeyValuePair(Of Object, String))
    End Class

    ' Stands in for ComboBoxEditor: the cell is edited with a drop-down of DataSource's items (ValueMember stored).
    Public Class ComboBoxEditor
        Inherits CellEditorManager

        Public Property DataSource As Object
        Public Property ValueMember As String
        Public Property DisplayFormat As String

        Friend Overrides Function Items() As List(Of KeyValuePair(Of Object, String))
            Return ComboList.Build(DataSource, ValueMember, DisplayFormat)
        End Function
    End Class

    ' Reads the items of a combo: the ValueMember property as value, DisplayFormat with %PROPERTY% filled in as text.
    Friend Module ComboList
        Function Build(ByVal source As Object, ByVal valueMember As String, ByVal displayFormat As String) As List(Of KeyValuePair(Of Object, String))
            Dim res As New List(Of KeyValuePair(Of Object, String))
            Dim items = TryCast(source, IEnumerable)
            If items Is Nothing Then Return res
            For Each item In items
                Dim v = Prop(item, valueMember)
                Dim text = Convert.ToString(v)
                If Not String.IsNullOrEmpty(displayFormat) Then
                    text = System.Text.RegularExpressions.Regex.Replace(displayFormat, "%(\w+)%", Function(m) Convert.ToString(Prop(item, m.Groups(1).Value)))
                End If
                res.Add(New KeyValuePair(Of Object, String)(v, text))
            Next
            Return res
        End Function

        Private Function Prop(ByVal item As Object, ByVal name As String) As Object
            If item Is Nothing OrElse String.IsNullOrEmpty(name) Then Return item
            Dim p = item.GetType().GetProperty(name)
            Return If(p Is Nothing, Nothing, p.GetValue(item, Nothing))
        End Function
    End Module
End Namespace

Namespace Xceed.Grid.Viewers
    ' Stands in for the base of cell viewers.
    Public MustInherit Class CellViewerManager
        Friend MustOverride Function Items() As List(Of KeyValuePair(Of Object, String))
    End Class

    ' Stands in for ComboBoxViewer: the cell shows the DisplayFormat text of the item whose ValueMember is its value.
    Public Class ComboBoxViewer
        Inherits CellViewerManager

        Public Property DataSource As Object
        Public Property ValueMember As String
        Public Property DisplayFormat As String

        Friend Overrides Function Items() As List(Of KeyValuePair(Of Object, String))
            Return Editors.ComboList.Build(DataSource, ValueMember, DisplayFormat)
        End Function
    End Class
End Namespace

Namespace Xceed.Grid.Collections
    ' Stands in for CellList: cells by field name (an unknown field gives Nothing) or by position.
    Public Class CellList
        Inherits ObjectModel.Collection(Of Cell)

        Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As Cell
            Get
                Return Find(fieldName)
            End Get
        End Property

        Friend Function Find(ByVal fieldName As String) As Cell
            For Each c In Me
                If String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function
    End Class

    ' Stands in for ColumnList: the columns of a grid, by position or field name.
    Public Class ColumnList
        Inherits ObjectModel.Collection(Of Column)

        Private ReadOnly m_owner As IGridPart

        Friend Sub New(ByVal owner As IGridPart)
            m_owner = owner
        End Sub

        Friend Function Find(ByVal fieldName As String) As Column
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Sub AddShared(ByVal col As Column)
            MyBase.InsertItem(Count, col)
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Column)
            item.Owner = m_owner
            MyBase.InsertItem(index, item)
            Touch()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Touch()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Touch()
        End Sub

        Private Sub Touch()
            Dim g = If(m_owner Is Nothing, Nothing, m_owner.Root())
            If g IsNot Nothing Then g.Touch()
        End Sub
    End Class

    ' Stands in for DataRowList: AddNew makes a row from the grid's DataRowTemplate (with its BackColor),
    ' one cell per column, already in the list and in edit until EndEdit.
    Public Class DataRowList
        Inherits ObjectModel.Collection(Of DataRow)

        Private ReadOnly m_owner As IGridPart

        Friend Sub New(ByVal owner As IGridPart)
            m_owner = owner
        End Sub

        Public Function AddNew() As DataRow
            Dim r As New DataRow()
            Dim t = m_owner.DataRowTemplate
            If t IsNot Nothing Then r.BackColor = t.BackColor
            Add(r)
            r.BeginEdit()
            m_owner.RowAdded(r)
            Return r
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataRow)
            item.Owner = m_owner
            MyBase.InsertItem(index, item)
            Touch()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            Touch()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each r In Me
                r.Owner = Nothing
            Next
            MyBase.ClearItems()
            Touch()
        End Sub

        Private Sub Touch()
            Dim g = m_owner.Root()
            If g IsNot Nothing Then g.Touch()
        End Sub
    End Class

    ' Stands in for the lists of header rows, fixed rows and selected rows.
    Public Class RowList
        Inherits ObjectModel.Collection(Of Row)

        Private ReadOnly m_owner As IGridPart

        Friend Sub New(ByVal owner As IGridPart)
            m_owner = owner
        End Sub

        Friend Sub AddShared(ByVal r As Row)
            MyBase.InsertItem(Count, r)
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Row)
            If m_owner IsNot Nothing Then item.Owner = m_owner
            MyBase.InsertItem(index, item)
            Dim g = If(m_owner Is Nothing, Nothing, m_owner.Root())
            If g IsNot Nothing Then g.Touch()
        End Sub
    End Class

    ' Stands in for the list of a master row's detail grids, and of a grid's detail grid templates.
    Public Class DetailGridList
        Inherits ObjectModel.Collection(Of DetailGrid)
    End Class

    ' Stands in for the list of a grid's group templates.
    Public Class GroupList
        Inherits ObjectModel.Collection(Of Group)
    End Class
End Namespace
