' Stand-in for DevExpress.XtraGrid.GridControl (and GridLevelNode): a UserControl hosting a
' DataGridView that shows its main GridView, with a find panel, a group panel and a footer band.
Imports System.Drawing
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
    End Class

    ''' <summary>
    ''' The level nodes are only held here and the grid shows just its main view, whereas DevExpress
    ''' uses this tree to show detail views under master rows.
    ''' </summary>
    Public Class GridLevelTree
        Public ReadOnly Property Nodes As New DevExpress.Data.ItemCollection(Of GridLevelNode)()
    End Class

    ''' <summary>The record navigator under the rows (not shown).</summary>
    Public Class ControlNavigator
        Public Property AllowDrop As Boolean
    End Class

    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Friend Const InvalidRowHandle As Integer = Integer.MinValue

        Friend ReadOnly Inner As GridInner
        Private ReadOnly findPanel As New Panel With {.Dock = DockStyle.Top, .Height = 30, .Visible = False}
        Private ReadOnly findBox As New TextBox With {.Location = New Point(6, 5), .Width = 220}
        Private ReadOnly findTimer As New Timer()
        Private ReadOnly groupPanel As New Label With {.Dock = DockStyle.Top, .Height = 28, .Visible = False, .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.ControlDark, .ForeColor = SystemColors.ControlLightLight}
        ''' <summary>
        ''' Nothing is ever placed in this footer panel, so ShowFooter gives an empty band, unlike
        ''' DevExpress, which shows column summaries in the footer.
        ''' </summary>
        Private ReadOnly footer As New Panel With {.Dock = DockStyle.Bottom, .Height = 22, .Visible = False, .BorderStyle = BorderStyle.FixedSingle}
        Private m_view As BaseView
        Private m_source As Object
        Private m_menu As ContextMenuStrip
        Private lockCount As Integer

        Public ReadOnly Property ViewCollection As New DevExpress.Data.ItemCollection(Of BaseView)()
        Public ReadOnly Property LevelTree As New GridLevelTree()
        Public ReadOnly Property EmbeddedNavigator As New ControlNavigator()
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()
        Public Property MenuManager As Object

        Public Sub New()
            Inner = New GridInner(Me)
            Controls.Add(Inner)
            Controls.Add(groupPanel)
            Controls.Add(findPanel)
            Controls.Add(footer)
            Dim findButton As New Button With {.Text = "Buscar", .Location = New Point(232, 3), .AutoSize = True}
            Dim clearButton As New Button With {.Text = "Limpiar", .Location = New Point(312, 3), .AutoSize = True}
            findPanel.Controls.AddRange(New Control() {findBox, findButton, clearButton})
            AddHandler findButton.Click, Sub() ApplyFind()
            AddHandler clearButton.Click, Sub() findBox.Text = ""
            AddHandler findBox.TextChanged, Sub()
                                                findTimer.Stop()
                                                Dim v = TryCast(m_view, GridView)
                                                If v Is Nothing OrElse v.OptionsFind.FindMode = DevExpress.XtraEditors.FindMode.FindClick Then Return
                                                findTimer.Interval = Math.Max(v.OptionsFind.FindDelay, 1)
                                                findTimer.Start()
                                            End Sub
            AddHandler findBox.KeyDown, Sub(s, e)
                                            If e.KeyCode = Keys.Enter Then ApplyFind()
                                        End Sub
            AddHandler findTimer.Tick, Sub() ApplyFind()
            Size = New Size(400, 200)
        End Sub

        Private Sub ApplyFind()
            findTimer.Stop()
            TryCast(m_view, GridView)?.ApplyFindFilter(findBox.Text)
        End Sub

        Public Property MainView As BaseView
            Get
                Return m_view
            End Get
            Set(value As BaseView)
                m_view = value
                If value IsNot Nothing Then
                    If value.GridControl IsNot Me Then value.GridControl = Me
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    value.DataSourceChanged()
                End If
            End Set
        End Property

        ''' <summary>A DataTable, a list of objects, or Nothing.</summary>
        Public Property DataSource As Object
            Get
                Return m_source
            End Get
            Set(value As Object)
                m_source = value
                m_view?.DataSourceChanged()
            End Set
        End Property

        ''' <summary>Shown on a right click over the rows (column headers show the view's menu).</summary>
        Public Overrides Property ContextMenuStrip As ContextMenuStrip
            Get
                Return m_menu
            End Get
            Set(value As ContextMenuStrip)
                m_menu = value
            End Set
        End Property

        Public Overrides Property AllowDrop As Boolean
            Get
                Return MyBase.AllowDrop
            End Get
            Set(value As Boolean)
                MyBase.AllowDrop = value
                Inner.AllowDrop = value
            End Set
        End Property

        Friend ReadOnly Property Locked As Boolean
            Get
                Return lockCount > 0
            End Get
        End Property

        Public Sub BeginUpdate()
            lockCount += 1
        End Sub

        Public Sub EndUpdate()
            If lockCount > 0 Then lockCount -= 1
            If lockCount = 0 AndAlso m_view IsNot Nothing Then m_view.LayoutChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        ''' <summary>Shows the find panel, group panel and footer as the main view's options say.</summary>
        Friend Sub ShowChrome(view As GridView)
            findPanel.Visible = view.OptionsFind.AlwaysVisible
            If Not findPanel.Visible AndAlso findBox.Text.Length > 0 Then findBox.Text = ""
            groupPanel.Visible = view.OptionsView.ShowGroupPanel
            footer.Visible = view.OptionsView.ShowFooter
            Dim groups = view.Columns.Where(Function(c) c.GroupIndex >= 0).OrderBy(Function(c) c.GroupIndex).Select(Function(c) c.Caption).ToList()
            groupPanel.Text = If(groups.Count > 0, "  " & String.Join("  >  ", groups),
                                 If(view.GroupPanelText <> "", view.GroupPanelText, "Arrastre aquí una columna para agrupar por ella"))
            view.Appearance.GroupPanel.ApplyTo(groupPanel)
        End Sub

        ''' <summary>Raises Paint after the rows are drawn, in this control's coordinates.</summary>
        Friend Sub PaintFromInner(e As PaintEventArgs)
            Dim state = e.Graphics.Save()
            e.Graphics.TranslateTransform(-Inner.Left, -Inner.Top)
            Dim clip = e.ClipRectangle
            clip.Offset(Inner.Location)
            OnPaint(New PaintEventArgs(e.Graphics, clip))
            e.Graphics.Restore(state)
        End Sub

        Friend Sub RaiseDoubleClick(e As EventArgs)
            OnDoubleClick(e)
        End Sub

        Friend Sub RaiseDrag(kind As Integer, e As DragEventArgs)
            Select Case kind
                Case 0 : OnDragEnter(e)
                Case 1 : OnDragOver(e)
                Case Else : OnDragDrop(e)
            End Select
        End Sub

        Friend Sub ShowRowMenu(location As Point)
            m_menu?.Show(Inner, location)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each v In ViewCollection.ToList()
                    v.Dispose()
                Next
                findTimer.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>The DataGridView inside a GridControl; it passes its events to the main view.</summary>
    Friend Class GridInner
        Inherits DataGridView

        Private ReadOnly owner As GridControl
        Private checkCol As DataGridViewTextBoxColumn
        Private headerDown As Boolean
        Private headerDownAt As Point

        Public Sub New(o As GridControl)
            owner = o
            Dock = DockStyle.Fill
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = True
            AllowUserToResizeRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            RowHeadersWidth = 24
            BackgroundColor = SystemColors.Window
            RowTemplate.Height = 20
        End Sub

        Private ReadOnly Property View As GridView
            Get
                Return TryCast(owner.MainView, GridView)
            End Get
        End Property

        Friend Sub ShowChrome()
            If View IsNot Nothing Then owner.ShowChrome(View)
            Invalidate()
        End Sub

        ''' <summary>The check-box selector column, made when wanted, else Nothing.</summary>
        Friend Function CheckColumn(wanted As Boolean) As DataGridViewColumn
            If wanted AndAlso checkCol Is Nothing Then
                checkCol = New DataGridViewTextBoxColumn With {.Width = 28, .Resizable = DataGridViewTriState.False, .HeaderText = "", .ReadOnly = True,
                    .SortMode = DataGridViewColumnSortMode.NotSortable, .AutoSizeMode = DataGridViewAutoSizeColumnMode.None}
            End If
            Return If(wanted, checkCol, Nothing)
        End Function

        ''' <summary>With ColumnAutoWidth, shares the width out among the visible columns by their Width.</summary>
        Friend Sub FillColumns()
            Dim v = View
            If v Is Nothing OrElse Not v.OptionsView.ColumnAutoWidth Then Return
            Dim cols = v.VisibleColumnOrder.Where(Function(c) c.DgvColumn IsNot Nothing).ToList()
            Dim room = ClientSize.Width - If(RowHeadersVisible, RowHeadersWidth, 0) - If(VerticalScrollBar.Visible, VerticalScrollBar.Width, 0) - 2
            If checkCol IsNot Nothing AndAlso checkCol.DataGridView Is Me Then room -= checkCol.Width
            Dim total = cols.Sum(Function(c) c.Width)
            If cols.Count = 0 OrElse total <= 0 OrElse room < cols.Count * 20 Then Return
            For Each c In cols
                c.DgvColumn.Width = Math.Max(20, CInt(room * c.Width / total))
            Next
        End Sub

        Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
            MyBase.OnClientSizeChanged(e)
            FillColumns()
        End Sub

        Private Function IsCheckColumn(index As Integer) As Boolean
            Return checkCol IsNot Nothing AndAlso checkCol.DataGridView Is Me AndAlso index = checkCol.Index
        End Function

        Private Function ToOwner(e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + Left, e.Y + Top, e.Delta)
        End Function

        Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
            Dim v = View
            If v IsNot Nothing AndAlso e.RowIndex >= 0 Then
                If Not IsCheckColumn(e.ColumnIndex) Then
                    Dim col = v.ColumnOf(Columns(e.ColumnIndex))
                    If col IsNot Nothing AndAlso TypeOf Columns(e.ColumnIndex) Is DataGridViewTextBoxColumn Then
                        e.Value = v.GetRowCellDisplayText(e.RowIndex, col)
                        e.FormattingApplied = True
                    End If
                End If
                Dim back = v.RowBackColor(e.RowIndex)
                If Not back.IsEmpty AndAlso back.A > 0 Then e.CellStyle.BackColor = back
            End If
            MyBase.OnCellFormatting(e)
        End Sub

        Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            Dim v = View
            If IsCheckColumn(e.ColumnIndex) AndAlso v IsNot Nothing AndAlso (e.RowIndex >= 0 OrElse
                v.OptionsSelection.ShowCheckBoxSelectorInColumnHeader <> DevExpress.Utils.DefaultBoolean.False) Then
                e.PaintBackground(e.ClipBounds, False)
                Dim all = If(e.RowIndex >= 0, Rows(e.RowIndex).Selected, RowCount > 0 AndAlso SelectedRows.Count = RowCount)
                Dim box As New Rectangle(e.CellBounds.X + (e.CellBounds.Width - 13) \ 2, e.CellBounds.Y + (e.CellBounds.Height - 13) \ 2, 13, 13)
                ControlPaint.DrawCheckBox(e.Graphics, box, If(all, ButtonState.Checked, ButtonState.Normal))
                e.Handled = True
            End If
        End Sub

        Protected Overrides Sub OnCellMouseDown(e As DataGridViewCellMouseEventArgs)
            If IsCheckColumn(e.ColumnIndex) AndAlso e.Button = MouseButtons.Left Then
                If e.RowIndex >= 0 Then
                    Rows(e.RowIndex).Selected = Not Rows(e.RowIndex).Selected
                ElseIf View IsNot Nothing AndAlso View.OptionsSelection.ShowCheckBoxSelectorInColumnHeader <> DevExpress.Utils.DefaultBoolean.False Then
                    Dim all = SelectedRows.Count = RowCount
                    If all Then ClearSelection() Else SelectAll()
                End If
                InvalidateColumn(e.ColumnIndex)
                Return
            End If
            MyBase.OnCellMouseDown(e)
        End Sub

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            If checkCol IsNot Nothing AndAlso checkCol.DataGridView Is Me Then
                InvalidateColumn(checkCol.Index)
                InvalidateCell(-1, -1)
            End If
            owner.Invalidate(True)
        End Sub

        Protected Overrides Sub OnColumnHeaderMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnColumnHeaderMouseClick(e)
            Dim v = View
            If v Is Nothing OrElse e.Button <> MouseButtons.Left OrElse IsCheckColumn(e.ColumnIndex) Then Return
            Dim col = v.ColumnOf(Columns(e.ColumnIndex))
            Dim p = PointToClient(MousePosition)
            If col IsNot Nothing AndAlso Math.Abs(p.X - headerDownAt.X) < 4 Then v.ToggleSort(col)
        End Sub

        Protected Overrides Sub OnCellMouseClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseClick(e)
            If e.RowIndex >= 0 AndAlso Not IsCheckColumn(e.ColumnIndex) Then View?.RaiseRowCellClick(ToOwner(e), 1)
        End Sub

        Protected Overrides Sub OnCellMouseDoubleClick(e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDoubleClick(e)
            If e.RowIndex >= 0 AndAlso Not IsCheckColumn(e.ColumnIndex) Then View?.RaiseRowCellClick(ToOwner(e), 2)
        End Sub

        Protected Overrides Sub OnCellValueChanged(e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then View?.RaiseCellValueChanged(Columns(e.ColumnIndex))
        End Sub

        Protected Overrides Sub OnDataError(displayErrorDialogIfNoHandler As Boolean, e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Dim ht = HitTest(e.X, e.Y)
            If e.Button = MouseButtons.Left AndAlso IsCheckColumn(ht.ColumnIndex) Then
                ' Mono's DataGridView selects the pressed row alone before it raises CellMouseDown, so the check cell is handled first.
                OnCellMouseDown(New DataGridViewCellMouseEventArgs(ht.ColumnIndex, ht.RowIndex, e.X, e.Y, e))
                Return
            End If
            headerDown = ht.Type = DataGridViewHitTestType.ColumnHeader
            headerDownAt = e.Location
            If e.Button = MouseButtons.Right AndAlso ht.RowIndex >= 0 AndAlso Not Rows(ht.RowIndex).Selected Then
                Dim col = Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).FirstOrDefault()
                If col IsNot Nothing Then CurrentCell = Rows(ht.RowIndex).Cells(col.Index)
            End If
            MyBase.OnMouseDown(e)
            View?.RaiseMouse(0, ToOwner(e))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If headerDown AndAlso e.Button = MouseButtons.Left AndAlso Math.Abs(e.X - headerDownAt.X) > SystemInformation.DragSize.Width Then
                headerDownAt = New Point(-1000, -1000)
                View?.RaiseDragObjectStart()
            End If
            View?.RaiseMouse(2, ToOwner(e))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim v = View
            If headerDown Then v?.UserChangedColumns()
            headerDown = False
            If v IsNot Nothing AndAlso e.Button = MouseButtons.Right Then
                Dim ht = HitTest(e.X, e.Y)
                If ht.Type = DataGridViewHitTestType.ColumnHeader AndAlso ht.ColumnIndex >= 0 AndAlso Not IsCheckColumn(ht.ColumnIndex) Then
                    Dim menu = v.PrepareMenu(GridMenuType.Column, v.ColumnOf(Columns(ht.ColumnIndex)))
                    If menu IsNot Nothing Then
                        Dim strip As New ContextMenuStrip()
                        menu.FillMenu(strip)
                        ' A menu still open when its grid goes is closed later, with no handle to post to.
                        AddHandler strip.Closed, Sub()
                                                     If IsHandleCreated Then BeginInvoke(New Action(AddressOf strip.Dispose))
                                                 End Sub
                        strip.Show(Me, e.Location)
                    End If
                Else
                    v.PrepareMenu(GridMenuType.Row, Nothing)
                    owner.ShowRowMenu(e.Location)
                End If
            End If
            v?.RaiseMouse(1, ToOwner(e))
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            Dim p = PointToClient(MousePosition)
            If HitTest(p.X, p.Y).Type = DataGridViewHitTestType.ColumnHeader Then Return
            View?.RaiseDoubleClick()
            owner.RaiseDoubleClick(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            owner.PaintFromInner(e)
        End Sub

        Protected Overrides Sub OnDragEnter(e As DragEventArgs)
            MyBase.OnDragEnter(e)
            owner.RaiseDrag(0, e)
        End Sub

        Protected Overrides Sub OnDragOver(e As DragEventArgs)
            MyBase.OnDragOver(e)
            owner.RaiseDrag(1, e)
        End Sub

        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            MyBase.OnDragDrop(e)
            owner.RaiseDrag(2, e)
        End Sub
    End Class

End Namespace
