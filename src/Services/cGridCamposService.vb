' Data access for ZALMETEC_GRIDCAMPOS rows, which describe the columns of a grid, built on
' cBaseService and its uofw.Context. Lookups filter by grid code, header flag, field name or key
' flag, and the list queries come back unrun so callers can narrow them further. Codes are
' normalized with getCodetoLength both when looking rows up and when generating new ones. A
' column's ZALMETEC_DATATYPE text drives both how user text is written into a query and which .NET
' type the column maps to.
Imports WeltaRex.v10ZalmetecModel
Imports WeltaRex.DataLib
Imports WeltaRex.Base
Imports System.Globalization
Namespace Services
Public Class cGridCamposService
    Inherits cBaseService(Of ZALMETEC_GRIDCAMPOS)

    Public Sub New(Optional EnableLazyLoading As Boolean = True)
        MyBase.New(EnableLazyLoading, "")
    End Sub

    ''' <summary>
    ''' Uses the given cUnitOfWork, so its queries run on the same Context as any other service
    ''' built with it.
    ''' </summary>
    Public Sub New(unitOfWork As cUnitOfWork)
        MyBase.New(unitOfWork)
    End Sub
#Region "overrides"
    Public Overrides Function getByCode(pcode As String) As ZALMETEC_GRIDCAMPOS
        Dim lCode = getCodetoLength(pcode)
        ' The argument goes through getCodetoLength first, the same step getNewCode uses, so
        ' stored codes and looked-up codes are compared in one form.
        getByCode = uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRIDCAMPOS.Equals(lCode)).Select(Function(item) item).FirstOrDefault()
    End Function

    Public Overrides ReadOnly Property getCodeLength() As Integer
        Get
            Return 15
        End Get
    End Property

    Public Overrides Function getNewCode() As String
        Dim last As ZALMETEC_GRIDCAMPOS = Me.uofw.Context.ZALMETEC_GRIDCAMPOS.OrderByDescending(Function(item) item.ZALMETEC_CODGRIDCAMPOS).Select(Function(item) item).FirstOrDefault()
        Dim newcode As String = "1"
        ' VB's + turns the string code into a number before adding one. The result is then sent
        ' through getCodetoLength. On an empty table the first code comes from "1".
        If Not last Is Nothing Then newcode = Convert.ToString(last.ZALMETEC_CODGRIDCAMPOS + 1)

        getNewCode = getCodetoLength(newcode)
    End Function
    ''' <summary>
    ''' A rule failure throws with its message rather than returning False, so a call that returns
    ''' always returns True. Table and key are only required when ZALMETEC_ACTUALIZABLE equals
    ''' CONST_SI.
    ''' </summary>
    Public Overrides Function Validate(Entity As ZALMETEC_GRIDCAMPOS) As Boolean
        Dim r As Boolean = True
        If Entity.ZALMETEC_ACTUALIZABLE = CONST_SI Then
            If (Entity.ZALMETEC_ACTUALIZARTABLA Is Nothing OrElse Entity.ZALMETEC_ACTUALIZARTABLA.Trim.Length = 0) Then Throw New Exception("Si marca el campo como actualizable debe indicar la tabla")
            If (Entity.ZALMETEC_ACTUALIZARCLAVE Is Nothing OrElse Entity.ZALMETEC_ACTUALIZARCLAVE.Trim.Length = 0) Then Throw New Exception("Si marca el campo como actualizable debe indicar los campos clave de la tabla")
        End If
        Return r
    End Function
#End Region
    Public Function getByCodGrid(pcodgrid As String) As IEnumerable(Of ZALMETEC_GRIDCAMPOS)
        ' Rows come back sorted by ZALMETEC_ORDEN, which is the column order of the grid.
        Return Me.uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid)).OrderBy(Function(item) item.ZALMETEC_ORDEN).Select(Function(item) item)
    End Function


    Public Function getByCodGrid(pcodgrid As String, pcodcabecera As String) As IEnumerable(Of ZALMETEC_GRIDCAMPOS)
        Return Me.uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid) And item.ZALMETEC_ESCABECERA.Equals(pcodcabecera)).OrderBy(Function(item) item.ZALMETEC_ORDEN).Select(Function(item) item)
    End Function

    Public Function getByCodGridCampoCabecera(pcodgrid As String, pcampo As String, pcabecera As String) As ZALMETEC_GRIDCAMPOS
        getByCodGridCampoCabecera = Me.uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid) And item.ZALMETEC_CAMPO.Equals(pcampo) And item.ZALMETEC_ESCABECERA.Equals(pcabecera)).Select(Function(item) item).FirstOrDefault()
    End Function

    Public Function getByCodGridCabeceraClave(pcodgrid As String, pcabecera As String) As IEnumerable(Of ZALMETEC_GRIDCAMPOS)
        ' This returns only key columns and applies no ordering, so their order is whatever the
        ' database gives.
        Return Me.uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid) And item.ZALMETEC_ESCLAVE.Equals(CONST_SI) And item.ZALMETEC_ESCABECERA.Equals(pcabecera)).Select(Function(item) item)
    End Function


    Public Function converttoQuery(pcodgrid As String, pcampo As String, ptext As String) As String
        ' Takes the first column with this grid and field, whatever its header flag. An unknown
        ' field returns the text quoted as a text value, with embedded quotes doubled.
        Dim gc As ZALMETEC_GRIDCAMPOS = uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_CODGRID.Equals(pcodgrid) And item.ZALMETEC_CAMPO.Equals(pcampo)).Select(Function(item) item).FirstOrDefault()
        If Not gc Is Nothing Then
            Return converttoQuery(gc, ptext)
        Else
            Return "'" & Replace(ptext, "'", "''") & "'"
        End If
    End Function

    Public Function converttoQuery(gc As ZALMETEC_GRIDCAMPOS, ptext As String) As String
        ' Any type name containing char, date or text is quoted, with single quotes doubled. For
        ' example, O'Brien becomes 'O''Brien', and varchar and datetime are quoted too.
        If gc.ZALMETEC_DATATYPE.ToLower.Contains("char") Or gc.ZALMETEC_DATATYPE.ToLower.Contains("date") Or gc.ZALMETEC_DATATYPE.ToLower.Contains("text") Then
            converttoQuery = "'" & Replace(ptext, "'", "''") & "'"
        Else
            ' Commas become dots and the text is checked with the invariant culture. For example,
            ' "3,5" yields 3.5. "1,234.5" becomes "1.234.5", fails the parse and throws. Nothing
            ' becomes "" and also throws.
            Dim numtext As String = If(ptext, "").Replace(",", ".")
            Dim numvalue As Double
            If Not Double.TryParse(numtext, NumberStyles.Float, CultureInfo.InvariantCulture, numvalue) OrElse Double.IsNaN(numvalue) OrElse Double.IsInfinity(numvalue) Then
                Throw New Exception("Valor numérico no válido: " & ptext)
            End If
            ' What is returned is the checked text, not a reformatted number, so "1e3" is passed
            ' on as written.
            converttoQuery = numtext
        End If
    End Function

    Public Function getDataType(ByRef el As ZALMETEC_GRIDCAMPOS) As Type
        getDataType = Nothing
        ' The order of the tests matters because they match substrings. "date" comes first, so
        ' smalldatetime maps to DateTime. "int" also covers bigint, smallint and tinyint, which
        ' all map to Int32. smallmoney maps to Decimal.
        If el.ZALMETEC_DATATYPE.ToLower.Contains("date") Then
            getDataType = Type.GetType("System.DateTime")
        ElseIf el.ZALMETEC_DATATYPE.ToLower.Contains("char") Or el.ZALMETEC_DATATYPE.ToLower.Contains("text") Then
            getDataType = Type.GetType("System.String")
        ElseIf el.ZALMETEC_DATATYPE.ToLower.Contains("float") Then
            getDataType = Type.GetType("System.Double")
        ElseIf el.ZALMETEC_DATATYPE.ToLower.Contains("int") Then
            getDataType = Type.GetType("System.Int32")
        ElseIf el.ZALMETEC_DATATYPE.ToLower.Contains("money") Or el.ZALMETEC_DATATYPE.ToLower.Contains("decimal") Then
            getDataType = Type.GetType("System.Decimal")
        ElseIf el.ZALMETEC_DATATYPE.ToLower.Contains("bit") Then
            getDataType = Type.GetType("System.Boolean")
        End If
        ' Any type name that none of the tests recognize throws, so the result is never Nothing.
        If getDataType Is Nothing Then Throw New Exception("No se encuentra el tipo de dato: " & el.ZALMETEC_DATATYPE.ToLower)
    End Function

    Public Function getWithColor(pescabecera As String) As ZALMETEC_GRIDCAMPOS
        ' This returns the first column with the given header flag whose ZALMETEC_POSIBLESCOLORES
        ' is not blank. No ordering is applied, so which row wins among several matches is not set
        ' here.
        Return Me.uofw.Context.ZALMETEC_GRIDCAMPOS.Where(Function(item) item.ZALMETEC_ESCABECERA.Equals(pescabecera) And (Not item.ZALMETEC_POSIBLESCOLORES Is Nothing) AndAlso item.ZALMETEC_POSIBLESCOLORES.Trim.Length > 0).Select(Function(item) item).FirstOrDefault()
    End Function
End Class
End Namespace
