' Stand-in for DevExpress.XtraGrid.Views (BaseView, GridView, their options, event arguments and
' view info): a façade over the DataGridView that the GridControl stand-in hosts. The view keeps the
' rows itself (filtered and sorted, row handle = position) and binds them to the DataGridView.
Imports System.Drawing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid.Views.Base

    Public Enum ScrollVisibility
        Auto
        Always
        Never
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    ''' <summary>A view of a GridControl: update locks and layout persistence.</summary>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private m_grid As GridControl
        Private lockCount As Integer
        Public Property Name As String = ""

        Public Property GridControl As GridControl
            Get
                Return m_grid
            End Get
            Set(value As GridControl)
                m_grid = value
                If value IsNot Nothing AndAlso value.MainView Is Me Then LayoutChanged()
            End Set
        End Property

        ''' <summary>True while this view or its control is between Begin and End (Init or Update).</summary>
        Friend ReadOnly Property Locked As Boolean
            Get
                Return lockCount > 0 OrElse (m_grid IsNot Nothing AndAlso m_grid.Locked)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            lockCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        Public Overridable Sub BeginUpdate()
            lockCount += 1
        End Sub

        Public Overridable Sub EndUpdate()
            If lockCount > 0 Then lockCount -= 1
            If Not Locked Then LayoutChanged()
        End Sub

        ''' <summary>Applies every pending change of columns, options and data to the screen.</summary>
        Public MustOverride Sub LayoutChanged()
        Friend MustOverride Sub DataSourceChanged()
        Public MustOverride Sub SaveLayoutToStream(stream As IO.Stream)
        Public MustOverride Sub RestoreLayoutFromStream(stream As IO.Stream)

        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            m_grid = Nothing
        End Sub
    End Class

    ''' <summary>A column was resized by the user.</summary>
    Public Class ColumnEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>A cell was edited.</summary>
    Public Class CellValueChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The user started dragging a column header.</summary>
    Public Class DragObjectStartEventArgs
        Inherits EventArgs
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Menu

    ''' <summary>A view's pop-up menu; its items are shown in a ContextMenuStrip.</summary>
    Public Class GridViewMenu
        Inherits DevExpress.Utils.Menu.DXSubMenuItem
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Settings of a column's checked filter list.</summary>
    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits RepositoryItem
        Public Property SelectAllItemVisible As Boolean
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Class GridRowInfo
        ''' <summary>The row's cells, in GridControl client coordinates.</summary>
        Public ReadOnly Property DataBounds As Rectangle
        Friend Sub New(bounds As Rectangle)
            DataBounds = bounds
        End Sub
    End Class

    Public Class GridViewInfo
        Private ReadOnly view As GridView
        Friend Sub New(v As GridView)
            view = v
        End Sub

        ''' <summary>The row's on-screen bounds, or Nothing when it is not displayed.</summary>
        Public Function GetGridRowInfo(rowHandle As Integer) As GridRowInfo
            Dim g = view.Grid
            If g Is Nothing OrElse rowHandle < 0 OrElse rowHandle >= g.RowCount Then Return Nothing
            Dim r = g.GetRowDisplayRectangle(rowHandle, False)
            If r.Height <= 0 Then Return Nothing
            If g.RowHeadersVisible Then
                r.X += g.RowHeadersWidth
                r.Width -= g.RowHeadersWidth
            End If
            r.Width = Math.Min(r.Width, g.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Sum(Function(c) c.Width) - g.HorizontalScrollingOffset)
            r.Offset(g.Location)
            Return New GridRowInfo(r)
        End Function
    End Class

    Public Class GridHitInfo
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public ReadOnly Property InRow As Boolean
            Get
                Return RowHandle >= 0
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
        CheckBoxRowSelect
    End Enum

    Public Enum GridMenuType
        User
        Summary
        Column
        Group
        Row
    End Enum

    ''' <summary>Base of the option objects: a change is shown at once.</summary>
    Public MustInherit Class ViewOptionsBase
        Friend View As GridView
        Protected Sub SetValue(Of T)(ByRef field As T, value As T)
            field = value
            If View IsNot Nothing Then View.SyncColumns()
        End Sub
    End Class

    Public Class GridOptionsBehavior
        Inherits ViewOptionsBase
        Private m_editable As Boolean = True
        Public Property Editable As Boolean
            Get
                Return m_editable
            End Get
            Set(value As Boolean)
                SetValue(m_editable, value)
            End Set
        End Property
    End Class

    Public Class GridOptionsView
        Inherits ViewOptionsBase
        Private m_groupPanel As Boolean = True
        Private m_autoWidth As Boolean = True
        Private m_footer As Boolean
        Public Property ShowViewCaption As Boolean
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property ShowGroupPanel As Boolean
            Get
                Return m_groupPanel
            End Get
            Set(value As Boolean)
                SetValue(m_groupPanel, value)
            End Set
        End Property
        ''' <summary>Columns share the grid's width (DataGridView fill mode).</summary>
        Public Property ColumnAutoWidth As Boolean
            Get
                Return m_autoWidth
            End Get
            Set(value As Boolean)
                SetValue(m_autoWidth, value)
            End Set
        End Property
        Public Property ShowFooter As Boolean
            Get
                Return m_footer
            End Get
            Set(value As Boolean)
                SetValue(m_footer, value)
            End Set
        End Property
    End Class

    Public Class ColumnViewOptionsFind
        Inherits ViewOptionsBase
        Private m_always As Boolean
        Public Property AllowFindPanel As Boolean = True
        Public Property HighlightFindResults As Boolean = True
        Public Property FindDelay As Integer = 1000
        Public Property ShowClearButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        ''' <summary>FindClick: the find panel searches on its button or Enter, not while typing.</summary>
        Public Property FindMode As DevExpress.XtraEditors.FindMode
        ''' <summary>Shows the find panel above the rows.</summary>
        Public Property AlwaysVisible As Boolean
            Get
                Return m_always
            End Get
            Set(value As Boolean)
                SetValue(m_always, value)
            End Set
        End Property
    End Class

    Public Class GridOptionsSelection
        Inherits ViewOptionsBase
        Private m_multi As Boolean
        Private m_mode As GridMultiSelectMode
        Private m_headerCheck As DefaultBoolean = DefaultBoolean.Default
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property MultiSelect As Boolean
            Get
                Return m_multi
            End Get
            Set(value As Boolean)
                SetValue(m_multi, value)
            End Set
        End Property
        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return m_mode
            End Get
            Set(value As GridMultiSelectMode)
                SetValue(m_mode, value)
            End Set
        End Property
        Public Property ShowCheckBoxSelectorInColumnHeader As DefaultBoolean
            Get
                Return m_headerCheck
            End Get
            Set(value As DefaultBoolean)
                SetValue(m_headerCheck, value)
            End Set
        End Property
    End Class

    Public Class OptionsLayoutGrid
        ''' <summary>Sorting, grouping and filters go into the saved layout.</summary>
        Public Property StoreDataSettings As Boolean = True
    End Class

    Public Class GridOptionsFilter
        Public Property AllowMultiSelectInCheckedFilterPopup As Boolean = True
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property GroupPanel As New AppearanceObject()
        Public ReadOnly Property GroupRow As New AppearanceObject()
        Public ReadOnly Property FocusedRow As New AppearanceObject()
    End Class

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As New AppearanceObject()
        Friend Sub New(handle As Integer)
            RowHandle = handle
        End Sub
    End Class

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public ReadOnly Property MenuType As GridMenuType
        Public ReadOnly Property Menu As GridViewMenu
        Friend Sub New(type As GridMenuType, m As GridViewMenu)
            MenuType = type
            Menu = m
        End Sub
    End Class

    Public Class FilterPopupCheckedListBoxEventArgs
        Inherits EventArgs
        Public ReadOnly Property CheckedComboBox As New RepositoryItemCheckedComboBoxEdit()
    End Class

    Public Class RowCellClickEventArgs
        Inherits MouseEventArgs
        Friend Sub New(e As MouseEventArgs, clicks As Integer)
            MyBase.New(e.Button, clicks, e.X, e.Y, e.Delta)
        End Sub
    End Class

    ''' <summary>The list the DataGridView is bound to: the view's rows with the source's fields.</summary>
    Friend Class RowList
        Inherits List(Of Object)
        Implements ITypedList
        Private ReadOnly props As PropertyDescriptorCollection
        Public Sub New(items As IEnumerable(Of Object), p As PropertyDescriptorCollection)
            MyBase.New(items)
            props = p
        End Sub
        Public Function GetItemProperties(listAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
            Return props
        End Function
        Public Function GetListName(listAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
            Return ""
        End Function
    End Class

    Partial Public Class GridView
        Inherits BaseView

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New GridOptionsBehavior()
        Public ReadOnly Property OptionsView As New GridOptionsView()
        Public ReadOnly Property OptionsFind As New ColumnViewOptionsFind()
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection()
        Public ReadOnly Property OptionsLayout As New OptionsLayoutGrid()
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter()
        Public ReadOnly Property Appearance As New GridViewAppearances()
        Public Property ViewCaption As String = ""
        Public Property GroupPanelText As String = ""
        Public Property HorzScrollVisibility As ScrollVisibility

        Public Event DoubleClick As EventHandler
        Public Event ColumnPositionChanged As EventHandler
        Public Event ColumnWidthChanged(sender As Object, e As ColumnEventArgs)
        Public Event RowStyle(sender As Object, e As RowStyleEventArgs)
        Public Event PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs)
        Public Event ShowFilterPopupCheckedListBox(sender As Object, e As FilterPopupCheckedListBoxEventArgs)
        Public Event RowCellClick(sender As Object, e As RowCellClickEventArgs)
        Public Event CellValueChanged(sender As Object, e As CellValueChangedEventArgs)
        Public Event DragObjectStart(sender As Object, e As DragObjectStartEventArgs)
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler

        ''' <summary>Visible columns in display order (VisibleIndex is the position here).</summary>
        Friend ReadOnly VisibleColumnOrder As New List(Of GridColumn)
        Private props As New PropertyDescriptorCollection(Nothing)
        Private sourceList As IList
        Private rows As New RowList(New Object() {}, props)
        Private findText As String = ""
        Private syncing As Boolean

        Public Sub New()
            Columns = New GridColumnCollection(Me)
            For Each o As ViewOptionsBase In New ViewOptionsBase() {OptionsBehavior, OptionsView, OptionsFind, OptionsSelection}
                o.View = Me
            Next
            AddHandler Appearance.GroupPanel.Changed, Sub() SyncColumns()
        End Sub

        ''' <summary>The DataGridView showing this view, when it is its control's main view.</summary>
        Friend ReadOnly Property Grid As GridInner
            Get
                If GridControl Is Nothing OrElse GridControl.MainView IsNot Me Then Return Nothing
                Return GridControl.Inner
            End Get
        End Property

#Region "Data"
        ''' <summary>Reads the control's data source; makes one column per field when there are none.</summary>
        Friend Overrides Sub DataSourceChanged()
            Dim src = If(GridControl Is Nothing, Nothing, GridControl.DataSource)
            If TypeOf src Is IListSource Then src = DirectCast(src, IListSource).GetList()
            sourceList = TryCast(src, IList)
            If sourceList Is Nothing Then
                props = New PropertyDescriptorCollection(Nothing)
            ElseIf TypeOf sourceList Is ITypedList Then
                props = DirectCast(sourceList, ITypedList).GetItemProperties(Nothing)
            Else
                Dim t = sourceList.GetType().GetInterfaces().FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IList(Of )))
                Dim itemType = If(t IsNot Nothing, t.GetGenericArguments()(0), If(sourceList.Count > 0, sourceList(0).GetType(), GetType(Object)))
                props = TypeDescriptor.GetProperties(itemType)
            End If
            If sourceList IsNot Nothing AndAlso Columns.Count = 0 Then
                BeginUpdate()
                For Each p As PropertyDescriptor In props
                    If p.IsBrowsable AndAlso Not GetType(IList).IsAssignableFrom(p.PropertyType) Then
                        Columns.Add(New GridColumn With {.FieldName = p.Name, .Name = "col" & p.Name, .Visible = True})
                    End If
                Next
                EndUpdate()
            End If
            RefreshData()
        End Sub

        ''' <summary>Rebuilds the rows from the source: column filters, find text, grouping, sorting.</summary>
        Friend Sub RefreshData()
            If Locked Then Return
            Dim focused = GetRow(FocusedRowHandle)
            Dim items As IEnumerable(Of Object) = If(sourceList Is Nothing, New Object() {}, sourceList.Cast(Of Object)())
            For Each c In Columns.Where(Function(x) x.FilterValues IsNot Nothing).ToList()
                Dim col = c
                items = items.Where(Function(it) col.FilterValues.Contains(DisplayText(it, col)))
            Next
            If findText.Length > 0 Then items = items.Where(AddressOf MatchesFind)
            ' Grouped columns only lead the sort order here. No group rows are made, and every row
            ' handle is a data row's position. In DevExpress, grouping inserts group rows with
            ' negative handles, and those rows count toward RowCount.
            Dim keys = Columns.Where(Function(c) c.GroupIndex >= 0).OrderBy(Function(c) c.GroupIndex).
                Concat(Columns.Where(Function(c) c.GroupIndex < 0 AndAlso c.SortOrder > 0).OrderBy(Function(c) c.SortIndex)).ToList()
            If keys.Count > 0 Then
                Dim sorted As IOrderedEnumerable(Of Object) = Nothing
                For Each k In keys
                    Dim col = k
                    Dim cmp As IComparer(Of Object) = New ValueComparer(col.SortOrder = 2)
                    Dim key As Func(Of Object, Object) = Function(it) GetValue(it, col.FieldName)
                    sorted = If(sorted Is Nothing, items.OrderBy(key, cmp), sorted.ThenBy(key, cmp))
                Next
                items = sorted
            End If
            rows = New RowList(items.ToList(), props)
            Dim g = Grid
            If g IsNot Nothing Then
                SyncColumns()
                syncing = True
                g.DataSource = rows
                syncing = False
                g.ShowChrome()
                Dim h = rows.IndexOf(focused)
                If h >= 0 AndAlso focused IsNot Nothing Then FocusedRowHandle = h
            End If
        End Sub

        Private Function MatchesFind(item As Object) As Boolean
            Dim text = findText
            Dim phrase = text.Length > 1 AndAlso text.StartsWith("""") AndAlso text.EndsWith("""")
            ' The find text here is either a single quoted phrase or space-separated words that
            ' must all occur in some visible cell. DevExpress's find panel syntax also understands
            ' forms such as a column-name prefix or a minus sign for exclusion, which this code
            ' treats as plain text.
            Dim words = If(phrase, {text.Substring(1, text.Length - 2)}, text.Split(" "c).Where(Function(w) w.Length > 0).ToArray())
            Dim texts = VisibleColumnOrder.Select(Function(c) DisplayText(item, c)).ToList()
            Return words.All(Function(w) texts.Any(Function(t) t.IndexOf(w, StringComparison.CurrentCultureIgnoreCase) >= 0))
        End Function

        Friend Function GetValue(item As Object, fieldName As String) As Object
            If item Is Nothing OrElse fieldName Is Nothing Then Return Nothing
            Dim p = props.Find(fieldName, True)
            If p Is Nothing Then Return Nothing
            Return p.GetValue(item)
        End Function

        ''' <summary>The text a cell shows: its display format, a look-up's display member, short dates.</summary>
        Friend Function DisplayText(item As Object, col As GridColumn) As String
            Dim v = GetValue(item, col.FieldName)
            Dim lookup = TryCast(col.ColumnEdit, RepositoryItemLookUpEdit)
            If lookup IsNot Nothing AndAlso TypeOf lookup.DataSource Is IEnumerable AndAlso v IsNot Nothing Then
                For Each entry In DirectCast(lookup.DataSource, IEnumerable)
                    If Equals(CStr(TypeDescriptor.GetProperties(entry)(lookup.ValueMember)?.GetValue(entry)), v.ToString()) Then
                        v = TypeDescriptor.GetProperties(entry)(lookup.DisplayMember)?.GetValue(entry)
                        Exit For
                    End If
                Next
            End If
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return ""
            Dim fmt = col.DisplayFormat.Effective
            If fmt = "" AndAlso TypeOf v Is Date Then fmt = "d"
            If fmt <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(fmt, Globalization.CultureInfo.CurrentCulture)
            Return v.ToString()
        End Function

        Friend Function PropertyType(fieldName As String) As Type
            Dim p = props.Find(fieldName, True)
            Return If(p Is Nothing, Nothing, p.PropertyType)
        End Function

        ''' <summary>Values of the column over all source rows, for its filter list.</summary>
        Friend Function DistinctTexts(col As GridColumn) As List(Of String)
            If sourceList Is Nothing Then Return New List(Of String)
            Return sourceList.Cast(Of Object)().Select(Function(it) DisplayText(it, col)).Distinct().OrderBy(Function(s) s).ToList()
        End Function

        Private Class ValueComparer
            Implements IComparer(Of Object)
            Private ReadOnly desc As Boolean
            Public Sub New(descending As Boolean)
                desc = descending
            End Sub
            Public Function Compare(a As Object, b As Object) As Integer Implements IComparer(Of Object).Compare
                Dim na = a Is Nothing OrElse TypeOf a Is DBNull, nb = b Is Nothing OrElse TypeOf b Is DBNull
                Dim r As Integer
                If na OrElse nb Then
                    r = If(na, If(nb, 0, -1), 1)
                ElseIf a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then
                    r = DirectCast(a, IComparable).CompareTo(b)
                Else
                    r = String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
                End If
                Return If(desc, -r, r)
            End Function
        End Class
#End Region

#Region "Rows and cells"
        Public ReadOnly Property RowCount As Integer
            Get
                Return rows.Count
            End Get
        End Property

        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < rows.Count
        End Function

        ''' <summary>The row's object: a DataRowView for a DataTable, the item for a list; Nothing if none.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            Return If(IsDataRow(rowHandle), rows(rowHandle), Nothing)
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Return GetValue(GetRow(rowHandle), fieldName)
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing OrElse Not IsDataRow(rowHandle) Then Return ""
            Return DisplayText(rows(rowHandle), column)
        End Function

        Public Property FocusedRowHandle As Integer
            Get
                Dim g = Grid
                If g IsNot Nothing AndAlso g.RowCount > 0 AndAlso g.CurrentCellAddress.Y >= 0 Then Return g.CurrentCellAddress.Y
                Return If(rows.Count > 0, 0, GridControl.InvalidRowHandle)
            End Get
            Set(value As Integer)
                Dim g = Grid
                If g Is Nothing OrElse value < 0 OrElse value >= g.RowCount Then Return
                Dim col = g.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault()
                If col IsNot Nothing Then g.CurrentCell = g.Rows(value).Cells(col.Index)
                If Not OptionsSelection.MultiSelect Then g.Rows(value).Selected = True
            End Set
        End Property

        ''' <summary>Selected row handles in ascending order; the focused row when multi-select is off.</summary>
        Public Function GetSelectedRows() As Integer()
            Dim g = Grid
            If Not OptionsSelection.MultiSelect OrElse g Is Nothing Then
                Dim h = FocusedRowHandle
                Return If(IsDataRow(h), {h}, New Integer() {})
            End If
            Return g.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).Where(AddressOf IsDataRow).OrderBy(Function(i) i).ToArray()
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        ''' <summary>Removes the selected rows from the data source.</summary>
        Public Sub DeleteSelectedRows()
            Dim items = GetSelectedRows().Select(Function(h) rows(h)).ToList()
            For Each it In items
                If TypeOf it Is DataRowView Then
                    DirectCast(it, DataRowView).Delete()
                ElseIf sourceList IsNot Nothing AndAlso Not sourceList.IsFixedSize Then
                    sourceList.Remove(it)
                End If
            Next
            If items.Count > 0 Then RefreshData()
        End Sub

        Public Function GetViewInfo() As GridViewInfo
            Return New GridViewInfo(Me)
        End Function

        ''' <summary>What lies under a point in GridControl client coordinates.</summary>
        Public Function CalcHitInfo(pt As Point) As GridHitInfo
            Dim hi As New GridHitInfo()
            Dim g = Grid
            If g Is Nothing Then Return hi
            Dim ht = g.HitTest(pt.X - g.Left, pt.Y - g.Top)
            If ht.RowIndex >= 0 AndAlso IsDataRow(ht.RowIndex) Then hi.RowHandle = ht.RowIndex
            Return hi
        End Function

        Public Sub Focus()
            Grid?.Focus()
        End Sub
#End Region

#Region "Filtering"
        ''' <summary>Shows only rows with the text in a visible cell; a text in quotes is one phrase.</summary>
        Public Sub ApplyFindFilter(text As String)
            findText = If(text, "").Trim()
            If findText = """""" Then findText = ""
            RefreshData()
        End Sub

        Public Sub ClearColumnsFilter()
            For Each c In Columns
                c.FilterValues = Nothing
            Next
            RefreshData()
        End Sub

        ''' <summary>Opens the filter dialog (a checked list of values per column).</summary>
        Public Sub ShowFilterEditor(column As GridColumn)
            ' Opens a checked value list for the column in this stub. DevExpress's
            ' ShowFilterEditor opens the criteria-building Filter Editor dialog instead.
            ShowFilterDialog(column, False)
        End Sub

        Friend Function FindFilterText() As String
            Return findText
        End Function
#End Region

#Region "Columns and layout"
        Public Sub BestFitColumns()
            Dim g = Grid
            If g Is Nothing OrElse OptionsView.ColumnAutoWidth Then Return
            syncing = True
            For Each c In VisibleColumnOrder
                If c.DgvColumn IsNot Nothing Then
                    g.AutoResizeColumn(c.DgvColumn.Index, DataGridViewAutoSizeColumnMode.AllCells)
                    c.SetWidthQuiet(c.DgvColumn.Width)
                End If
            Next
            syncing = False
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, unlike DevExpress, whose ExpandAllGroups expands every group
        ''' row of the view.
        ''' </summary>
        Public Sub ExpandAllGroups()
        End Sub

        Public Overrides Sub LayoutChanged()
            RefreshData()
        End Sub

        Friend Sub ColumnsChanged()
            If Not syncing Then SyncColumns()
        End Sub

        Friend Function ColumnOf(dc As DataGridViewColumn) As GridColumn
            Return Columns.FirstOrDefault(Function(c) c.DgvColumn Is dc)
        End Function

        ''' <summary>Makes the DataGridView's columns and options match the view's.</summary>
        Friend Sub SyncColumns()
            Dim g = Grid
            If g Is Nothing OrElse Locked OrElse syncing Then Return
            syncing = True
            Try
                g.ReadOnly = Not OptionsBehavior.Editable
                g.MultiSelect = OptionsSelection.MultiSelect
                Dim wanted As New List(Of DataGridViewColumn)
                Dim check = g.CheckColumn(OptionsSelection.MultiSelect AndAlso OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect)
                If check IsNot Nothing Then wanted.Add(check)
                For Each c In Columns
                    Dim t = PropertyType(c.FieldName)
                    Dim lookup = TryCast(c.ColumnEdit, RepositoryItemLookUpEdit)
                    Dim kind As Type = If(lookup IsNot Nothing, GetType(DataGridViewComboBoxColumn),
                        If(t Is GetType(Boolean) OrElse t Is GetType(Boolean?), GetType(DataGridViewCheckBoxColumn), GetType(DataGridViewTextBoxColumn)))
                    If c.DgvColumn Is Nothing OrElse c.DgvColumn.GetType() IsNot kind Then c.DgvColumn = DirectCast(Activator.CreateInstance(kind), DataGridViewColumn)
                    Dim dc = c.DgvColumn
                    If lookup IsNot Nothing Then
                        Dim cb = DirectCast(dc, DataGridViewComboBoxColumn)
                        cb.DataSource = lookup.DataSource
                        cb.DisplayMember = lookup.DisplayMember
                        cb.ValueMember = lookup.ValueMember
                    End If
                    dc.DataPropertyName = If(t Is Nothing, "", c.FieldName)
                    dc.HeaderText = c.Caption
                    dc.Name = c.Name
                    dc.ReadOnly = Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly
                    dc.SortMode = If(c.OptionsColumn.AllowSort = DefaultBoolean.False, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Programmatic)
                    dc.Width = c.Width
                    dc.Visible = VisibleColumnOrder.Contains(c)
                    wanted.Add(dc)
                Next
                ' The columns are added in display order (Mono's DataGridView does not reorder reliably by DisplayIndex).
                Dim order = wanted.Where(Function(dc) dc Is check).Concat(VisibleColumnOrder.Select(Function(c) c.DgvColumn)).
                    Concat(wanted.Where(Function(dc) dc IsNot check AndAlso Not dc.Visible)).ToList()
                If Not g.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(dc) dc.DisplayIndex).SequenceEqual(order) Then
                    g.Columns.Clear()
                    g.Columns.AddRange(order.ToArray())
                End If
                g.FillColumns()
                For Each c In Columns
                    c.DgvColumn.HeaderCell.SortGlyphDirection = If(c.SortOrder = 1, SortOrder.Ascending, If(c.SortOrder = 2, SortOrder.Descending, SortOrder.None))
                Next
            Finally
                syncing = False
            End Try
            g.ShowChrome()
        End Sub

        ''' <summary>Takes the user's column moves and resizes from the DataGridView and reports them.</summary>
        Friend Sub UserChangedColumns()
            Dim g = Grid
            If g Is Nothing OrElse syncing Then Return
            Dim order = Columns.Where(Function(c) c.DgvColumn IsNot Nothing AndAlso c.DgvColumn.Visible).OrderBy(Function(c) c.DgvColumn.DisplayIndex).ToList()
            If Not order.SequenceEqual(VisibleColumnOrder) Then
                VisibleColumnOrder.Clear()
                VisibleColumnOrder.AddRange(order)
                RaiseEvent ColumnPositionChanged(Me, EventArgs.Empty)
            End If
            For Each c In Columns.Where(Function(x) x.DgvColumn IsNot Nothing AndAlso x.DgvColumn.Visible).ToList()
                If c.Width <> c.DgvColumn.Width Then
                    c.SetWidthQuiet(c.DgvColumn.Width)
                    ' The args carry no data here. DevExpress's ColumnEventArgs exposes the
                    ' resized Column, so handlers that read it get nothing in this stub.
                    RaiseEvent ColumnWidthChanged(Me, New ColumnEventArgs())
                End If
            Next
            g.FillColumns()
        End Sub

        ''' <summary>Header click: sorts by the column (ascending, then descending), replacing other sorts.</summary>
        Friend Sub ToggleSort(col As GridColumn)
            If col.OptionsColumn.AllowSort = DefaultBoolean.False Then Return
            SetSort(col, If(col.SortOrder = 1, 2, 1))
        End Sub

        Friend Sub SetSort(col As GridColumn, order As Integer)
            For Each c In Columns
                If c IsNot col AndAlso c.GroupIndex < 0 Then
                    c.SortOrder = 0
                    c.SortIndex = -1
                End If
            Next
            col.SortOrder = order
            col.SortIndex = If(order = 0, -1, 0)
            RefreshData()
        End Sub
