' Stand-in for Xceed's GridControl: an unbound grid shown on a DataGridView. Master rows, group headers
' (one per GroupBy value), and under an expanded master row its detail grid's title row and rows, all in one
' list. The first column holds the +/- that expands a master row. Boolean columns show check boxes, combo
' columns drop-downs. Edits on
' screen go back to the cells; cell and row events (EditLeft, DoubleClick, mouse, drag, EditEnded) are raised
' with the cell or row as sender.
Imports System.Globalization
Imports Xceed.Grid.Collections

Namespace Xceed.Grid

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize, IGridPart

        ' The DataGridView. Under Mono a drop-down editor, when it opens, passes a binding context change up to the
        ' grid, whose rebinding ends the edit at once with an empty value; the grid is never bound, so that is skipped.
        Private Class View
            Inherits DataGridView

            Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
                If Not IsCurrentCellInEditMode Then MyBase.OnBindingContextChanged(e)
            End Sub
        End Class

        ' One line on screen: a data row (0), a detail grid's title row (1) or a group header (2).
        Private Class Line
            Public Kind As Integer
            Public Row As DataRow
            Public Cols As List(Of Column)
            Public Text As String
            Public Depth As Integer
            Public Back As Color
        End Class

        Private ReadOnly m_view As New View()
        Private ReadOnly m_columns As ColumnList
        Private ReadOnly m_rows As DataRowList
        Private ReadOnly m_fixed As RowList
        Private ReadOnly m_templates As New DetailGridList()
        Private ReadOnly m_groups As New GroupList()
        Private m_lines As New List(Of Line)
        Private ReadOnly m_lineOf As New Dictionary(Of CellRow, Integer)
        Private m_lead As Integer
        Private m_colSig As String = ""
        Private m_dirty, m_pending, m_updating As Boolean
        Private m_editCell As Cell
        Private m_editChanged As Boolean
        Private m_curRow As DataRow
        Private m_selectionMode As System.Windows.Forms.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Private m_scroll As GridScrollBars = GridScrollBars.Both

        Public Event InitializingDetailGrid As InitializingDetailGridEventHandler

        Public Sub New()
            m_columns = New ColumnList(Me)
            m_rows = New DataRowList(Me)
            m_fixed = New RowList(Me)
            With m_view
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToResizeRows = False
                .AllowDrop = True
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .BackgroundColor = SystemColors.Window
                .EnableHeadersVisualStyles = False
                .ColumnHeadersVisible = False
            End With
            Controls.Add(m_view)
            AddHandler m_view.CellFormatting, AddressOf View_CellFormatting
            AddHandler m_view.CellParsing, AddressOf View_CellParsing
            AddHandler m_view.CellBeginEdit, AddressOf View_CellBeginEdit
            AddHandler m_view.CellEndEdit, AddressOf View_CellEndEdit
            AddHandler m_view.CellValueChanged, AddressOf View_CellValueChanged
            AddHandler m_view.CurrentCellDirtyStateChanged, AddressOf View_DirtyStateChanged
            AddHandler m_view.CellContentClick, AddressOf View_CellContentClick
            AddHandler m_view.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler m_view.CellClick, AddressOf View_CellClick
            AddHandler m_view.CellDoubleClick, AddressOf View_CellDoubleClick
            AddHandler m_view.RowPostPaint, AddressOf View_RowPostPaint
            AddHandler m_view.DataError, Sub(s, e) e.ThrowException = False
            AddHandler m_view.MouseDown, Sub(s, e) RaiseMouse(0, e)
            AddHandler m_view.MouseUp, Sub(s, e) RaiseMouse(1, e)
            AddHandler m_view.MouseMove, Sub(s, e) RaiseMouse(2, e)
            AddHandler m_view.DragEnter, AddressOf View_DragEnter
        End Sub

