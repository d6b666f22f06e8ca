''' <summary>
''' Modal date editor whose Fecha setter preloads the picker, while the getter returns the picked
''' date after Accept, or Nothing after Cancel; read Fecha once the form closes.
''' </summary>
Public Class FormEditFecha
    Private m_fec As Date?
    Public Sub New()
        InitializeComponent()

    End Sub

    Public Property Fecha As Date?
        Get
            Return m_fec
        End Get
        Set(ByVal value As Date?)
            ' Assigning Nothing leaves the picker showing its current date.
            If value.HasValue = True Then
                txtDate.Value = value.Value
            End If
        End Set
    End Property

    Private Sub ButAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAccept.Click
        m_fec = txtDate.Value
        Me.Close()
    End Sub

    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        m_fec = Nothing
        Me.Close()
    End Sub
End Class
