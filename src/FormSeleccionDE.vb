''' <summary>
''' Selection list form that runs in single or multi-selection mode and passes its filter values to
''' the base form as a string array in PARAMETRO1.
''' </summary>
Public Class FormSeleccionDE

    Public Sub New(ByVal pcls As Zalmetec.clsDataManager, ByVal pvista As String, Optional par As String = Nothing, Optional ByVal usuario As String = Nothing, Optional ByVal MultiSeleccion As Boolean = False)
        ' IIf evaluates both branches and returns Object, which is then converted to the mode the
        ' base constructor expects.
        MyBase.New(pvista, pcls, True, IIf(MultiSeleccion, modos.MultiSeleccion, modos.Seleccion), usuario)
        If par IsNot Nothing Then
            PARAMETRO1 = {par}
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' If a caller passes no extra strings, ParamArray gives an empty array rather than Nothing, so
    ''' PARAMETRO1 becomes an empty array.
    ''' </summary>
    Public Sub New(ByVal pcls As Zalmetec.clsDataManager, ByVal pvista As String, ByVal usuario As String, ByVal MultiSeleccion As Boolean, ParamArray params As String())
        MyBase.New(pvista, pcls, True, IIf(MultiSeleccion, modos.MultiSeleccion, modos.Seleccion), usuario)
        If params IsNot Nothing Then
            PARAMETRO1 = params
        End If
        InitializeComponent()
    End Sub

    Private Sub FormSelecciona_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
