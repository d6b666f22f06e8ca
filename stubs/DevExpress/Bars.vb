' Stand-in for DevExpress: bar items and the ribbon (DevExpress.XtraBars, DevExpress.XtraBars.Ribbon).
' The ribbon is a panel docked at the top that shows its pages' item links as ToolStrip buttons
' (one tab per page when there are several); clicking one raises the bar item's ItemClick.

Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        Glyph = 2
        PaintStyle = 4
        Width = 8
        KeyTip = 16
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As BarItem

        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItemImageOptions
        Public Property Image As Image
        Public Property LargeImage As Image
    End Class

    ''' <summary>Base of everything a bar or ribbon shows. Shown as ToolStrip items it keeps in step.</summary>
    Public Class BarItem
        Inherits Component

        Private _caption As String = ""
        Private _visibility As BarItemVisibility
        Private ReadOnly _shown As New List(Of ToolStripItem)
        Public Property Id As Integer
        Public Property Name As String
        Public Property Tag As Object
        Public Property SuperTip As SuperToolTip
        Public ReadOnly Property ImageOptions As New BarItemImageOptions()
        Public Event ItemClick As ItemClickEventHandler

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                For Each t In _shown
                    t.Text = _caption
                Next
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return _visibility
            End Get
            Set(value As BarItemVisibility)
                _visibility = value
                For Each t In _shown
                    t.Visible = IsShown
                Next
            End Set
        End Property

        Private ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = BarItemVisibility.Always OrElse _visibility = BarItemVisibility.OnlyInRuntime
            End Get
        End Property

        ''' <summary>Does what a click on the item does.</summary>
        Public Sub PerformClick()
            OnClick()
        End Sub

        Protected Overridable Sub OnClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        ''' <summary>Registers a strip item that shows this bar item.</summary>
        Protected Function Track(t As ToolStripItem) As ToolStripItem
            t.Visible = IsShown
            If SuperTip IsNot Nothing Then t.ToolTipText = SuperTip.ToString()
            _shown.Add(t)
            Return t
        End Function

        ''' <summary>The strip items this item shows as, for a tool strip or (inMenu) a drop-down menu.</summary>
        Friend Overridable Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Dim t As ToolStripItem
            If inMenu Then t = New ToolStripMenuItem(Caption) Else t = New ToolStripButton(Caption)
            Dim img = If(ImageOptions.LargeImage, ImageOptions.Image)
            ' Images are left off menu entries, though DevExpress also draws an item's glyph in a
            ' drop-down menu.
            If img IsNot Nothing AndAlso Not inMenu Then
                t.Image = img
                t.ImageScaling = ToolStripItemImageScaling.None
                t.TextImageRelation = TextImageRelation.ImageAboveText
            End If
            AddHandler t.Click, Sub() PerformClick()
            Return {Track(t)}
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    ''' <summary>An item holding an editor (Edit); shows nothing unless a subclass says how.</summary>
    Public Class BarEditItem
        Inherits BarItem
        Public Property Edit As RepositoryItem

        ''' <summary>
        ''' Gives no strip items, so an edit item never appears; DevExpress shows the item's editor
        ''' in the bar or ribbon.
        ''' </summary>
        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Return {}
        End Function
    End Class

    Public Class BarItemLink
        Public ReadOnly Property Item As BarItem
        Public Property KeyTip As String

        Public Sub New(item As BarItem, keyTip As String)
            Me.Item = item
            Me.KeyTip = keyTip
        End Sub
    End Class

    Public Class BarItemLinkCollection
        Inherits ItemCollection(Of BarItemLink)

        Public Overloads Function Add(item As BarItem) As BarItemLink
            Return Add(item, "")
        End Function

        Public Overloads Function Add(item As BarItem, keyTip As String) As BarItemLink
            Dim link As New BarItemLink(item, keyTip)
            Add(link)
            Return link
        End Function

        Friend Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Return Me.SelectMany(Function(l) l.Item.CreateStripItems(inMenu))
        End Function
    End Class

    ''' <summary>A row of items shown side by side.</summary>
    Public Class BarButtonGroup
        Inherits BarItem
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection()

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Return ItemLinks.CreateStripItems(inMenu).ToList()
        End Function
    End Class

    Public Class LinkPersistInfo
        Public ReadOnly Property Item As BarItem
        Public Property KeyTip As String = ""

        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub

        ''' <summary>
        ''' Only the item and key tip are kept. The caption, beginGroup, visible, width, glyph and
        ''' paint style arguments are ignored, whereas DevExpress applies them to the link.
        ''' </summary>
        Public Sub New(userDefine As BarLinkUserDefines, item As BarItem, caption As String, beginGroup As Boolean, visible As Boolean,
                       mostRecentlyUsed As Boolean, width As Integer, glyph As Object, paintStyle As BarItemPaintStyle,
                       keyTip As String, dropDownKeyTip As String)
            Me.Item = item
            Me.KeyTip = keyTip
        End Sub
    End Class

    Public Class LinksInfo
        Inherits ItemCollection(Of LinkPersistInfo)
    End Class

    ''' <summary>An item that opens a menu of other items.</summary>
    Public Class BarSubItem
        Inherits BarItem
        Public ReadOnly Property LinksPersistInfo As New LinksInfo()

        Friend Overrides Function CreateStripItems(inMenu As Boolean) As IEnumerable(Of ToolStripItem)
            Dim subItems = LinksPersistInfo.SelectMany(Function(l) l.Item.CreateStripItems(True)).ToArray()
            If subItems.Length = 0 Then Return {}
            Dim t As ToolStripDropDownItem
            If inMenu Then t = New ToolStripMenuItem(Caption) Else t = New ToolStripDropDownButton(Caption)
            t.DropDownItems.AddRange(subItems)
            Return {Track(t)}
        End Function
    End Class

    Public Class DockingAppearances
        Public ReadOnly Property FloatFormCaption As New AppearanceObject()
    End Class

    Public Class RibbonAppearances
        Public ReadOnly Property Editor As New AppearanceObject()
        Public ReadOnly Property FormCaption As New AppearanceObject()
        Public Property FormCaptionForeColorInactive As Color
    End Class

    Public Class BarProperties
        Public Property AllowLinkLighting As Boolean = True
    End Class

    ''' <summary>Shared look of bars and ribbons; only holds its settings.</summary>
    Public Class BarAndDockingController
        Inherits Component
        Implements ISupportInitialize

        Public ReadOnly Property AppearancesDocking As New DockingAppearances()
        Public ReadOnly Property AppearancesRibbon As New RibbonAppearances()
        Public ReadOnly Property LookAndFeel As New Global.DevExpress.LookAndFeel.UserLookAndFeel()
        Public ReadOnly Property PropertiesBar As New BarProperties()

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        ''' <summary>
        ''' Does nothing, and neither does EndInit. The appearances and look-and-feel held here
        ''' never style any bar or ribbon, unlike DevExpress, where the controller restyles the bars
        ''' it is assigned to.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Enum RibbonControlStyle
        [Default]
        Office2007
        Office2010
        Office2013
    End Enum

    Public Enum ShowPageHeadersMode
        [Default] = 0
        Show = 1
        Hide = 2
        ShowOnMultiplePages = 3
    End Enum

    Public Enum ReduceOperationBehavior
        [Single]
        UntilAvailable
    End Enum

    Public Enum ReduceOperationType
        LargeButtons
        SmallButtonsWithText
        ButtonGroups
        Gallery
        CollapseGroup
    End Enum

    Public Class ReduceOperation
        Public Property Behavior As ReduceOperationBehavior
        Public Property GroupName As String
        Public Property ItemLinkIndex As Integer
        Public Property ItemLinksCount As Integer
        Public Property Operation As ReduceOperationType
    End Class

    Public Class GalleryItemGroup
    End Class

    Public Class RibbonPageGroup
        Inherits Component
        Public Property Name As String
        Public Property Text As String = ""
        Public Property CaptionButtonVisible As DefaultBoolean = DefaultBoolean.Default
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection()
    End Class

    Public Class RibbonPageGroupCollection
        Inherits ItemCollection(Of RibbonPageGroup)
    End Class

    Public Class RibbonPage
        Inherits Component
        Public Property Name As String
        Public Property Text As String = ""
        Public ReadOnly Property Groups As New RibbonPageGroupCollection()
        ''' <summary>
        ''' Kept but never read: the strips only wrap items when narrow. DevExpress applies these
        ''' operations as the ribbon shrinks.
        ''' </summary>
        Public ReadOnly Property ReduceOperations As New ItemCollection(Of ReduceOperation)()
    End Class

    Public Class RibbonPageCollection
        Inherits ItemCollection(Of RibbonPage)
    End Class

    Public Class RibbonBarItems
        Inherits ItemCollection(Of BarItem)
    End Class

    Public Class RepositoryItemCollection
        Inherits ItemCollection(Of RepositoryItem)
    End Class

    Public Class RibbonQuickAccessToolbar
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    Public Class RibbonImageOptions
        Public Property Image As Image
        Public Property ImagePadding As Padding
    End Class

    ''' <summary>The ribbon: docked at the top, keeping the height the designer gives it.</summary>
    Public Class RibbonControl
        Inherits Panel
        Implements ISupportInitialize

        Private _initializing, _built As Boolean
        Public ReadOnly Property Items As New RibbonBarItems()
        Public ReadOnly Property Pages As New RibbonPageCollection()
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection()
        Public ReadOnly Property ExpandCollapseItem As BarItem = New BarButtonItem()
        Public ReadOnly Property SearchEditItem As BarItem = New BarButtonItem()
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar()
        Public ReadOnly Property ApplicationButtonImageOptions As New RibbonImageOptions()
        Public ReadOnly Property EmptyAreaImageOptions As New RibbonImageOptions()
        Public Property Controller As BarAndDockingController
        Public Property DrawGroupCaptions As DefaultBoolean = DefaultBoolean.Default
        Public Property MaxItemId As Integer
        Public Property OptionsMenuMinWidth As Integer
        Public Property RibbonStyle As RibbonControlStyle
        Public Property ShowPageHeadersMode As ShowPageHeadersMode
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public Property StatusBar As RibbonStatusBar

        Public Sub New()
            Dock = DockStyle.Top
            Height = 49
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Build()
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If Not _built AndAlso Not _initializing Then Build()
        End Sub

        ''' <summary>Lays out the pages: one strip, or one tab per page.</summary>
        Private Sub Build()
            _built = True
            For Each c As Control In Controls.Cast(Of Control)().ToList()
                c.Dispose()
            Next
            Dim shown = Pages.ToList()
            If shown.Count = 0 Then Return
            If shown.Count = 1 OrElse ShowPageHeadersMode = ShowPageHeadersMode.Hide Then
                Controls.Add(MakeStrip(shown(0)))
                Return
            End If
            Dim tabs As New TabControl() With {.Dock = DockStyle.Fill}
            For Each p In shown
                Dim tp As New TabPage(p.Text)
                tp.Controls.Add(MakeStrip(p))
                tabs.TabPages.Add(tp)
            Next
            Controls.Add(tabs)
        End Sub

        Private Shared Function MakeStrip(page As RibbonPage) As ToolStrip
            Dim ts As New ToolStrip() With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .AutoSize = False, .LayoutStyle = ToolStripLayoutStyle.Flow}
            For Each g In page.Groups
                Dim items = g.ItemLinks.CreateStripItems(False).ToArray()
                If items.Length = 0 Then Continue For
                ' Groups are set apart only by a separator. Neither their Text nor
                ' DrawGroupCaptions is used, unlike DevExpress, which draws a caption under each
                ' group.
                If ts.Items.Count > 0 Then ts.Items.Add(New ToolStripSeparator())
                ts.Items.AddRange(items)
            Next
            Return ts
        End Function
    End Class

    Public Class RibbonStatusBar
        Inherits Panel
        Public Property Ribbon As RibbonControl

        Public Sub New()
            Dock = DockStyle.Bottom
            Height = 31
        End Sub
    End Class

End Namespace
