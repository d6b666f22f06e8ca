' Stand-in for DevExpress.XtraGrid.Columns (GridColumn and its option objects): a column of the
' GridView stand-in, shown as a DataGridViewColumn of the GridControl's inner DataGridView.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid.Columns

    Public Enum FilterPopupMode
        [Default]
        List
        CheckedList
    End Enum

    Public Class OptionsColumn
        Private ReadOnly owner As GridColumn
        Private m_allowEdit As Boolean = True
        Private m_readOnly As Boolean
        Friend Sub New(col As GridColumn)
            owner = col
        End Sub
        Public Property AllowEdit As Boolean
            Get
                Return m_allowEdit
            End Get
            Set(value As Boolean)
                m_allowEdit = value
                owner.Changed()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return m_readOnly
            End Get
            Set(value As Boolean)
                m_readOnly = value
                owner.Changed()
            End Set
        End Property
        Public Property AllowShowHide As Boolean = True
        Public Property AllowGroup As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowSort As DefaultBoolean = DefaultBoolean.Default
    End Class

    Public Class OptionsColumnFilter
        Public Property FilterPopupMode As FilterPopupMode = FilterPopupMode.Default
    End Class

    ''' <summary>How a column formats its values (DevExpress.Utils.FormatInfo).</summary>
    Public Class FormatInfo
        Private ReadOnly owner As GridColumn
        Private m_type As FormatType = FormatType.None
        Private m_format As String = ""
        Friend Sub New(col As GridColumn)
            owner = col
        End Sub
        Public Property FormatType As FormatType
            Get
                Return m_type
            End Get
            Set(value As FormatType)
                m_type = value
                owner.Changed()
            End Set
        End Property
        Public Property FormatString As String
            Get
                Return m_format
            End Get
            Set(value As String)
                m_format = If(value, "")
                owner.Changed()
            End Set
        End Property
        ''' <summary>The .NET format string in force, or "" when none.</summary>
        Friend ReadOnly Property Effective As String
            Get
                Return If(m_type = FormatType.None, "", m_format)
            End Get
        End Property
    End Class

    Public Class GridColumn
        Inherits Component

        Private m_fieldName As String = ""
        Private m_name As String = ""
        Private m_caption As String
        Private m_width As Integer = 75
        Private m_visible As Boolean
        Private m_visibleIndex As Integer = -1
        Private m_edit As RepositoryItem

        Friend View As GridView
        Friend DgvColumn As DataGridViewColumn
        ''' <summary>Sort state: 0 none, 1 ascending, 2 descending; SortIndex orders sorted columns.</summary>
        Friend SortOrder As Integer
        Friend SortIndex As Integer = -1
        Friend GroupIndex As Integer = -1
        ''' <summary>Allowed display texts when the column is filtered, else Nothing.</summary>
        Friend FilterValues As HashSet(Of String)

        Public ReadOnly Property OptionsColumn As OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter()
        Public ReadOnly Property DisplayFormat As FormatInfo

        Public Sub New()
            OptionsColumn = New OptionsColumn(Me)
            DisplayFormat = New FormatInfo(Me)
        End Sub

        Public Property FieldName As String
            Get
                Return m_fieldName
            End Get
            Set(value As String)
                m_fieldName = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Name As String
            Get
                Return m_name
            End Get
            Set(value As String)
                m_name = If(value, "")
            End Set
        End Property

        ''' <summary>The header text; the field name until one is set.</summary>
        Public Property Caption As String
            Get
                Return If(String.IsNullOrEmpty(m_caption), m_fieldName, m_caption)
            End Get
            Set(value As String)
                m_caption = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_width
            End Get
            Set(value As Integer)
                m_width = Math.Max(value, 5)
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                If View IsNot Nothing Then Return View.VisibleColumnOrder.Contains(Me)
                Return m_visible
            End Get
            Set(value As Boolean)
                If View Is Nothing Then
                    m_visible = value
                    If Not value Then m_visibleIndex = -1
                ElseIf value <> Visible Then
                    If value Then View.VisibleColumnOrder.Add(Me) Else View.VisibleColumnOrder.Remove(Me)
                    Changed()
                End If
            End Set
        End Property

        ''' <summary>Position among the visible columns; -1 hides the column.</summary>
        Public Property VisibleIndex As Integer
            Get
                If View IsNot Nothing Then Return View.VisibleColumnOrder.IndexOf(Me)
                Return m_visibleIndex
            End Get
            Set(value As Integer)
                If View Is Nothing Then
                    m_visibleIndex = value
                    m_visible = value >= 0
                    Return
                End If
                Dim order = View.VisibleColumnOrder
                order.Remove(Me)
                If value >= 0 Then order.Insert(Math.Min(value, order.Count), Me)
                Changed()
            End Set
        End Property

        ''' <summary>Position in the view's Columns collection.</summary>
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If View Is Nothing Then Return -1
                Return View.Columns.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property [ReadOnly] As Boolean
            Get
                Return OptionsColumn.ReadOnly
            End Get
        End Property

        ''' <summary>The column's editor; a RepositoryItemLookUpEdit shows a drop-down list.</summary>
        Public Property ColumnEdit As RepositoryItem
            Get
                Return m_edit
            End Get
            Set(value As RepositoryItem)
                m_edit = value
                Changed()
            End Set
        End Property

        ''' <summary>Groups the rows by this column (shown as a sort on it, before any other).</summary>
        Public Sub Group()
            If GroupIndex >= 0 Then Return
            Dim n = 0
            If View IsNot Nothing Then n = View.Columns.Where(Function(c) c.GroupIndex >= 0).Count()
            ' Grouping here only records the group index and sorts the column ascending when it is
            ' unsorted; DevExpress also draws group rows with collapsible headers, which this stub
            ' never does.
            GroupIndex = n
            If SortOrder = 0 Then SortOrder = 1
            If View IsNot Nothing Then View.RefreshData()
        End Sub

        Friend Sub UnGroup()
            If GroupIndex < 0 Then Return
            Dim old = GroupIndex
            GroupIndex = -1
            If View IsNot Nothing Then
                For Each c In View.Columns
                    If c.GroupIndex > old Then c.GroupIndex -= 1
                Next
                View.RefreshData()
            End If
        End Sub

        ''' <summary>Called when added to a view: pending visibility becomes a place in the order.</summary>
        Friend Sub Attach(v As GridView)
            View = v
            If m_visible Then
                Dim order = v.VisibleColumnOrder
                If m_visibleIndex >= 0 Then order.Insert(Math.Min(m_visibleIndex, order.Count), Me) Else order.Add(Me)
            End If
        End Sub

        Friend Sub Detach()
            If View IsNot Nothing Then
                m_visibleIndex = View.VisibleColumnOrder.IndexOf(Me)
                m_visible = m_visibleIndex >= 0
                View.VisibleColumnOrder.Remove(Me)
            End If
            View = Nothing
            DgvColumn = Nothing
        End Sub

        ''' <summary>Width kept in step with the user's resizing, without raising anything.</summary>
        Friend Sub SetWidthQuiet(w As Integer)
            m_width = w
        End Sub

        Friend Sub Changed()
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub

        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    ''' <summary>The view's columns, in the order they were added; indexed by position or field name.</summary>
    Public Class GridColumnCollection
        Implements IEnumerable(Of GridColumn)

        Private ReadOnly view As GridView
        Private ReadOnly list As New List(Of GridColumn)

        Friend Sub New(v As GridView)
            view = v
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As GridColumn
            Get
                Return list(index)
            End Get
        End Property

        ''' <summary>The column bound to the field (or, failing that, of that name); Nothing if none.</summary>
        Default Public ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return If(list.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)),
                          list.FirstOrDefault(Function(c) c.Name = fieldName))
            End Get
        End Property

        Public Function Add(col As GridColumn) As GridColumn
            If list.Contains(col) Then Return col
            If col.View IsNot Nothing Then col.View.Columns.Remove(col)
            list.Add(col)
            col.Attach(view)
            view.ColumnsChanged()
            Return col
        End Function

        Friend Sub Remove(col As GridColumn)
            If list.Remove(col) Then
                col.Detach()
                view.ColumnsChanged()
            End If
        End Sub

        Public Sub Clear()
            For Each c In list
                c.Detach()
            Next
            list.Clear()
            view.ColumnsChanged()
        End Sub

        Friend Function IndexOf(col As GridColumn) As Integer
            Return list.IndexOf(col)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of GridColumn) Implements IEnumerable(Of GridColumn).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace
