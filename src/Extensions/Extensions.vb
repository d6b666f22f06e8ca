Imports System.Data.Entity.Core.Objects
Namespace Extensions
    ''' <summary> Extensiones para los elementos de la librería. </summary>
    Public NotInheritable Class Extensions

        Private Sub New()
        End Sub

        ''' <summary> Afirma si el elemento es nuevo. </summary>
        Public Shared Function IsNew(ByVal item As WeltaRex.Base.IModelBase) As Boolean
            ' A blank or whitespace-only Code means new; a Code of Nothing throws on Trim.
            Return item.Code.Trim.Length = 0
        End Function

    End Class
End Namespace
