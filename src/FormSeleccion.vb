' Selection-mode list form built on FormZalmetecSelecciona that returns the double-clicked item
' through ObjRetorno and closes. Delete, edit and new actions do nothing here.
Partial Public Class FormSeleccion
    Inherits FormZalmetecSelecciona

    Public Sub New(ByVal pcls As Zalmetec.clsDataManager, ByVal pvista As String, Optional par As String = Nothing, Optional ByVal usuario As String = Nothing)
        MyBase.New(pvista, pcls, True, modos.Seleccion, usuario)
        ' PARAMETRO1 is assigned only when a value is passed, so omitting par leaves it as the
        ' base form set it.
        If par IsNot Nothing Then
            PARAMETRO1 = par
        End If
        InitializeComponent()
    End Sub


    Private Sub FormSelecciona_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub


    Public Overrides Sub DobleClick(sender As Object)
        ObjRetorno = sender
        Me.Close()
    End Sub

    Public Overrides Sub DoBorra(sender As Object)

    End Sub

    Public Overrides Sub DoEditar(sender As Object)

    End Sub

    Public Overrides Sub DoNuevo()

    End Sub

End Class
