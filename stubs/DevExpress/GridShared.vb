' Stand-in for DevExpress shared types (DevExpress.Utils, DevExpress.Utils.Menu, DevExpress.XtraEditors.Repository)
' used by both the grid and the editors: DefaultBoolean, FormatType, DXMenuItem, DXSubMenuItem, RepositoryItem,
' RepositoryItemLookUpEdit.

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

End Namespace

Namespace DevExpress.Utils.Menu

    ''' <summary>A menu entry; shown as a ToolStripMenuItem when its menu pops up.</summary>
    Public Class DXMenuItem
        Public Property Caption As String
        Public Property Tag As Object
        Public Property BeginGroup As Boolean
        Friend Property Enabled As Boolean = True
        Public Event Click As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            If click IsNot Nothing Then AddHandler Me.Click, click
        End Sub

        ''' <summary>Raises Click with this item as sender.</summary>
        Friend Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Builds the WinForms items (separator first when BeginGroup) for this entry.</summary>
        Friend Overridable Function CreateToolStripItems() As ToolStripItem()
            Dim mi As New ToolStripMenuItem(Caption) With {.Enabled = Enabled, .Tag = Me}
            AddHandler mi.Click, Sub() PerformClick()
            If BeginGroup Then Return New ToolStripItem() {New ToolStripSeparator(), mi}
            Return New ToolStripItem() {mi}
        End Function
    End Class

    Public Class DXMenuItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of DXMenuItem)
    End Class

    ''' <summary>A menu entry holding other entries; a pop-up menu is one of these.</summary>
    Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public ReadOnly Property Items As New DXMenuItemCollection()

        Friend Overrides Function CreateToolStripItems() As ToolStripItem()
            Dim mi As New ToolStripMenuItem(Caption) With {.Enabled = Enabled, .Tag = Me}
            For Each it In Items
                mi.DropDownItems.AddRange(it.CreateToolStripItems())
            Next
            If BeginGroup Then Return New ToolStripItem() {New ToolStripSeparator(), mi}
            Return New ToolStripItem() {mi}
        End Function

        ''' <summary>Fills a ContextMenuStrip with the visible items.</summary>
        Friend Sub FillMenu(menu As ContextMenuStrip)
            menu.Items.Clear()
            For Each it In Items
                menu.Items.AddRange(it.CreateToolStripItems())
            Next
            If menu.Items.Count > 0 AndAlso TypeOf menu.Items(0) Is ToolStripSeparator Then menu.Items.RemoveAt(0)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Common base of editor settings (an editor's Properties, a grid column's editor).</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String

        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Look-up editor settings: a list shown by DisplayMember, stored by ValueMember.</summary>
    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem
        Public Property DataSource As Object
        Public Property DisplayMember As String = ""
        Public Property ValueMember As String = ""
    End Class

End Namespace
