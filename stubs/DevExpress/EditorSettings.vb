' Stand-in for DevExpress: editor settings (DevExpress.XtraEditors.Controls, .Mask, .Repository),
' the objects behind each editor's Properties. A change tells the owning editor to refresh.

Imports DevExpress.Data
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum ButtonPredefines
        Glyph
        Combo
        DropDown
        Ellipsis
    End Enum

    Public Enum CameraMenuItemVisibility
        Auto
        Always
        Never
    End Enum

    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum

    Public Class EditorButton
        Public Property Kind As ButtonPredefines

        Public Sub New()
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Public Class EditorButtonCollection
        Inherits ItemCollection(Of EditorButton)
    End Class

    ''' <summary>A column of a look-up list: the field shown and its header.</summary>
    Public Class LookUpColumnInfo
        Public Property FieldName As String
        Public Property Caption As String

        Public Sub New()
        End Sub

        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName
            Me.Caption = caption
        End Sub
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits ItemCollection(Of LookUpColumnInfo)
    End Class

    Public Class ComboBoxItemCollection
        Inherits ItemCollection(Of Object)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None
        DateTime
        Numeric
        RegEx
        Simple
    End Enum

    Public Class MaskProperties
        ''' <summary>
        ''' Only stored: no mask is applied to input here, unlike DevExpress, where MaskType
        ''' restricts and formats what the editor accepts.
        ''' </summary>
        Public Property MaskType As MaskType
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Settings of a text editor; the base of the other editors' settings here.</summary>
    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _readOnly As Boolean
        Private _border As Controls.BorderStyles
        Private _padding As Padding
        ''' <summary>Set by the owning editor: called when a setting changes.</summary>
        Friend Changed As Action

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public Property AutoHeight As Boolean = True

        Public Sub New()
            AddHandler Appearance.Changed, Sub() OnChanged()
        End Sub

        Protected Sub OnChanged()
            Changed?.Invoke()
        End Sub

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnChanged()
            End Set
        End Property

        Public Property BorderStyle As Controls.BorderStyles
            Get
                Return _border
            End Get
            Set(value As Controls.BorderStyles)
                _border = value
                OnChanged()
            End Set
        End Property

        Public Property Padding As Padding
            Get
                Return _padding
            End Get
            Set(value As Padding)
                _padding = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Private _scroll As ScrollBars = ScrollBars.Vertical

        Public Property ScrollBars As ScrollBars
            Get
                Return _scroll
            End Get
            Set(value As ScrollBars)
                _scroll = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public ReadOnly Property Buttons As New Controls.EditorButtonCollection()
        ''' <summary>
        ''' Only stored: the editors here raise EditValueChanged on every change whatever this
        ''' holds, while in DevExpress Buffered delays the event until typing pauses.
        ''' </summary>
        Public Property EditValueChangedFiringMode As Controls.EditValueChangedFiringMode
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property Items As New Controls.ComboBoxItemCollection()
        Public Property AutoComplete As Boolean = True
        Public Property DropDownRows As Integer = 7

        Public Sub New()
            Items.Changed = Sub() OnChanged()
        End Sub
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit()
    End Class

    ''' <summary>Spin editor settings. MinValue = MaxValue = 0 means no limits.</summary>
    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit

        Private _min, _max As Decimal
        Public ReadOnly Property Mask As New Global.DevExpress.XtraEditors.Mask.MaskProperties()

        Public Property MinValue As Decimal
            Get
                Return _min
            End Get
            Set(value As Decimal)
                _min = value
                OnChanged()
            End Set
        End Property

        Public Property MaxValue As Decimal
            Get
                Return _max
            End Get
            Set(value As Decimal)
                _max = value
                OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>Look-up editor settings as a LookUpEdit's Properties; ForceInitialize binds the list.</summary>
    Public Class RepositoryItemLookUpEditProperties
        Inherits RepositoryItemLookUpEdit

        Friend Changed As Action
        Public ReadOnly Property Buttons As New Controls.EditorButtonCollection()
        ''' <summary>
        ''' Columns, ShowHeader and ShowFooter are only stored: LookUpEdit here shows a one-column
        ''' list, unlike the DevExpress popup with column headers and a footer.
        ''' </summary>
        Public ReadOnly Property Columns As New Controls.LookUpColumnInfoCollection()
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True

        Public Sub ForceInitialize()
            Changed?.Invoke()
        End Sub
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItemTextEdit
        Public Property AllowFocused As Boolean = True
        ''' <summary>
        ''' ShowMenu and ShowCameraMenuItem are only stored: PictureEdit here has no context menu,
        ''' while in DevExpress ShowMenu enables its menu of cut, copy, paste, load and save.
        ''' </summary>
        Public Property ShowMenu As Boolean = True
        Public Property ShowCameraMenuItem As Controls.CameraMenuItemVisibility
    End Class

    Public Class RepositoryItemFontEdit
        Inherits RepositoryItemButtonEdit
    End Class

End Namespace
