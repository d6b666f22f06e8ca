''' <summary>
''' Values the host program sets for the library: the code of the user who is working.
''' </summary>
Public Module Globalvar
    Public codUsuario As String
End Module
