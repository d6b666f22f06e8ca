''' <summary>
''' Flag fields in the configuration hold these exact texts.
''' </summary>
Public Class cConst

    Public Shared CONST_SI As String = "SI"
    Public Shared CONST_NO As String = "NO"
    Public Shared CONST_OPERACION_IMPRIMIR As String = "Imprimir"
    Public Shared CONST_OPERACION_ABRIR As String = "Abrir"
    Public Shared CONST_OPERACION_NADA As String = "Nada"
End Class
