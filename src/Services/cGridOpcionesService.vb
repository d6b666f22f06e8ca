Imports WeltaRex.v10ZalmetecModel
Imports System
Imports System.Collections.Generic
Imports System.Data.Linq
Imports System.Linq
Namespace Services
Public Class cGridOpcionesService
    Inherits Base.cBaseService(Of ZALMETEC_GRIDOPCIONES)

    Public Sub New(Optional ByVal EnableLazyLoading As Boolean = True)
        MyBase.New(EnableLazyLoading, "")

    End Sub

    Public Sub New(ByVal unitOfWork As DataLib.cUnitOfWork)
        MyBase.new(unitOfWork)

    End Sub


    ''' <summary>
    ''' The lookup compares ZALMETEC_CODOPCION with the result of getCodetoLength(pcode), not with
    ''' pcode itself. FirstOrDefault returns Nothing when no option matches.
    ''' </summary>
    Public Overrides Function getByCode(ByVal pcode As String) As ZALMETEC_GRIDOPCIONES
        Dim lCode = getCodetoLength(pcode)
        Return uofw.Context.ZALMETEC_GRIDOPCIONES.FirstOrDefault(Function(item) item.ZALMETEC_CODOPCION.Equals(lCode))
    End Function


    Public Overrides ReadOnly Property getCodeLength As Integer
        Get
            ' Eight is the code length this service reports to its base class.
            Return 8
        End Get
    End Property

    Public Overrides Function Validate(Entity As ZALMETEC_GRIDOPCIONES) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Always throws, so option codes are never generated through this service.
    ''' </summary>
    Public Overrides Function getNewCode() As String
        Throw New Exception("No se puede guardar")
    End Function

    Public Function getByCodGrid(pcodgrid As String) As IEnumerable(Of ZALMETEC_GRIDOPCIONES)
        ' Options of one grid come back sorted ascending by ZALMETEC_ORDEN, as a deferred query
        ' that runs when enumerated.
        Return uofw.Context.ZALMETEC_GRIDOPCIONES.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid)).OrderBy(Function(item) item.ZALMETEC_ORDEN)

    End Function
End Class
End Namespace
