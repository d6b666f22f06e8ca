' Stand-in for the Xceed licence holders (Xceed.Grid, Xceed.Editors, Xceed.Validation) and for Xceed.Editors'
' WinTextBox and WinButton. A licence key is only kept: nothing checks it. WinTextBox is a TextBox (TextBoxArea)
' in a UserControl that may hold a docked WinButton; WinButton is a Button.
Namespace Xceed.Grid
    ' Holds the grid licence key the caller sets.
    Public NotInheritable Class Licenser
        Private Sub New()
        End Sub
        Public Shared Property LicenseKey As String
    End Class
End Namespace

Namespace Xceed.Validation
    ' Holds the validation licence key the caller sets.
    Public NotInheritable Class Licenser
        Private Sub New()
        End Sub
        Public Shared Property LicenseKey As String
    End Class
End Namespace

Namespace Xceed.Editors
    ' Holds the editors licence key the caller sets.
    Public NotInheritable Class Licenser
        Private Sub New()
        End Sub
        Public Shared Property LicenseKey As String
    End Class

    ' Stands in for WinButton: a plain Button.
    Public Class WinButton
        Inherits Button
    End Class

    ' Stands in for WinTextBox: the text lives in TextBoxArea; buttons added to Controls dock beside it.
    Public Class WinTextBox
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly m_area As New TextBox With {.Dock = DockStyle.Fill, .BorderStyle = BorderStyle.None}

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            BackColor = SystemColors.Window
            Controls.Add(m_area)
        End Sub

        Public ReadOnly Property TextBoxArea As TextBox
            Get
                Return m_area
            End Get
        End Property

        Public Property DropDownButton As WinButton

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
