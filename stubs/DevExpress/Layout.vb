' Stand-in for DevExpress: the layout control (DevExpress.XtraLayout, DevExpress.XtraLayout.Utils).
' A panel that places each item's control at the item's designed bounds less its padding.
' A hidden item hides its control, and the horizontal band only hidden items (and the empty
' space beside them) fill is collapsed, moving what lies below up; Root.MinSize gives the
' resulting size. Without AutoSize the layout is stretched to fill the panel.

Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils

    ''' <summary>Item padding, in DevExpress order: left, right, top, bottom.</summary>
    Public Structure Padding
        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer

        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub
    End Structure

    ''' <summary>Always is 0, so a Boolean False means shown; any other value hides the item.</summary>
    Public Enum LayoutVisibility
        Always = 0
        Never = 1
        OnlyInCustomization = 2
        OnlyInRuntime = 3
    End Enum

End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    ''' <summary>An area of the layout; any change re-lays the layout out.</summary>
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _location As Point
        Private _size As Size
        Private _padding As New Utils.Padding(2)
        Private _visibility As LayoutVisibility
        Friend Group As LayoutControlGroup
        Public Property Name As String
        Public Property CustomizationFormText As String = ""
        Public Property TextSize As Size
        ''' <summary>
        ''' No caption label is drawn for any item in this stub, so TextSize and TextVisible change
        ''' nothing, unlike DevExpress, which shows an item's text beside its control and shrinks
        ''' the control to make room.
        ''' </summary>
        Public Property TextVisible As Boolean = True
        ''' <summary>
        ''' MaxSize and SizeConstraintsType are stored but never read by this stub's layout; in
        ''' DevExpress a Custom constraint type makes the item's MinSize and MaxSize bound its size.
        ''' </summary>
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property AllowHotTrack As Boolean = True

        Protected Sub Changed()
            Group?.Changed()
        End Sub

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = LayoutVisibility.Always OrElse _visibility = LayoutVisibility.OnlyInRuntime
            End Get
        End Property

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value
                Changed()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                _size = value
                Changed()
            End Set
        End Property

        Public Overridable Property MinSize As Size

        Public Property Padding As Utils.Padding
            Get
                Return _padding
            End Get
            Set(value As Utils.Padding)
                _padding = value
                Changed()
            End Set
        End Property

        Public Property Visibility As LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As LayoutVisibility)
                _visibility = value
                Changed()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An item holding one control.</summary>
    Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Private _control As Control

        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>Blank space that keeps its room in the layout.</summary>
    Public Class EmptySpaceItem
        Inherits BaseLayoutItem
    End Class

    Public Class LayoutGroupItemCollection
        Inherits ItemCollection(Of BaseLayoutItem)
    End Class

    ''' <summary>A group of items; the layout's Root. MinSize is the room its shown items need.</summary>
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Friend Owner As LayoutControl
        Public ReadOnly Property Items As New LayoutGroupItemCollection()
        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
        Public Property GroupBordersVisible As Boolean = True

        Public Sub New()
            Padding = New Utils.Padding(10)
            Items.Changed = Sub()
                                For Each it In Items
                                    it.Group = Me
                                Next
                                Changed()
                            End Sub
        End Sub

        Friend Shadows Sub Changed()
            If Owner IsNot Nothing Then Owner.Relayout() Else MyBase.Changed()
        End Sub

        ''' <summary>Bands [top, bottom) that only hidden items and empty space beside them fill.</summary>
        Friend Function CollapsedBands() As List(Of Tuple(Of Integer, Integer))
            ' Only whole horizontal bands are taken out, so an item beside a shown one that is
            ' hidden leaves a gap at its place; in DevExpress the neighbouring items take over the
            ' room a hidden item frees.
            Dim edges = Items.SelectMany(Function(i) {i.Location.Y, i.Location.Y + i.Size.Height}).Distinct().OrderBy(Function(y) y).ToList()
            Dim bands As New List(Of Tuple(Of Integer, Integer))
            For k = 0 To edges.Count - 2
                Dim a = edges(k), b = edges(k + 1)
                Dim covering = Items.Where(Function(i) i.Location.Y <= a AndAlso i.Location.Y + i.Size.Height >= b).ToList()
                If Not covering.Any(Function(i) Not i.IsShown) Then Continue For
                If covering.All(Function(i) Not i.IsShown OrElse (TypeOf i Is EmptySpaceItem AndAlso (i.Location.Y < a OrElse i.Location.Y + i.Size.Height > b))) Then
                    bands.Add(Tuple.Create(a, b))
                End If
            Next
            Return bands
        End Function

        ''' <summary>Where a designed y ends up once the collapsed bands are taken out.</summary>
        Friend Shared Function MapY(y As Integer, bands As List(Of Tuple(Of Integer, Integer))) As Integer
            Return y - bands.Where(Function(t) t.Item2 <= y).Sum(Function(t) t.Item2 - t.Item1)
        End Function

        Public Overrides Property MinSize As Size
            Get
                Dim bands = CollapsedBands()
                Dim w = If(Items.Count = 0, 0, Items.Max(Function(i) i.Location.X + i.Size.Width))
                Dim h = If(Items.Count = 0, 0, Items.Max(Function(i) MapY(i.Location.Y + i.Size.Height, bands)))
                Return New Size(w + Padding.Left + Padding.Right, h + Padding.Top + Padding.Bottom)
            End Get
            Set(value As Size)
            End Set
        End Property
    End Class

    Public Class LayoutOptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle?
    End Class

    Public Class LayoutOptionsView
        Public Property AllowExpandAnimation As DefaultBoolean = DefaultBoolean.Default
    End Class

    ''' <summary>The layout panel (see the file header).</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Private _root As LayoutControlGroup
        Private _initializing, _busy As Boolean
        Public ReadOnly Property OptionsCustomizationForm As New LayoutOptionsCustomizationForm()
        Public ReadOnly Property OptionsView As New LayoutOptionsView()

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                _root = value
                If value IsNot Nothing Then value.Owner = Me
                Relayout()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Relayout()
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If _root Is Nothing Then Return MyBase.GetPreferredSize(proposedSize)
            Dim s = _root.MinSize
            Return New Size(Math.Max(s.Width, MinimumSize.Width), Math.Max(s.Height, MinimumSize.Height))
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Relayout()
        End Sub

        ''' <summary>Places every item's control (see the file header).</summary>
        Friend Sub Relayout()
            If _initializing OrElse _busy OrElse _root Is Nothing Then Return
            _busy = True
            Try
                Dim bands = _root.CollapsedBands()
                Dim need = _root.MinSize
                Dim sx As Double = 1, sy As Double = 1
                ' Every coordinate, the root's padding included, is multiplied by the same
                ' panel-to-layout ratio, so all items grow or shrink alike; DevExpress instead
                ' resizes items by their size constraints and keeps paddings fixed.
                If Not AutoSize AndAlso ClientSize.Width > 0 AndAlso ClientSize.Height > 0 AndAlso need.Width > 0 AndAlso need.Height > 0 Then
                    sx = ClientSize.Width / need.Width
                    sy = ClientSize.Height / need.Height
                End If
                Dim pad = _root.Padding
                For Each item In _root.Items.OfType(Of LayoutControlItem)()
                    If item.Control Is Nothing Then Continue For
                    item.Control.Visible = item.IsShown
                    If Not item.IsShown Then Continue For
                    Dim x0 = CInt((pad.Left + item.Location.X) * sx)
                    Dim x1 = CInt((pad.Left + item.Location.X + item.Size.Width) * sx)
                    Dim y0 = CInt((pad.Top + LayoutControlGroup.MapY(item.Location.Y, bands)) * sy)
                    Dim y1 = CInt((pad.Top + LayoutControlGroup.MapY(item.Location.Y + item.Size.Height, bands)) * sy)
                    Dim p = item.Padding
                    item.Control.SetBounds(x0 + p.Left, y0 + p.Top, Math.Max(0, x1 - x0 - p.Left - p.Right), Math.Max(0, y1 - y0 - p.Top - p.Bottom))
                Next
            Finally
                _busy = False
            End Try
        End Sub
    End Class

End Namespace
