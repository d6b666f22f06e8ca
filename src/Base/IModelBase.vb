Namespace Base
    ''' <summary>
    ''' What every entity that cBaseService handles offers: its key as text, read and written.
    ''' </summary>
    Public Interface IModelBase
        Property Code As String
    End Interface
End Namespace
