' Builds a two-level DevExpress grid from column definitions stored in a configuration model:
' header fields become columns of GW, all other fields become columns of GWDetail. The header view
' is filled from a SQL query, configured total columns are summed, and a pressed row can be
' dragged out as a dictionary of field values. Initialize must run first, because it sets
' m_conentities and m_grid and builds the columns through initializegrid and formatCol;
' setDragDrop, if used, must come before doSearch. The m_litotals list is shared: formatCol
' appends to it and doSearch resets and accumulates it. cConst holds the "SI"/"NO" flag texts used
' in the configuration, and clsExcel exports an Xceed grid to an XML spreadsheet.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports WeltaRex.v10ZalmetecModel
Imports WeltaRex.DataLib
Imports System.IO
Imports WeltaRex.Services
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports ComponentFactory.Krypton.Toolkit

Public Class Zalmetec_GridConfigurableDEVEXPRESS

    ''' <summary>
    ''' Grid configuration record loaded by Initialize; doSearch reads the table name and the header
    ''' ordering text from it.
    ''' </summary>
    Private m_GRIDDATA As ZALMETEC_GRID
    Private m_grid As String
    Private m_apendm As Zalmetec.clsDataManager
    Private m_conentities As String
    Private m_tabla As String
    Private m_clavecabecera As String
    Private m_tipodatoscabeceras As String

    ''' <summary>
    ''' One entry per field flagged as a total, header or detail; replaced with a fresh list in
    ''' initializegrid.
    ''' </summary>
    Private m_litotals As List(Of LVALUES) = New List(Of LVALUES)
    Private m_islast As Boolean = False
    Private m_campocolorcabecera As String = ""
    ''' <summary>
    ''' Colour list split on ";" from the last header field that has possible colours; detail
    ''' colours are kept the same way below.
    ''' </summary>
    Private m_colorescabecera() As String
    Private m_campocolordetalle As String = ""
    Private m_coloresdetalle() As String
    Private m_condhijos As String
    Private m_allowdrop As Boolean = False

    Private bMouseIsDown As Boolean = False
    ''' <summary>
    ''' Field names copied from the pressed row when a drag starts; gc_MouseDown iterates it, so
    ''' setDragDrop must supply a list before dragging is enabled.
    ''' </summary>
    Private m_listfield As List(Of String)
    ''' <summary>
    ''' Built again on each mouse press and sent by gc_MouseMove as the drag payload.
    ''' </summary>
    Private m_lifieldret As Dictionary(Of String, String)

    Private usuario As Object = Nothing
    ''' <summary>
    ''' Rectangle.Empty means no drag is pending; a press sets it and a release or a column drag
    ''' clears it.
    ''' </summary>
    Private dragBox As Rectangle = Rectangle.Empty

    ReadOnly Property GRIDDATA() As ZALMETEC_GRID
        Get
            Return Me.m_GRIDDATA
        End Get

    End Property

    ReadOnly Property LiTotals() As List(Of LVALUES)
        Get
            Return Me.m_litotals
        End Get
    End Property

    ReadOnly Property GridLineas() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return Me.GW
        End Get
    End Property

    ''' <summary>
    ''' Takes effect only on the next doSearch, which is where the drag handlers are attached.
    ''' </summary>
    Public Sub setDragDrop(pdodrag As Boolean, plistfield As List(Of String))
        Me.m_allowdrop = pdodrag
        Me.m_listfield = plistfield

    End Sub


    Public Sub Initialize(ByVal pGrid As String, ByRef Conexion As Zalmetec.clsDataManager, ByVal pconentities As String)

        Me.m_grid = pGrid
        Me.m_apendm = Conexion
        ' The entities connection string must contain a "." followed later by ".c"; the text
        ' between the first "." and the first ".c" is taken as the model name. For
        ' "Model.Ventas.csdl" that is "Ventas", and every "Ventas." becomes "ZalmetecToolsV6.", so
        ' the configuration model is read instead.
        Dim i_ind_bdapen As Integer = pconentities.IndexOf(".")
        Dim i_ind_conapen As Integer = pconentities.IndexOf(".c")
        Dim bdapen As String = "Zalmetec"
        ' Because ".c" itself contains a dot, the first "." can never come after it; a string with
        ' no ".c", or whose first dot starts ".c" (such as "x.csdl", giving 1 and 1), fails this
        ' test and throws.
        If i_ind_conapen > i_ind_bdapen Then
            bdapen = pconentities.Substring(i_ind_bdapen + 1, i_ind_conapen - i_ind_bdapen - 1)
        Else
            Throw New Exception("Revise el conection string del entities")
        End If
        Me.m_conentities = pconentities.Replace(bdapen & ".", "ZalmetecToolsV6.")

        Xceed.Grid.Licenser.LicenseKey = "YOUR-XCEED-GRID-LICENSE-KEY"
        Xceed.Editors.Licenser.LicenseKey = "YOUR-XCEED-EDITORS-LICENSE-KEY"
        Xceed.Validation.Licenser.LicenseKey = "YOUR-XCEED-VALIDATION-LICENSE-KEY"

        ' Each method opens its own unit of work on the rewritten connection string instead of
        ' keeping one open.
        Dim unitofwork As cUnitOfWork = New cUnitOfWork(True, Me.m_conentities)
        Dim gridserv As cGridService = New cGridService(unitofwork)
        Me.m_GRIDDATA = gridserv.getByCode(Me.m_grid)

        ' Needs m_grid and m_conentities, which are set above.
        initializegrid()

    End Sub

    Private Sub initializegrid()

        Me.GW.BeginInit()
        Dim unitofwork As cUnitOfWork = New cUnitOfWork(True, Me.m_conentities)
        Dim gridcampos As cGridCamposService = New cGridCamposService(unitofwork)

        ' A fresh list means a repeated Initialize does not keep totals from an earlier
        ' configuration; formatCol appends to it for header and detail fields alike.
        Me.m_litotals = New List(Of LVALUES)
        For Each elem As ZALMETEC_GRIDCAMPOS In gridcampos.getByCodGrid(Me.m_grid, cConst.CONST_SI).ToList
            Dim tipodato As Type = gridcampos.getDataType(elem)

            Dim c_col As New GridColumn
            c_col.FieldName = elem.ZALMETEC_CAMPO

            Me.formatCol(c_col, elem)

            ' If several header fields are flagged as key, the last one read is kept.
            If elem.ZALMETEC_ESCLAVE = cConst.CONST_SI Then
                Me.m_clavecabecera = elem.ZALMETEC_CAMPO
            End If

            If Not elem.ZALMETEC_POSIBLESCOLORES Is Nothing AndAlso elem.ZALMETEC_POSIBLESCOLORES.Trim.Length > 0 Then
                Me.m_campocolorcabecera = elem.ZALMETEC_CAMPO
                Me.m_colorescabecera = elem.ZALMETEC_POSIBLESCOLORES.Split(";")
            End If


            Me.GW.Columns.Add(c_col)

        Next

        Me.GW.EndInit()

        Me.GWDetail.BeginInit()

        ' Fields flagged "NO" go to the detail view; they never become keys.
        For Each elem As ZALMETEC_GRIDCAMPOS In gridcampos.getByCodGrid(Me.m_grid, cConst.CONST_NO).ToList
            Dim tipodato As Type = gridcampos.getDataType(elem)

            Dim c_col As New GridColumn
            c_col.FieldName = elem.ZALMETEC_CAMPO

            Me.formatCol(c_col, elem)

            If Not elem.ZALMETEC_POSIBLESCOLORES Is Nothing AndAlso elem.ZALMETEC_POSIBLESCOLORES.Trim.Length > 0 Then
                Me.m_campocolordetalle = elem.ZALMETEC_CAMPO
                Me.m_coloresdetalle = elem.ZALMETEC_POSIBLESCOLORES.Split(";")
            End If

            Me.GWDetail.Columns.Add(c_col)
        Next

        Me.GWDetail.EndInit()

    End Sub

    ''' <summary>
    ''' Applies the caption, visibility, editability, width, total registration and optional
    ''' drop-down list of one configured field to its column.
    ''' </summary>
    Private Sub formatCol(ByRef col As GridColumn, ByVal el As ZALMETEC_GRIDCAMPOS)
        col.Caption = el.ZALMETEC_NOMBRE
        col.Visible = el.ZALMETEC_VISIBLE = cConst.CONST_SI
        col.OptionsColumn.AllowEdit = el.ZALMETEC_ACTUALIZABLE = cConst.CONST_SI
        If el.ZALMETEC_ACTUALIZABLE = cConst.CONST_SI Then col.OptionsColumn.AllowEdit = True

        If el.ZALMETEC_TOTAL = cConst.CONST_SI Then
            Dim totalitem As New LVALUES
            totalitem.CODE = el.ZALMETEC_CAMPO
            totalitem.DATATYPE = el.ZALMETEC_DATATYPE
            totalitem.VALUE = 0
            Me.m_litotals.Add(totalitem)
        End If

        ' A configured width is used as is; a missing width gives 100.
        If Not el.ZALMETEC_WIDTH Is Nothing Then
            col.Width = el.ZALMETEC_WIDTH
        Else
            col.Width = 100
        End If


        ' Options are split on ";" and blank pieces are skipped, so "A;;B;" gives two entries, A
        ' and B. Each entry's code and displayed text are the same, so the cell stores the option
        ' text itself.
        If Not el.ZALMETEC_POSIBLESOPCIONES Is Nothing AndAlso el.ZALMETEC_POSIBLESOPCIONES.Trim.Length > 0 Then
            Dim lisvals() As String = el.ZALMETEC_POSIBLESOPCIONES.Split(";")
            Dim lielems As New List(Of LELEM)
            For Each x As String In lisvals
                If x.Trim.Length > 0 Then
                    Dim elem As New LELEM
                    elem.CODE = x
                    elem.VALUE = x
                    lielems.Add(elem)
                End If
            Next
            Dim liedit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()

            liedit.DataSource = lielems
            liedit.DisplayMember = "VALUE"
            liedit.ValueMember = "CODE"
            col.ColumnEdit = liedit

        End If

    End Sub


    ''' <summary>
    ''' Runs pstrq on the data connection, binds the first result table to GC, recomputes totals and
    ''' attaches cell and drag handlers to GW.
    ''' </summary>
    Public Sub doSearch(pstrq As String, pcondhijos As String)

        Try
            Me.m_condhijos = pcondhijos
            Dim unitofwork As cUnitOfWork = New cUnitOfWork(True, Me.m_conentities)
            Dim gridcampos As cGridCamposService = New cGridCamposService(unitofwork)

            Me.GC.DataSource = Nothing
            Me.m_tabla = GRIDDATA.ZALMETEC_TABLA
            m_apendm.OpenConnection()
            Dim strq As String = pstrq
            ' The ordering text is joined after a space, so pstrq must be a query that this text
            ' can follow directly.
            If Not Me.GRIDDATA.ZALMETEC_ORDENCAB Is Nothing AndAlso Me.GRIDDATA.ZALMETEC_ORDENCAB.Trim.Length > 0 Then
                strq = strq & " " & Me.GRIDDATA.ZALMETEC_ORDENCAB
            End If

            ' Only the first table of the returned data set is used.
            Dim ds As DataSet = Me.m_apendm.ExecuteQueryDS(strq, False)
            Me.GC.DataSource = ds.Tables(0)

            ' Totals start again from 0 on each search.
            Me.m_litotals.ForEach(Sub(t) t.VALUE = 0)
            ' Only GW columns are summed, so totals registered for detail fields stay at 0 after a
            ' search.
            For Each DR As DataRow In ds.Tables(0).Rows

                For Each C As GridColumn In GW.Columns
                    ' Every GW field name must exist in the result table, or this indexing throws
                    ' and the catch below shows the message.
                    If DR(C.FieldName) IsNot Nothing AndAlso Not IsDBNull(DR(C.FieldName)) Then
                        If Me.m_litotals.Count > 0 Then
                            For Each el As LVALUES In Me.m_litotals
                                If el.CODE = C.FieldName Then
                                    If Not IsDBNull(DR(C.FieldName)) AndAlso Not DR(C.FieldName) Is Nothing Then
                                        ' Values are added with late binding, so rows holding 2.5
                                        ' and 4 leave a total of 6.5; DBNull cells are skipped.
                                        el.VALUE = el.VALUE + DR(C.FieldName)
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ' The configuration is queried once per row and column. A memo-updatable field
                    ' becomes read-only; otherwise a field with a select view becomes read-only
                    ' and gets the click handler, and any other field gets the value-changed
                    ' handler.
                    If GW.Columns.Item(C.FieldName).ReadOnly = False Then
                        Dim gridcampo As ZALMETEC_GRIDCAMPOS = gridcampos.getByCodGridCampoCabecera(Me.m_grid, C.FieldName, cConst.CONST_SI)
                        If Not gridcampo Is Nothing Then

                            If gridcampo.ZALMETEC_ACTUALIZABLEMEMO = cConst.CONST_SI Then
                                GW.Columns.Item(C.FieldName).OptionsColumn.ReadOnly = True
                            Else
                                If Not gridcampo.ZALMETEC_SELECTVISTA Is Nothing AndAlso gridcampo.ZALMETEC_SELECTVISTA.Trim.Length <> 0 Then
                                    GW.Columns.Item(C.FieldName).OptionsColumn.ReadOnly = True
                                    ' Removed first, so the view holds one handler whatever the rows and searches.
                                    RemoveHandler GW.RowCellClick, AddressOf Me.DblClick_select_Cell_Header
                                    AddHandler GW.RowCellClick, AddressOf Me.DblClick_select_Cell_Header
                                Else
                                    RemoveHandler GW.CellValueChanged, AddressOf Me.Leave_Cell_Header
                                    AddHandler GW.CellValueChanged, AddressOf Me.Leave_Cell_Header
                                End If

                            End If
                        End If
                    End If

                Next
            Next

            ' Drag handlers are hooked only if setDragDrop enabled dragging before this search.
            ' Each is removed first, so the view holds one of each whatever the rows and searches.
            If Me.m_allowdrop Then

                ' The loop runs once per row but each pass removes before adding, so the result is
                ' the same for any row count above zero; with no rows no drag handler is attached.
                For index As Integer = 0 To Me.GW.RowCount - 1
                    RemoveHandler GW.MouseDown, AddressOf gc_MouseDown
                    RemoveHandler GW.MouseUp, AddressOf gc_MouseUp
                    RemoveHandler GW.DragObjectStart, AddressOf gc_DragEnter
                    RemoveHandler GW.MouseMove, AddressOf gc_MouseMove
                    AddHandler GW.MouseDown, AddressOf gc_MouseDown
                    AddHandler GW.MouseUp, AddressOf gc_MouseUp
                    AddHandler GW.DragObjectStart, AddressOf gc_DragEnter
                    AddHandler GW.MouseMove, AddressOf gc_MouseMove

                Next

            End If

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown; if the query failed GC stays unbound.
            KryptonMessageBox.Show(ex.Message)
        Finally
            ' The connection is closed whether or not the search succeeded.
            m_apendm.CloseConnection()

        End Try

    End Sub

    Private Sub Leave_Cell_Header(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
    End Sub

    Private Sub DblClick_select_Cell_Header(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs)
        If (e.Clicks = 2) Then
        End If
    End Sub

    ''' <summary>
    ''' A drag starts once the pointer leaves dragBox with a non-empty payload; clearing dragBox
    ''' afterwards limits each press to one drag. A drop target must ask for the data format named
    ''' "Dictionary(Of String, String)".
    ''' </summary>
    Private Sub gc_MouseMove(sender As Object, e As MouseEventArgs)
        Try
            Dim ppoint As Point = New Point(e.X, e.Y)
            If dragBox <> System.Drawing.Rectangle.Empty AndAlso Not dragBox.Contains(ppoint) Then
                If Not m_lifieldret Is Nothing AndAlso m_lifieldret.Count > 0 Then
                    Me.DoDragDrop(New System.Windows.Forms.DataObject("Dictionary(Of String, String)", m_lifieldret), DragDropEffects.Move)
                    dragBox = System.Drawing.Rectangle.Empty
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ' A column header being dragged inside the grid is not a row drag.
    Private Sub gc_DragEnter(sender As Object, e As DevExpress.XtraGrid.Views.Base.DragObjectStartEventArgs)
        dragBox = System.Drawing.Rectangle.Empty
    End Sub

    ''' <summary>
    ''' Releasing the button cancels the pending drag, so later movement does not start one.
    ''' </summary>
    Private Sub gc_MouseUp(sender As Object, e As MouseEventArgs)
        dragBox = System.Drawing.Rectangle.Empty
    End Sub

    ''' <summary>
    ''' dragBox is centred on the press: with a 4x4 drag size at (100, 50) it spans from (98, 48)
    ''' with size 4x4.
    ''' </summary>
    Private Sub gc_MouseDown(sender As Object, e As MouseEventArgs)
        Dim dragSize As Size = System.Windows.Forms.SystemInformation.DragSize
        dragBox = New Rectangle(e.X - (dragSize.Width \ 2), _
                                e.Y - (dragSize.Height \ 2), _
                                 dragSize.Width, dragSize.Height)
        ' A new dictionary per press keeps the previous row's values out of the payload.
        m_lifieldret = New Dictionary(Of String, String)
        Dim hit = GW.CalcHitInfo(New Point(e.X, e.Y))

        ' A press outside a row leaves the dictionary empty, so gc_MouseMove starts no drag.
        If hit.InRow Then
            For Each s In Me.m_listfield
                Dim v As Object = GW.GetRowCellValue(hit.RowHandle, s)
                If Not v Is Nothing AndAlso Not IsDBNull(v) Then
                    ' Null and DBNull cells are skipped, so the payload can hold fewer keys than
                    ' m_listfield; m_listfield must not repeat a name, since Add throws on a
                    ' duplicate key.
                    m_lifieldret.Add(s, v)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Relies on Initialize having set GRIDDATA and m_conentities.
    ''' </summary>
    Public Function getHeaderFieldsSTR() As String
        Dim unitofwork As cUnitOfWork = New cUnitOfWork(True, Me.m_conentities)
        Dim gridserv As cGridService = New cGridService(unitofwork)
        Return gridserv.getHeaderFieldsStr(Me.GRIDDATA)
    End Function

End Class

''' <summary>
''' Flag texts compared with the configuration columns; they are Shared fields that can be
''' reassigned.
''' </summary>
Public Class cConst

    Public Shared CONST_SI As String = "SI"
    Public Shared CONST_NO As String = "NO"
    Public Shared CONST_OPERACION_IMPRIMIR As String = "Imprimir"
    Public Shared CONST_OPERACION_ABRIR As String = "Abrir"
    Public Shared CONST_OPERACION_NADA As String = "Nada"
End Class

Public Class clsExcel


    ''' <summary>
    ''' Exports GRID, with column headers and detail grids, to the file the user picks, then
    ''' rewrites decimal commas as points.
    ''' </summary>
    Public Sub createExcelFromGrid(ByRef GRID As Xceed.Grid.GridControl)

        Dim sfd As New SaveFileDialog

        sfd.Filter = "XML Spreadsheet (*.xml)|*.xml"

        ' If the dialog is cancelled nothing is exported.
        If (sfd.ShowDialog() = DialogResult.OK) Then

            Dim oExcelExporter As Xceed.Grid.Exporting.ExcelExporter = New Xceed.Grid.Exporting.ExcelExporter
            oExcelExporter.IncludeColumnHeaders = True
            oExcelExporter.ColumnHeaderStyle = New Xceed.Grid.Exporting.ExcelStyle(Color.White, Color.Black, New Font(GRID.Font, FontStyle.Bold), ContentAlignment.BottomLeft)
            oExcelExporter.GridLineColor = Color.DarkGray
            oExcelExporter.IncludeDetailGrids = True
            oExcelExporter.IncludeGridStyles = True
            oExcelExporter.RepeatParentData = True
            oExcelExporter.CellDataFormat = Xceed.Grid.Exporting.CellDataFormat.Displayed
            oExcelExporter.Export(GRID, sfd.FileName)

            ' Every line is read back and any comma followed by a digit becomes a point, so
            ' "12,50" is written as "12.50"; this applies to header and text cells as well.
            Dim SR As StreamReader = New StreamReader(sfd.FileName)
            ' The rewritten copy goes to the same name with "2" appended and then replaces the
            ' exported file below.
            Dim SW As StreamWriter = New StreamWriter(sfd.FileName & "2")
            Do While SR.EndOfStream = False
                Dim linea As String = SR.ReadLine
                linea = linea.Replace(",0", ".0")
                linea = linea.Replace(",1", ".1")
                linea = linea.Replace(",2", ".2")
                linea = linea.Replace(",3", ".3")
                linea = linea.Replace(",4", ".4")
                linea = linea.Replace(",5", ".5")
                linea = linea.Replace(",6", ".6")
                linea = linea.Replace(",7", ".7")
                linea = linea.Replace(",8", ".8")
                linea = linea.Replace(",9", ".9")

                SW.WriteLine(linea)
            Loop
            SW.Close()
            SR.Close()
            System.IO.File.Delete(sfd.FileName)
            System.IO.File.Move(sfd.FileName & "2", sfd.FileName)
            ' Give the users the option, if they want to open it after the Export is done.

            If (System.Windows.Forms.DialogResult.Yes = System.Windows.Forms.MessageBox.Show("Exportación finalizada con éxito." + System.Environment.NewLine + System.Environment.NewLine + "Desa abrir el archivo exportado?", "Exportación OK", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1)) Then

                ' The user want to open the exported Excel spreadsheet, so
                ' we start it...

                Try

                    ' The file is opened through its shell association; a failure is rethrown as
                    ' InvalidOperationException carrying the file name.
                    System.Diagnostics.Process.Start(sfd.FileName)
                Catch ex As Exception
                    ' There could be an Exception if no file handler has been associated
                    ' with the OS (which is not an usual case).
                    Throw New System.InvalidOperationException("Un error ocurrió mientras intentaba abrir el archivo " + sfd.FileName + ".  Asegurese que Microsoft Excel esté instalado en su sistema.", ex)
                End Try
            End If

        End If

    End Sub


End Class