#End Region

#Region "Events from the DataGridView"
        Friend Sub RaiseDoubleClick()
            RaiseEvent DoubleClick(Me, EventArgs.Empty)
        End Sub

        Friend Sub RaiseMouse(kind As Integer, e As MouseEventArgs)
            Select Case kind
                Case 0 : RaiseEvent MouseDown(Me, e)
                Case 1 : RaiseEvent MouseUp(Me, e)
                Case Else : RaiseEvent MouseMove(Me, e)
            End Select
        End Sub

        Friend Sub RaiseRowCellClick(e As MouseEventArgs, clicks As Integer)
            ' Only the mouse data reaches handlers in this stub. DevExpress's
            ' RowCellClickEventArgs also exposes the clicked RowHandle and Column.
            RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e, clicks))
        End Sub

        Friend Sub RaiseCellValueChanged(dc As DataGridViewColumn)
            ' The args here carry no RowHandle, Column or Value. DevExpress's
            ' CellValueChangedEventArgs provides all three.
            If ColumnOf(dc) IsNot Nothing AndAlso Not syncing Then RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs())
        End Sub

        Friend Sub RaiseDragObjectStart()
            RaiseEvent DragObjectStart(Me, New DragObjectStartEventArgs())
        End Sub

        ''' <summary>The row's back colour from the RowStyle handlers, or Color.Empty.</summary>
        Friend Function RowBackColor(rowHandle As Integer) As Color
            If RowStyleEvent Is Nothing Then Return Color.Empty
            Dim e As New RowStyleEventArgs(rowHandle)
            Try
                RaiseEvent RowStyle(Me, e)
            Catch ex As Exception
                Return Color.Empty
            End Try
            Return If(e.Appearance.Options.UseBackColor, e.Appearance.BackColor, Color.Empty)
        End Function

        ''' <summary>Builds the column header or row menu, lets the handlers add items, and returns it.</summary>
        Friend Function PrepareMenu(type As GridMenuType, col As GridColumn) As GridViewMenu
            Dim menu As GridViewMenu = Nothing
            If type = GridMenuType.Column AndAlso col IsNot Nothing Then menu = ColumnMenu(col)
            Dim e As New PopupMenuShowingEventArgs(type, menu)
            RaiseEvent PopupMenuShowing(Me, e)
            Return menu
        End Function

        Friend Function RaiseFilterPopup(col As GridColumn) As Boolean
            Dim e As New FilterPopupCheckedListBoxEventArgs()
            RaiseEvent ShowFilterPopupCheckedListBox(Me, e)
            Return e.CheckedComboBox.SelectAllItemVisible
        End Function
#End Region
    End Class

End Namespace