#Region "Grid API"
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

        Public Property DataRowTemplate As DataRow Implements IGridPart.DataRowTemplate

        Public ReadOnly Property FixedHeaderRows As RowList
            Get
                Return m_fixed
            End Get
        End Property

        Public ReadOnly Property DetailGridTemplates As DetailGridList
            Get
                Return m_templates
            End Get
        End Property

        Public ReadOnly Property GroupTemplates As GroupList
            Get
                Return m_groups
            End Get
        End Property

        ''' <summary>
        ''' ClipCurrentCellSelection and ShowFocusRectangle are only stored in this stub and change
        ''' nothing on screen. In Xceed's grid, ShowFocusRectangle decides whether a focus rectangle
        ''' is drawn around the current cell.
        ''' </summary>
        Public Property ClipCurrentCellSelection As Boolean = True
        Public Property ShowFocusRectangle As Boolean = True

        Public Property ScrollBars As GridScrollBars
            Get
                Return m_scroll
            End Get
            Set(ByVal value As GridScrollBars)
                m_scroll = value
                m_view.ScrollBars = CType(CInt(value), System.Windows.Forms.ScrollBars)
            End Set
        End Property

        ' One: a single row at a time; otherwise several.
        Public Property SelectionMode As System.Windows.Forms.SelectionMode
            Get
                Return m_selectionMode
            End Get
            Set(ByVal value As System.Windows.Forms.SelectionMode)
                m_selectionMode = value
                m_view.MultiSelect = value = System.Windows.Forms.SelectionMode.MultiSimple OrElse value = System.Windows.Forms.SelectionMode.MultiExtended
            End Set
        End Property

        ' The data rows (master or detail) selected on screen, in screen order; the current row if none is.
        Public ReadOnly Property SelectedRows As RowList
            Get
                Dim res As New RowList(Nothing)
                Dim idx = m_view.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).ToList()
                If idx.Count = 0 AndAlso m_view.CurrentCell IsNot Nothing Then idx.Add(m_view.CurrentCell.RowIndex)
                idx.Sort()
                For Each i In idx
                    Dim r = DataRowAt(i)
                    If r IsNot Nothing AndAlso r.Owner IsNot Nothing Then res.AddShared(r)
                Next
                Return res
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Touch()
        End Sub
#End Region

#Region "Links from rows, cells and detail grids"
        Friend Function Root() As GridControl Implements IGridPart.Root
            Return Me
        End Function

        ' A new master row gets a copy of each detail grid template; InitializingDetailGrid is raised for each.
        Friend Sub RowAdded(ByVal row As DataRow) Implements IGridPart.RowAdded
            For Each t In m_templates
                row.DetailGrids.Add(t.CreateFor(row))
            Next
            For Each d In row.DetailGrids.ToList()
                RaiseEvent InitializingDetailGrid(Me, New InitializingDetailGridEventArgs(d))
            Next
        End Sub

        ' Something changed the rows or columns: the screen is rebuilt once the current work is done.
        Friend Sub Touch()
            m_dirty = True
            If m_pending OrElse Not IsHandleCreated OrElse IsDisposed Then Return
            m_pending = True
            BeginInvoke(New MethodInvoker(AddressOf Rebuild))
        End Sub

        Friend Sub RowChanged(ByVal row As CellRow)
            Dim i As Integer
            If m_dirty OrElse Not m_lineOf.TryGetValue(row, i) Then Return
            m_view.Rows(i).DefaultCellStyle.BackColor = If(row.BackColor.IsEmpty, m_lines(i).Back, row.BackColor)
        End Sub

        Friend Sub CellChanged(ByVal cell As Cell)
            Dim i As Integer
            If m_dirty OrElse m_updating OrElse Not m_lineOf.TryGetValue(cell.ParentRow, i) Then Return
            Dim j = m_lines(i).Cols.IndexOf(cell.ParentColumn)
            If j < 0 Then Return
            m_updating = True
            Try
                ShowValue(m_view.Rows(i).Cells(j + m_lead), cell.ParentColumn, cell.Value)
            Finally
                m_updating = False
            End Try
        End Sub

        ' EndEdit from code first ends an edit the user has open on that row.
        Friend Sub CommitScreenEdit(ByVal row As CellRow)
            If m_updating OrElse Not m_view.IsCurrentCellInEditMode Then Return
            If DataRowAt(m_view.CurrentCell.RowIndex) Is row Then m_view.EndEdit()
        End Sub
#End Region

#Region "Building the screen"
        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            m_pending = False
            Touch()
        End Sub

        Private Shared Function Shown(ByVal cols As ColumnList) As List(Of Column)
            Return cols.Where(Function(c) c.Visible).ToList()
        End Function

        Private Sub Rebuild()
            m_pending = False
            If IsDisposed OrElse Not m_dirty Then Return
            If m_view.IsCurrentCellInEditMode Then m_view.EndEdit()
            m_dirty = False
            Dim master = Shown(m_columns)
            Dim detail = If(m_templates.Count > 0, Shown(m_templates(0).Columns), New List(Of Column))
            m_lead = If(m_templates.Count > 0, 1, 0)
            Dim n = m_lead + Math.Max(master.Count, detail.Count)

            Dim selected As New HashSet(Of Row)(SelectedRows)
            Dim current As DataRow = Nothing, curCol = -1, first = -1
            If m_view.CurrentCell IsNot Nothing Then
                current = DataRowAt(m_view.CurrentCell.RowIndex)
                curCol = m_view.CurrentCell.ColumnIndex
            End If
            If m_view.Rows.Count > 0 Then first = m_view.FirstDisplayedScrollingRowIndex

            m_updating = True
            Try
                m_view.Rows.Clear()
                Dim sig = n & "|" & String.Join("|", Enumerable.Range(0, n).Select(Function(j) HeaderText(j, master, detail) & "/" & HeaderWidth(j, master, detail)))
                If sig <> m_colSig Then
                    m_colSig = sig
                    m_view.Columns.Clear()
                    For j = 0 To n - 1
                        m_view.Columns.Add(New DataGridViewTextBoxColumn() With {.HeaderText = HeaderText(j, master, detail),
                            .Width = HeaderWidth(j, master, detail), .SortMode = DataGridViewColumnSortMode.NotSortable})
                    Next
                End If
                ApplyHeaderRows()

                m_lines = New List(Of Line)
                m_lineOf.Clear()
                Dim rows = m_rows.Where(Function(r) r.Visible).ToList()
                AddLines(rows, 0, master)
                Dim gv As New List(Of DataGridViewRow)
                For i = 0 To m_lines.Count - 1
                    gv.Add(MakeRow(m_lines(i), n))
                    If m_lines(i).Kind = 0 Then m_lineOf(m_lines(i).Row) = i
                Next
                If n > 0 Then m_view.Rows.AddRange(gv.ToArray())

                For Each i In m_lineOf.Values
                    If selected.Contains(m_lines(i).Row) Then m_view.Rows(i).Selected = True
                Next
                Dim ci As Integer
                If current IsNot Nothing AndAlso m_lineOf.TryGetValue(current, ci) AndAlso curCol >= 0 AndAlso curCol < n Then
                    m_view.CurrentCell = m_view.Rows(ci).Cells(curCol)
                    m_view.Rows(ci).Selected = True
                ElseIf m_lineOf.Count > 0 AndAlso (m_view.CurrentCell Is Nothing OrElse DataRowAt(m_view.CurrentCell.RowIndex) Is Nothing) Then
                    ' As a grid just filled, the first data row is the current one.
                    ci = m_lineOf.Values.Min()
                    m_view.CurrentCell = m_view.Rows(ci).Cells(n - 1)
                    m_view.Rows(ci).Selected = True
                End If
                If first >= 0 AndAlso m_view.Rows.Count > 0 Then m_view.FirstDisplayedScrollingRowIndex = Math.Min(first, m_view.Rows.Count - 1)
            Catch ex As InvalidOperationException
            Finally
                m_updating = False
            End Try
        End Sub

        Private Function HeaderText(ByVal j As Integer, ByVal master As List(Of Column), ByVal detail As List(Of Column)) As String
            If j < m_lead Then Return ""
            If j - m_lead < master.Count Then Return master(j - m_lead).Title
            Return detail(j - m_lead).Title
        End Function

        Private Function HeaderWidth(ByVal j As Integer, ByVal master As List(Of Column), ByVal detail As List(Of Column)) As Integer
            If j < m_lead Then Return 22
            Dim c = If(j - m_lead < master.Count, master(j - m_lead), detail(j - m_lead))
            Return Math.Max(c.Width, 5)
        End Function

        ' The fixed row of column titles (ColumnManagerRow).
        Private Sub ApplyHeaderRows()
            Dim titles = m_fixed.OfType(Of ColumnManagerRow)().FirstOrDefault(Function(r) r.Visible)
            m_view.ColumnHeadersVisible = titles IsNot Nothing
            If titles IsNot Nothing AndAlso Not titles.BackColor.IsEmpty Then m_view.ColumnHeadersDefaultCellStyle.BackColor = titles.BackColor
        End Sub

        Private Shared Function CellValue(ByVal r As CellRow, ByVal field As String) As Object
            Dim c = r.Cells(field)
            Return If(c Is Nothing, Nothing, c.Value)
        End Function

        Friend Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            If b Is Nothing Then Return 1
            If a.GetType() Is b.GetType() AndAlso TypeOf a Is IComparable Then Return DirectCast(a, IComparable).CompareTo(b)
            Return String.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture)
        End Function

        ' Group headers for each level of GroupTemplates, then the rows, each followed by its expanded detail grids.
        Private Sub AddLines(ByVal rows As List(Of DataRow), ByVal level As Integer, ByVal master As List(Of Column))
            If level < m_groups.Count AndAlso Not String.IsNullOrEmpty(m_groups(level).GroupBy) Then
                Dim g = m_groups(level)
                Dim col = m_columns.Find(g.GroupBy)
                Dim groups = rows.GroupBy(Function(r) Convert.ToString(CellValue(r, g.GroupBy))).ToList()
                groups.Sort(Function(a, b) CompareValues(CellValue(a.First(), g.GroupBy), CellValue(b.First(), g.GroupBy)))
                For Each grp In groups
                    Dim key = CellValue(grp.First(), g.GroupBy)
                    Dim shownKey = If(col Is Nothing, Convert.ToString(key), col.Display(key))
                    m_lines.Add(New Line With {.Kind = 2, .Depth = level, .Text = g.Title(shownKey, If(col Is Nothing, g.GroupBy, col.Title))})
                    AddLines(grp.ToList(), level + 1, master)
                Next
                Return
            End If
            For Each r In rows
                m_lines.Add(New Line With {.Kind = 0, .Row = r, .Cols = master})
                For Each d In r.DetailGrids
                    If d.Collapsed Then Continue For
                    Dim cols = Shown(d.Columns)
                    Dim titles = d.HeaderRows.OfType(Of ColumnManagerRow)().FirstOrDefault(Function(h) h.Visible)
                    If titles IsNot Nothing Then
                        m_lines.Add(New Line With {.Kind = 1, .Cols = cols, .Back = If(titles.BackColor.IsEmpty, SystemColors.Control, titles.BackColor)})
                    End If
                    For Each dr In d.DataRows
                        If dr.Visible Then m_lines.Add(New Line With {.Kind = 0, .Row = dr, .Cols = cols})
                    Next
                Next
            Next
        End Sub

        Private Function MakeRow(ByVal ln As Line, ByVal n As Integer) As DataGridViewRow
            Dim g As New DataGridViewRow()
            For j = 0 To n - 1
                Dim col = If(ln.Cols IsNot Nothing AndAlso j >= m_lead AndAlso j - m_lead < ln.Cols.Count, ln.Cols(j - m_lead), Nothing)
                Dim cell As DataGridViewCell
                If ln.Kind = 0 AndAlso col IsNot Nothing Then
                    cell = NewCell(col)
                    ShowValue(cell, col, CellValue(ln.Row, col.FieldName))
                Else
                    cell = New DataGridViewTextBoxCell()
                    If ln.Kind = 0 AndAlso j < m_lead Then
                        cell.Value = Expander(ln.Row)
                    ElseIf ln.Kind = 1 AndAlso col IsNot Nothing Then
                        cell.Value = col.Title
                    ElseIf ln.Kind = 2 AndAlso j = m_lead Then
                        cell.Value = ln.Text
                    End If
                End If
                g.Cells.Add(cell)
            Next
            If ln.Kind = 0 Then
                If Not ln.Row.BackColor.IsEmpty Then g.DefaultCellStyle.BackColor = ln.Row.BackColor
                ln.Back = g.DefaultCellStyle.BackColor
            Else
                g.DefaultCellStyle.BackColor = If(ln.Kind = 1, ln.Back, SystemColors.ControlLight)
                g.DefaultCellStyle.Font = BoldFont()
            End If
            Return g
        End Function

        Private m_bold As Font

        Private Function BoldFont() As Font
            If m_bold Is Nothing OrElse Not m_bold.FontFamily.Equals(Font.FontFamily) OrElse m_bold.Size <> Font.Size Then m_bold = New Font(Font, FontStyle.Bold)
            Return m_bold
        End Function

        Private Shared Function Expander(ByVal r As DataRow) As String
            For Each d In r.DetailGrids
                If Not d.Collapsed Then Return "-"
                If d.DataRows.Count > 0 Then Return "+"
            Next
            Return ""
        End Function

        ' A check box for Boolean columns, a drop-down for columns with a combo editor, a text box otherwise.
        Private Shared Function NewCell(ByVal col As Column) As DataGridViewCell
            If col.DataType Is GetType(Boolean) Then Return New DataGridViewCheckBoxCell()
            If col.CellEditorManager IsNot Nothing Then
                Dim c As New DataGridViewComboBoxCell() With {.FlatStyle = FlatStyle.Flat, .DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing}
                For Each it In col.CellEditorManager.Items()
                    If it.Key IsNot Nothing AndAlso Not c.Items.Contains(it.Value) Then c.Items.Add(it.Value)
                Next
                Return c
            End If
            Return New DataGridViewTextBoxCell()
        End Function

        Private Shared Sub ShowValue(ByVal cell As DataGridViewCell, ByVal col As Column, ByVal v As Object)
            If TypeOf cell Is DataGridViewCheckBoxCell Then
                cell.Value = TypeOf v Is Boolean AndAlso CBool(v)
            ElseIf TypeOf cell Is DataGridViewComboBoxCell Then
                ' The drop-down holds the items' texts; the cell's value is the text of its value.
                Dim text = If(v Is Nothing, Nothing, col.Display(v))
                Dim items = DirectCast(cell, DataGridViewComboBoxCell).Items
                If text IsNot Nothing AndAlso Not items.Contains(text) Then items.Add(text)
                cell.Value = text
            Else
                cell.ValueType = If(v Is Nothing, col.DataType, v.GetType())
                cell.Value = v
            End If
        End Sub
#End Region

#Region "Screen events"
        Private Function DataRowAt(ByVal i As Integer) As DataRow
            If i < 0 OrElse i >= m_lines.Count OrElse m_lines(i).Kind <> 0 Then Return Nothing
            Return m_lines(i).Row
        End Function

        Private Function ColumnAt(ByVal i As Integer, ByVal j As Integer) As Column
            If DataRowAt(i) Is Nothing OrElse j < m_lead OrElse j - m_lead >= m_lines(i).Cols.Count Then Return Nothing
            Return m_lines(i).Cols(j - m_lead)
        End Function

        Private Function CellAt(ByVal i As Integer, ByVal j As Integer) As Cell
            Dim col = ColumnAt(i, j)
            Return If(col Is Nothing, Nothing, m_lines(i).Row.Cells(col.FieldName))
        End Function

        Private Sub View_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            Dim col = ColumnAt(e.RowIndex, e.ColumnIndex)
            If col Is Nothing OrElse Not TypeOf m_view.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewTextBoxCell Then Return
            e.Value = col.Display(CellValue(m_lines(e.RowIndex).Row, col.FieldName))
            e.FormattingApplied = True
        End Sub

        ' Typed text goes back as the column's type (numbers and dates in the current culture); bad text keeps the old value.
        Private Sub View_CellParsing(ByVal sender As Object, ByVal e As DataGridViewCellParsingEventArgs)
            Dim col = ColumnAt(e.RowIndex, e.ColumnIndex)
            If col Is Nothing OrElse Not TypeOf e.Value Is String OrElse Not TypeOf m_view.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewTextBoxCell Then Return
            Dim text = CStr(e.Value)
            Dim t = col.DataType
            Try
                If text.Trim() = "" Then
                    e.Value = Nothing
                ElseIf t Is GetType(Object) OrElse t Is GetType(String) Then
                    e.Value = text
                ElseIf t Is GetType(DateTime) Then
                    e.Value = DateTime.Parse(text, CultureInfo.CurrentCulture)
                ElseIf t.IsPrimitive OrElse t Is GetType(Decimal) Then
                    e.Value = Convert.ChangeType(Decimal.Parse(text, NumberStyles.Any, CultureInfo.CurrentCulture), t, CultureInfo.CurrentCulture)
                Else
                    e.Value = TypeDescriptor.GetConverter(t).ConvertFromString(text)
                End If
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is NotSupportedException
                e.Value = CellValue(m_lines(e.RowIndex).Row, col.FieldName)
            End Try
            e.ParsingApplied = True
        End Sub

        Private Sub View_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c Is Nothing OrElse c.ReadOnly Then
                e.Cancel = True
                Return
            End If
            m_editCell = c
            m_editChanged = False
        End Sub

        ' Leaving a cell whose value the user changed raises its EditLeft.
        Private Sub View_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            Dim c = m_editCell
            m_editCell = Nothing
            If c IsNot Nothing AndAlso m_editChanged Then c.RaiseEditLeft()
        End Sub

        ' A check box change is committed at once.
        Private Sub View_DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_view.IsCurrentCellDirty AndAlso TypeOf m_view.CurrentCell Is DataGridViewCheckBoxCell Then
                m_view.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Private Sub View_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_view.IsCurrentCellInEditMode AndAlso TypeOf m_view.CurrentCell Is DataGridViewCheckBoxCell Then m_view.EndEdit()
        End Sub

        ' A changed value goes to the cell and puts its row in edit.
        Private Sub View_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_updating OrElse e.RowIndex < 0 Then Return
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c Is Nothing Then Return
            Dim v = m_view.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If TypeOf m_view.Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewComboBoxCell AndAlso c.ParentColumn.CellEditorManager IsNot Nothing Then
                Dim text = Convert.ToString(v)
                For Each it In c.ParentColumn.CellEditorManager.Items()
                    If it.Value = text Then
                        v = it.Key
                        Exit For
                    End If
                Next
            End If
            If TypeOf v Is DBNull Then v = Nothing
            If Object.Equals(v, c.Value) OrElse (TypeOf v Is Boolean AndAlso c.Value Is Nothing AndAlso Not CBool(v)) Then Return
            If c.ReadOnly Then
                m_updating = True
                ShowValue(m_view.Rows(e.RowIndex).Cells(e.ColumnIndex), c.ParentColumn, c.Value)
                m_updating = False
                Return
            End If
            c.ParentRow.BeginEdit()
            c.SetFromScreen(v)
            If c Is m_editCell Then m_editChanged = True
        End Sub

        ' Moving to another row ends the edit of the row left (EditEnded).
        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim r = If(m_view.CurrentCell Is Nothing, Nothing, DataRowAt(m_view.CurrentCell.RowIndex))
            Dim left = m_curRow
            m_curRow = r
            If Not m_updating AndAlso left IsNot Nothing AndAlso left IsNot r AndAlso left.IsBeingEdited Then left.EndEdit()
        End Sub

        ' The first column expands or collapses a master row's detail grids.
        Private Sub View_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            Dim r = DataRowAt(e.RowIndex)
            If r Is Nothing OrElse e.ColumnIndex <> 0 OrElse m_lead = 0 Then Return
            For Each d In r.DetailGrids.ToList()
                If d.Collapsed Then d.Expand() Else d.Collapse()
            Next
        End Sub

        Private Sub View_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            Dim c = CellAt(e.RowIndex, e.ColumnIndex)
            If c IsNot Nothing Then c.RaiseDoubleClick()
        End Sub

        ' A group header is one band across the row.
        Private Sub View_RowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
            If e.RowIndex >= m_lines.Count OrElse m_lines(e.RowIndex).Kind <> 2 Then Return
            Dim ln = m_lines(e.RowIndex)
            Dim b = e.RowBounds
            b.Width = Math.Min(b.Width, m_view.ClientSize.Width)
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, b.X, b.Y, b.Width, b.Height - 1)
            e.Graphics.DrawString(ln.Text, BoldFont(), SystemBrushes.ControlText, b.X + 4 + 12 * ln.Depth, b.Y + 3)
        End Sub

        Private Sub RaiseMouse(ByVal kind As Integer, ByVal e As MouseEventArgs)
            Dim hit = m_view.HitTest(e.X, e.Y)
            Dim c = CellAt(hit.RowIndex, hit.ColumnIndex)
            If c IsNot Nothing Then c.RaiseMouse(kind, e)
        End Sub

        Private Sub View_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
            Dim p = m_view.PointToClient(New Point(e.X, e.Y))
            Dim hit = m_view.HitTest(p.X, p.Y)
            Dim c = TryCast(CellAt(hit.RowIndex, hit.ColumnIndex), DataCell)
            If c IsNot Nothing AndAlso c.AllowDrop Then c.RaiseDragEnter(e)
        End Sub
#End Region

    End Class

End Namespace
