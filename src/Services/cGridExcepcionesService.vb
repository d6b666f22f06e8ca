Imports WeltaRex.v10ZalmetecModel

Imports System
Imports System.Collections.Generic
Imports System.Data.Linq
Imports System.Linq
Namespace Services
Public Class cGridExcepcionesService
    Inherits Base.cBaseService(Of ZALMETEC_GRIDEXCEPCIONES)

    Public Sub New(Optional ByVal EnableLazyLoading As Boolean = True)
        MyBase.New(EnableLazyLoading, "")

    End Sub

    Public Sub New(ByVal unitOfWork As DataLib.cUnitOfWork)
        MyBase.new(unitOfWork)

    End Sub

    ''' <summary>
    ''' CInt throws on text that is not numeric, so no query runs for bad codes. For example, "42"
    ''' looks up the row whose ZALMETEC_IDGRIDEXCEPCIONES equals 42, and FirstOrDefault gives
    ''' Nothing when no row has that id.
    ''' </summary>
    Public Overrides Function getByCode(ByVal pcode As String) As ZALMETEC_GRIDEXCEPCIONES
        Dim lId As Integer = CInt(pcode)
        Return uofw.Context.ZALMETEC_GRIDEXCEPCIONES.FirstOrDefault(Function(item) item.ZALMETEC_IDGRIDEXCEPCIONES.Equals(lId))
    End Function

    ''' <summary>
    ''' Zero length is reported here because getByCode parses the code as an integer id instead of
    ''' passing it through getCodetoLength.
    ''' </summary>
    Public Overrides ReadOnly Property getCodeLength As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides Function Validate(Entity As ZALMETEC_GRIDEXCEPCIONES) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always throws, so this service cannot hand out new codes.
    ''' </summary>
    Public Overrides Function getNewCode() As String
        Throw New Exception("No se puede guardar")
    End Function

    Public Function getByCodOpcion(pcodopcion As String) As IEnumerable(Of ZALMETEC_GRIDEXCEPCIONES)

        ' The result is a deferred query that runs against the context each time it is enumerated.
        ' It has no OrderBy, so the order of the rows is not fixed.
        Return uofw.Context.ZALMETEC_GRIDEXCEPCIONES.Where(Function(item) item.ZALMETEC_CODOPCION = pcodopcion)
    End Function

End Class
End Namespace
