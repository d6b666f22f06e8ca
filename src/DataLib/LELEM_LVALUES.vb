' Serializable records keyed by CODE; LELEM holds text, LVALUES a double that starts at zero.
Namespace DataLib
<Serializable()> _
Public Class LELEM
    Public Property CODE As String
    Public Property VALUE As String
End Class

<Serializable()> _
Public Class LVALUES
    Public Property CODE As String
    Public Property DATATYPE As String
    Public Property VALUE As Double = 0
End Class
End Namespace
