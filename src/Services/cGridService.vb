' Manages grid definitions keyed by ZALMETEC_CODGRID, a code of length 15, on top of the shared
' base service and its unit of work. Both lookups and new codes pass through getCodetoLength, so
' searched codes and generated codes take the same form. getHeaderFieldsStr builds the header
' field list from a grid's related field rows.
Imports WeltaRex.Base
Imports WeltaRex.DataLib
Imports WeltaRex.v10ZalmetecModel

Namespace Services
    Public Class cGridService
        Inherits cBaseService(Of ZALMETEC_GRID)

        Public Sub New(Optional EnableLazyLoading As Boolean = True)
            MyBase.New(EnableLazyLoading, "")
        End Sub

        Public Sub New(unitOfWork As cUnitOfWork)
            MyBase.New(unitOfWork)
        End Sub

        Public Overrides Function getByCode(pcode As String) As ZALMETEC_GRID
            ' The incoming code is brought to the standard length first so that it can match
            ' stored codes exactly.
            Dim lCode = getCodetoLength(pcode)
            Return (From item In uofw.Context.ZALMETEC_GRID Where item.ZALMETEC_CODGRID.Equals(lCode) Select item).FirstOrDefault
        End Function

        Public Overrides ReadOnly Property getCodeLength As Integer
            Get
                Return 15
            End Get
        End Property

        Public Overrides Function getNewCode() As String
            Dim ldato = "1"
            ' The top code in descending order is read as a number and incremented, so 41 gives
            ' 42. An empty table starts at 1, and a non-numeric top code makes CDbl throw.
            Dim llastdoc = (From item In uofw.Context.ZALMETEC_GRID Order By item.ZALMETEC_CODGRID Descending Select item).FirstOrDefault
            If llastdoc IsNot Nothing Then
                ldato = Convert.ToString(CDbl(llastdoc.ZALMETEC_CODGRID) + 1)
            End If
            Return getCodetoLength(ldato)
        End Function

        Public Overrides Function Validate(Entity As ZALMETEC_GRID) As Boolean
            Return True
        End Function

        Public Function getHeaderFieldsStr(pentity As ZALMETEC_GRID) As String
            ' Only fields flagged CONST_SI are included, ordered by ZALMETEC_ORDEN and joined with
            ' bare commas, e.g. B (order 1) and A (order 2) give "B,A"; none gives "".
            Dim llist = pentity.ZALMETEC_GRIDCAMPOS.Where(Function(t) t.ZALMETEC_ESCABECERA.Equals(cConst.CONST_SI)).OrderBy(Function(t) t.ZALMETEC_ORDEN).ToList
            Dim ldato As String = ""
            Dim lfirst As Boolean = True
            For Each item In llist
                If Not lfirst Then ldato += ","
                lfirst = False
                ldato += item.ZALMETEC_CAMPO
            Next
            Return ldato
        End Function
    End Class

End Namespace
