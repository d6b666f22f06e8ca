' Dialog for editing a date and observation text: the caller sets Fecha and Observaciones, Load
' copies them into the controls, Accept stores the control values back and Cancel clears both
' before closing.
Imports ComponentFactory.Krypton.Toolkit

Public Class FormEditFechaObservaciones

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Dim m_fec As Date?
    Public Property Fecha As Date?
        Get
            Return m_fec
        End Get
        Set(ByVal value As Date?)
            m_fec = value
        End Set
    End Property

    Dim m_text As String
    Public Property Observaciones As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
        End Set
    End Property



    Private Sub ButAccept_Click(sender As Object, e As EventArgs) Handles ButAccept.Click
        m_fec = txtDate.Value

        m_text = txtObservaciones.Text

        Me.Close

    End Sub

    Private Sub butCancel_Click(sender As Object, e As EventArgs) Handles butCancel.Click
        ' Cancel returns both properties as Nothing, discarding any values set before the form was
        ' shown.
        m_fec = Nothing
        m_text = Nothing
        Me.Close
    End Sub

    Private Sub frmeditFechaObservaciones_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Without a date, the picker keeps its own initial value, and Accept will return that
        ' value.
        If m_fec.HasValue Then
            txtDate.Value = m_fec.Value
        End If

        txtObservaciones.Text = m_text
    End Sub

End Class
