' Stand-in for DevExpress: the form and user-control bases (XtraForm, XtraUserControl,
' RibbonForm) as plain WinForms Form and UserControl, with the settings the designers give them.

Imports DevExpress.LookAndFeel
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors

    ''' <summary>Icon settings of a form: Icon, or an Image turned into the window icon.</summary>
    Public Class FormIconOptions
        Private ReadOnly _form As Form
        Private _image, _large As Image

        Friend Sub New(form As Form)
            _form = form
        End Sub

        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then _form.Icon = value
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                UseImage(value)
            End Set
        End Property

        Public Property LargeImage As Image
            Get
                Return _large
            End Get
            Set(value As Image)
                _large = value
                If _image Is Nothing Then UseImage(value)
            End Set
        End Property

        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property

        Private Sub UseImage(img As Image)
            If img Is Nothing Then Return
            Try
                _form.Icon = Icon.FromHandle(New Bitmap(img, 16, 16).GetHicon())
            Catch ex As Exception
                ' The window icon is cosmetic; keep the default one where it can't be made.
            End Try
        End Sub
    End Class

    ''' <summary>A Form with look-and-feel, appearance and icon settings. CloseBox = False hides the window buttons.</summary>
    Public Class XtraForm
        Inherits Form

        Private _closeBox As Boolean = True
        Public ReadOnly Property LookAndFeel As New UserLookAndFeel()
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property IconOptions As FormIconOptions
        Public Property AllowFormGlass As DefaultBoolean = DefaultBoolean.Default

        Public Sub New()
            IconOptions = New FormIconOptions(Me)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        Public Property CloseBox As Boolean
            Get
                Return _closeBox
            End Get
            Set(value As Boolean)
                _closeBox = value
                ControlBox = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    ''' <summary>A form whose ribbon and status bar are ordinary docked controls.</summary>
    Public Class RibbonForm
        Inherits XtraEditors.XtraForm

        Public Property Ribbon As RibbonControl
        Public Property StatusBar As RibbonStatusBar
    End Class

End Namespace
