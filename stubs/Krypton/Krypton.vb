' Stand-in for the Krypton Toolkit (ComponentFactory.Krypton.Toolkit): the forms, panels, group boxes, buttons,
' labels, radio buttons, text boxes, date pickers, message box and palette enums the project's designers use.
' Each control is the plain WinForms control it looks like; palettes only keep the value set.
Namespace ComponentFactory.Krypton.Toolkit

    ' Stands in for the palette choice of a KryptonManager.
    Public Enum PaletteModeManager
        ProfessionalSystem
        ProfessionalOffice2003
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Office2010Silver
        Office2010Black
        SparkleBlue
        Custom
    End Enum

    ' Stands in for the palette choice of a single Krypton control.
    Public Enum PaletteMode
        [Global]
        ProfessionalSystem
        ProfessionalOffice2003
        Office2007Blue
        Office2007Silver
        Office2007Black
        Office2010Blue
        Office2010Silver
        Office2010Black
        SparkleBlue
        Custom
    End Enum

    ' Stands in for the look of a KryptonLabel; the Bold styles make the font bold.
    Public Enum LabelStyle
        NormalControl
        BoldControl
        ItalicControl
        NormalPanel
        BoldPanel
        ItalicPanel
        TitleControl
        TitlePanel
    End Enum

    ' Stands in for the Values object of Krypton controls: Text and Heading are the control's own Text.
    Public Class ContentValues
        Private ReadOnly m_owner As Control

        Friend Sub New(ByVal owner As Control)
            m_owner = owner
        End Sub

        Public Property Text As String
            Get
                Return m_owner.Text
            End Get
            Set(ByVal value As String)
                m_owner.Text = value
            End Set
        End Property

        Public Property Heading As String
            Get
                Return m_owner.Text
            End Get
            Set(ByVal value As String)
                m_owner.Text = value
            End Set
        End Property
    End Class

    ' Stands in for KryptonManager: a component that keeps the global palette chosen.
    Public Class KryptonManager
        Inherits Component

        Public Property GlobalPaletteMode As PaletteModeManager = PaletteModeManager.Office2007Blue

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

    ' Stands in for KryptonForm: a plain Form.
    Public Class KryptonForm
        Inherits Form
    End Class

    ' Stands in for KryptonPanel: a Panel with BeginInit/EndInit.
    Public Class KryptonPanel
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Stands in for KryptonGroup: a bordered panel whose child controls go into its inner Panel.
    Public Class KryptonGroup
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly m_panel As New KryptonPanel With {.Dock = DockStyle.Fill}

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
            Controls.Add(m_panel)
        End Sub

        Public ReadOnly Property Panel As KryptonPanel
            Get
                Return m_panel
            End Get
        End Property

        Public Property PaletteMode As PaletteMode = PaletteMode.Global

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Stands in for KryptonGroupBox: a GroupBox whose heading is Values.Heading and whose child controls go into its inner Panel.
    Public Class KryptonGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Private ReadOnly m_panel As New KryptonPanel With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(m_panel)
            Values = New ContentValues(Me)
        End Sub

        Public ReadOnly Property Panel As KryptonPanel
            Get
                Return m_panel
            End Get
        End Property

        Public ReadOnly Property Values As ContentValues

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Stands in for KryptonButton: a Button (so a form's AcceptButton/CancelButton), text in Values.Text.
    Public Class KryptonButton
        Inherits Button

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub

        Public ReadOnly Property Values As ContentValues
    End Class

    ' Stands in for KryptonLabel: a Label, text in Values.Text, bold with LabelStyle.BoldControl.
    Public Class KryptonLabel
        Inherits Label

        Private m_style As LabelStyle = LabelStyle.NormalControl

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub

        Public ReadOnly Property Values As ContentValues

        Public Property LabelStyle As LabelStyle
            Get
                Return m_style
            End Get
            Set(ByVal value As LabelStyle)
                m_style = value
                Dim bold As Boolean = (value = LabelStyle.BoldControl OrElse value = LabelStyle.BoldPanel OrElse
                                       value = LabelStyle.TitleControl OrElse value = LabelStyle.TitlePanel)
                Font = New Font(Font, If(bold, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property
    End Class

    ' Stands in for KryptonRadioButton: a RadioButton, text in Values.Text.
    Public Class KryptonRadioButton
        Inherits RadioButton

        Public Sub New()
            Values = New ContentValues(Me)
        End Sub

        Public ReadOnly Property Values As ContentValues
    End Class

    ' Stands in for KryptonTextBox: a TextBox.
    Public Class KryptonTextBox
        Inherits TextBox
    End Class

    ' Stands in for KryptonRichTextBox: a RichTextBox.
    Public Class KryptonRichTextBox
        Inherits RichTextBox
    End Class

    ' Stands in for KryptonDateTimePicker: a DateTimePicker.
    Public Class KryptonDateTimePicker
        Inherits DateTimePicker
    End Class

    ' Stands in for KryptonMessageBox: the standard modal message box.
    Public NotInheritable Class KryptonMessageBox
        Private Sub New()
        End Sub

        Public Shared Function Show(ByVal text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function
    End Class

End Namespace
