' Stand-in for DevExpress: look-and-feel settings, appearance objects and super tool tips
' (DevExpress.LookAndFeel, DevExpress.Utils). They hold what the designers set; controls read
' BackColor, ForeColor and Font from an appearance where its Options say so.

Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    ''' <summary>Skin settings of a form or control; an opaque token for XtraMessageBox.</summary>
    Public Class UserLookAndFeel
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property SkinName As String = ""
        Public Property SkinMaskColor As Color
        Public Property SkinMaskColor2 As Color

        Public ReadOnly Property ActiveLookAndFeel As UserLookAndFeel
            Get
                Return Me
            End Get
        End Property
    End Class

End Namespace

Namespace DevExpress.Utils

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property VAlignment As VertAlignment
    End Class

    ''' <summary>Colours and font of a visual element. Setting a value also turns on its Use flag.</summary>
    Public Class AppearanceObject
        Private _back, _fore As Color
        Private _font As Font
        Public ReadOnly Property Options As New AppearanceOptions()
        Public ReadOnly Property TextOptions As New TextOptions()
        ''' <summary>Raised when a value changes, so the owning control can repaint.</summary>
        Friend Event Changed As EventHandler

        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(value As Color)
                _back = value
                Options.UseBackColor = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(value As Color)
                _fore = value
                Options.UseForeColor = True
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Options.UseFont = value IsNot Nothing
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Copies the values in use onto a WinForms control.</summary>
        Friend Sub ApplyTo(c As Control)
            If Options.UseBackColor AndAlso Not _back.IsEmpty Then
                Try
                    c.BackColor = _back
                Catch ex As ArgumentException
                End Try
            End If
            If Options.UseForeColor AndAlso Not _fore.IsEmpty AndAlso _fore.A = 255 Then c.ForeColor = _fore
            If Options.UseFont AndAlso _font IsNot Nothing Then c.Font = _font
        End Sub
    End Class

    Public Class BaseToolTipItem
        Public Property Text As String = ""
    End Class

    Public Class ToolTipTitleItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
        Public Property LeftIndent As Integer
    End Class

    Public Class ToolTipItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseToolTipItem)
    End Class

    ''' <summary>A tool tip of several lines; shown as the plain text of its items.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New ToolTipItemCollection()

        Public Overrides Function ToString() As String
            Return String.Join(Environment.NewLine, Items.Select(Function(i) i.Text.Trim()).Where(Function(t) t.Length > 0))
        End Function
    End Class

End Namespace
