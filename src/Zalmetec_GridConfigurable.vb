Imports Zalmetec.DB
Imports ComponentFactory

Imports System.Data.SqlClient
Imports Xceed.Grid

Imports ChilkatDotNet2
''' <summary>
''' A user control that builds a two-level Xceed grid from field definitions stored in the database,
''' loads header rows with a caller-supplied query, and loads detail rows for a header only when its
''' detail grid is expanded. Edits in configured cells are written straight back with an UPDATE.
''' </summary>
Public Class Zalmetec_GridConfigurable

    ''' <summary>
    ''' Grid definition loaded by Initialize; doSearch and loadDetailInGrid read its table and ORDER
    ''' clauses, so Initialize must run first.
    ''' </summary>
    Private m_GRIDDATA As v10ZalmetecModel.ZALMETEC_GRID
    Public ReadOnly Property GRIDDATA() As v10ZalmetecModel.ZALMETEC_GRID
        Get
            Return m_GRIDDATA
        End Get
    End Property
    Private m_grid As String
    Private m_apendm As Zalmetec.clsDataManager
    Private m_conentities As String
    Private m_tabla As String
    ''' <summary>
    ''' Column that links header rows to detail rows. When several header definitions are flagged as
    ''' key, the last one read wins.
    ''' </summary>
    Private m_clavecabecera As String
    ''' <summary>
    ''' Data type text of the key column; loadDetailInGrid uses it to decide whether the key value
    ''' is quoted in the detail query.
    ''' </summary>
    Private m_tipodatoscabecera As String
    ''' <summary>
    ''' One entry per header column flagged for totals, filled by formatCol during initializegrid
    ''' and summed again on every doSearch.
    ''' </summary>
    Private m_litotals As List(Of DataLib.LVALUES) = New List(Of DataLib.LVALUES)
    Public ReadOnly Property LiTotals() As List(Of DataLib.LVALUES)
        Get
            Return m_litotals
        End Get
    End Property
    ''' <summary>
    ''' True only while doSearch builds the totals row, so that loadDetailInGrid collapses that
    ''' row's detail grid instead of expanding it.
    ''' </summary>
    Private m_islast As Boolean = False

    ''' <summary>
    ''' Header column whose value picks the row colour, and its "VALUE=colour" entries; when several
    ''' fields define colours, the last one read is used.
    ''' </summary>
    Private m_campocolorcabecera As String = ""
    Private m_colorescabecera As String()
    Private m_campocolordetalle As String = ""
    Private m_coloresdetalle As String()

    ''' <summary>
    ''' Extra detail-query text set by doSearch and appended to every detail SELECT.
    ''' </summary>
    Private m_condhijos As String
    Public ReadOnly Property GridLineas() As Xceed.Grid.GridControl
        Get
            Return GCLineas
        End Get

    End Property
    Private m_allowdrop As Boolean = False
    Private bMouseIsDown As Boolean = False

    'Grid Data 02022019
    Private m_listfield As List(Of String)
    ''' <summary>
    ''' Values captured from the pressed row on mouse down, keyed by field name, and carried as the
    ''' drag payload.
    ''' </summary>
    Private m_lifieldret As Dictionary(Of String, String)
    Private usuario As Object = Nothing
    ''' <summary>
    ''' Area around the mouse-down point; a move that leaves it starts the drag. Rectangle.Empty
    ''' means no drag is pending.
    ''' </summary>
    Private dragBox As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Must be called before doSearch, because cell drag handlers are only attached while rows are
    ''' loaded. When dragging is enabled, plistfield must not be Nothing and must not repeat a name,
    ''' since gc_MouseDown walks it and Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Public Sub setDragDrop(ByVal pdodrag As Boolean, ByVal plistfield As List(Of String))
        m_allowdrop = pdodrag
        m_listfield = plistfield
    End Sub
    ''' <summary>
    ''' Inicializa el componente creado
    ''' </summary>
    ''' <param name="pGrid">Codigo del grid DB</param>
    ''' <param name="Conexion">Conexion con la Bases datos</param>
    Public Sub Initialize(ByVal pGrid As String, ByRef Conexion As Zalmetec.clsDataManager, ByVal pconentities As String)

        m_grid = pGrid
        m_apendm = Conexion


        ' Works out the database name as the text between the first "." and the first ".c". For
        ' example, "x.Empresa.csdl" gives 1 and 9, so the name is "Empresa", and every "Empresa."
        ' becomes "ZalmetecToolsV6.". With no dot, or no ".c" after the first dot, the comparison
        ' fails and the exception is thrown.
        Dim ipuntodatobasedatos As Integer = pconentities.IndexOf(".")
        Dim ipuntoc As Integer = pconentities.IndexOf(".c")
        Dim sbasedatos As String = "Zalmetec"
        If ipuntoc > ipuntodatobasedatos Then
            sbasedatos = pconentities.Substring(ipuntodatobasedatos + 1, ipuntoc - ipuntodatobasedatos - 1)
        Else
            Throw New Exception("Revise el conection string del entities")
        End If

        m_conentities = pconentities.Replace(sbasedatos & ".", "ZalmetecToolsV6.")

        Xceed.Grid.Licenser.LicenseKey = "XCEED-GRID-LICENSE-KEY"
        Xceed.Editors.Licenser.LicenseKey = "XCEED-EDITORS-LICENSE-KEY"
        Xceed.Validation.Licenser.LicenseKey = "XCEED-VALIDATION-LICENSE-KEY"
        ' The grid definition is read through the rewritten connection, then the columns are built
        ' from it.
        Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
        Dim oserv As New WeltaRex.Services.cGridService(unitOfW)
        m_GRIDDATA = oserv.getByCode(m_grid)
        initializegrid()
    End Sub
    ''' <summary>
    ''' Builds the header columns on GCLineas from the definitions fetched with CONST_SI, and the
    ''' detail template columns from those fetched with CONST_NO. The column types come from the
    ''' service, and each column is formatted by formatCol.
    ''' </summary>
    Private Sub initializegrid()
        GCLineas.BeginInit()

        dataRowTemplate1.BackColor = Color.SandyBrown

        ColumnManagerRow1.BackColor = Color.Peru


        'Campos de cabecera
        Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
        Dim ocamposservice As New WeltaRex.Services.cGridCamposService(unitOfW)
        ' Reset here because formatCol adds total entries as columns are built; calling Initialize
        ' twice would otherwise duplicate them.
        m_litotals = New List(Of DataLib.LVALUES)
        For Each el As v10ZalmetecModel.ZALMETEC_GRIDCAMPOS In ocamposservice.getByCodGrid(m_grid, cConst.CONST_SI).ToList
            Dim t As Type = ocamposservice.getDataType(el)
            Dim col = New Xceed.Grid.Column(el.ZALMETEC_CAMPO, t)
            formatCol(col, el)
            If el.ZALMETEC_ESCLAVE = cConst.CONST_SI Then
                m_clavecabecera = el.ZALMETEC_CAMPO
                m_tipodatoscabecera = el.ZALMETEC_DATATYPE
            End If
            If Not el.ZALMETEC_POSIBLESCOLORES Is Nothing AndAlso el.ZALMETEC_POSIBLESCOLORES.Trim.Length > 0 Then
                m_campocolorcabecera = el.ZALMETEC_CAMPO
                ' Entries have the form "VALUE=colour", for example "CERRADO=Red;ABIERTO=#00FF00".
                ' doSearch matches the value case-insensitively and passes the text after the last
                ' "=" to ColorTranslator.FromHtml.
                m_colorescabecera = el.ZALMETEC_POSIBLESCOLORES.Split(";")

            End If
            GCLineas.Columns.Add(col)
        Next
        GCLineas.EndInit()

        'Campos del detalle
        detailGridTemplate1.BeginInit()
        ' Detail fields only set colour data here; they never set the key or totals, and formatCol
        ' skips totals for them.
        For Each el As v10ZalmetecModel.ZALMETEC_GRIDCAMPOS In ocamposservice.getByCodGrid(m_grid, cConst.CONST_NO).ToList
            Dim t As Type = ocamposservice.getDataType(el)
            Dim col = New Xceed.Grid.Column(el.ZALMETEC_CAMPO, t)
            formatCol(col, el)
            If Not el.ZALMETEC_POSIBLESCOLORES Is Nothing AndAlso el.ZALMETEC_POSIBLESCOLORES.Trim.Length > 0 Then
                m_campocolordetalle = el.ZALMETEC_CAMPO
                m_coloresdetalle = el.ZALMETEC_POSIBLESCOLORES.Split(";")
            End If
            detailGridTemplate1.Columns.Add(col)

        Next
        detailGridTemplate1.EndInit()
    End Sub
    ''' <summary>
    ''' Maps one field definition onto a column: title, visibility, read-only state, default width
    ''' of 100, format specifier, and an optional fixed-choice combo box.
    ''' </summary>
    Private Sub formatCol(ByRef col As Xceed.Grid.Column, ByVal el As v10ZalmetecModel.ZALMETEC_GRIDCAMPOS)
        col.Title = el.ZALMETEC_NOMBRE
        ' Only CONST_SI makes a column visible. Read-only is set only for CONST_NO, so any other
        ' value leaves the column's default editability.
        col.Visible = el.ZALMETEC_VISIBLE = cConst.CONST_SI
        col.ReadOnly = el.ZALMETEC_ACTUALIZABLE = cConst.CONST_NO
        If el.ZALMETEC_ACTUALIZABLE = cConst.CONST_SI Then
            col.ReadOnly = False
        End If

        ' Totals are shown in the header's totals row, so only header columns take one.
        If el.ZALMETEC_TOTAL = cConst.CONST_SI AndAlso el.ZALMETEC_ESCABECERA = cConst.CONST_SI Then
            Dim lv As New DataLib.LVALUES
            lv.CODE = el.ZALMETEC_CAMPO
            lv.DATATYPE = el.ZALMETEC_DATATYPE
            lv.VALUE = 0.0
            m_litotals.Add(lv)
        End If


        If Not el.ZALMETEC_WIDTH Is Nothing And el.ZALMETEC_WIDTH.HasValue Then
            col.Width = el.ZALMETEC_WIDTH
        Else
            col.Width = 100
        End If
        If Not el.ZALMETEC_FORMATSTRING Is Nothing Then
            col.FormatSpecifier = el.ZALMETEC_FORMATSTRING
        End If

        If Not el.ZALMETEC_POSIBLESOPCIONES Is Nothing AndAlso el.ZALMETEC_POSIBLESOPCIONES.Trim.Length > 0 Then
            ' The option list is split on ";" and empty entries are dropped, so "A;B;;C" gives
            ' three choices. Each choice uses the same text as code and display value, and the
            ' viewer and editor share the same list.
            Dim lvals As String() = el.ZALMETEC_POSIBLESOPCIONES.Split(";")
            Dim listelems As New List(Of DataLib.LELEM)
            For Each es As String In lvals
                If es.Trim.Length > 0 Then
                    Dim selec As New DataLib.LELEM
                    selec.CODE = es
                    selec.VALUE = es
                    listelems.Add(selec)
                End If
            Next
            Dim cellVw As New Xceed.Grid.Viewers.ComboBoxViewer()
            cellVw.DataSource = listelems
            cellVw.ValueMember = "CODE"
            cellVw.DisplayFormat = "%VALUE%"
            Dim cellEd As New Xceed.Grid.Editors.ComboBoxEditor()
            cellEd.DataSource = listelems
            cellEd.ValueMember = "CODE"
            cellEd.DisplayFormat = "%VALUE%"
            col.CellEditorManager = cellEd
            col.CellViewerManager = cellVw
        End If
    End Sub

    ''' <summary>
    ''' Runs as each header row gets its detail grid. The one placeholder row lets the row show an
    ''' expander, and ExpandAll counts it. The real rows replace it in CollapsedChanged when the
    ''' user expands.
    ''' </summary>
    Private Sub GridPlan_InitializingDetailGrid(ByVal sender As System.Object, ByVal e As Xceed.Grid.InitializingDetailGridEventArgs) Handles GCLineas.InitializingDetailGrid

        Dim oRow As Xceed.Grid.DataRow = e.Grid.DataRows.AddNew
        oRow.BeginEdit()
        oRow.EndEdit()
        e.Grid.ParentDataRow.DetailGrids(0).Collapse()

    End Sub
    ''' <summary>
    ''' Carga el grid con los valores de la consulta
    ''' </summary>
    ''' <param name="pstrq">Query SQL</param>
    ''' <param name="pcondhijos">Condicion para los datos del detalle, sin el where, ejemplo: AND MPADRE='NN', se puede poner AND MPADRE=@padre@</param>
    Public Sub doSearch(ByVal pstrq As String, pcondhijos As String)

        Try
            m_condhijos = pcondhijos
            Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
            Dim ocamposservice As New WeltaRex.Services.cGridCamposService(unitOfW)


            detailGridTemplate1.DataRows.Clear()
            GCLineas.DataRows.Clear()
            For Each lreset In m_litotals
                lreset.VALUE = 0.0
            Next
            ' The table name is stored for loadDetailInGrid, which queries detail rows from this
            ' same table.
            m_tabla = GRIDDATA.ZALMETEC_TABLA
            m_apendm.OpenConnection()
            Dim consult As String = pstrq
            ' The header order text is appended verbatim after a space, so it must be a complete
            ' SQL clause that fits after pstrq.
            If GRIDDATA.ZALMETEC_ORDENCAB IsNot Nothing AndAlso GRIDDATA.ZALMETEC_ORDENCAB.Trim.Length > 0 Then
                consult &= " " & GRIDDATA.ZALMETEC_ORDENCAB
            End If
            Dim dtcab As DataSet = m_apendm.ExecuteQueryDS(consult, False)
            For Each data_cab_row As System.Data.DataRow In dtcab.Tables(0).Rows
                Dim orow As Xceed.Grid.DataRow = GCLineas.DataRows.AddNew
                For Each cl As Xceed.Grid.Column In GCLineas.Columns
                    ' DBNull values are skipped, so those cells keep their default value and add
                    ' nothing to the totals.
                    If data_cab_row(cl.FieldName) IsNot Nothing AndAlso Not IsDBNull(data_cab_row(cl.FieldName)) Then
                        orow.Cells.Item(cl.FieldName).Value = data_cab_row(cl.FieldName)
                        If m_campocolorcabecera.ToUpper = cl.FieldName.ToUpper Then
                            For Each lcolor In Me.m_colorescabecera
                                If lcolor.Trim.Length > 0 Then
                                    ' Only the first matching colour entry applies. A value of
                                    ' "OK" matches "ok=Green" but not "OKAY=Red", because the "="
                                    ' is part of the prefix.
                                    If lcolor.ToUpper.StartsWith(orow.Cells(cl.FieldName).Value.ToUpper & "=") Then
                                        orow.BackColor = ColorTranslator.FromHtml(lcolor.Substring(lcolor.LastIndexOf("=") + 1))
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                        If m_litotals.Count > 0 Then
                            For Each ltotal In m_litotals
                                If ltotal.CODE = cl.FieldName Then
                                    If Not IsDBNull(data_cab_row(cl.FieldName)) AndAlso Not data_cab_row(cl.FieldName) Is Nothing Then
                                        ' The values are summed late-bound, so a non-numeric value
                                        ' in a totals column throws. The Catch below reports it,
                                        ' and the remaining rows are not loaded.
                                        ltotal.VALUE += data_cab_row(cl.FieldName)
                                    End If
                                End If
                            Next
                        End If
                    End If
                    ' A database lookup is made for every editable cell of every row. Memo and
                    ' select fields become read-only so they can only change through their
                    ' double-click dialogs. Other editable fields save when editing leaves the
                    ' cell.
                    If Not orow.Cells(cl.FieldName).ReadOnly Then
                        Dim ocamp = ocamposservice.getByCodGridCampoCabecera(m_grid, cl.FieldName, cConst.CONST_SI)
                        If Not ocamp Is Nothing Then
                            If ocamp.ZALMETEC_ACTUALIZABLEMEMO = cConst.CONST_SI Then
                                orow.Cells(cl.FieldName).ReadOnly = True
                                AddHandler orow.Cells(cl.FieldName).DoubleClick, AddressOf DblClick_Cell_Header

                            ElseIf Not ocamp.ZALMETEC_SELECTVISTA Is Nothing AndAlso ocamp.ZALMETEC_SELECTVISTA.Trim.Length <> 0 Then
                                orow.Cells(cl.FieldName).ReadOnly = True
                                AddHandler orow.Cells(cl.FieldName).DoubleClick, AddressOf DblClick_select_Cell_Header

                            Else
                                AddHandler orow.Cells.Item(cl.FieldName).EditLeft, AddressOf Leave_Cell_Header
                            End If
                        End If
                    End If
                Next
                orow.EndEdit()
            Next
            ' The totals row is added only when totals exist and at least one data row was loaded.
            ' Its cells are converted by type text: "decimal" or "money" gives Decimal, and
            ' anything containing "int" gives Int32. Convert.ToInt32 rounds half to even, so 10.5
            ' becomes 10.
            If m_litotals.Count > 0 And GCLineas.DataRows.Count > 0 Then
                m_islast = True
                Dim lastrow As Xceed.Grid.DataRow = GCLineas.DataRows.AddNew
                For Each ltotal In m_litotals
                    If ltotal.DATATYPE.ToLower.Contains("decimal") Or ltotal.DATATYPE.ToLower.Contains("money") Then
                        lastrow.Cells(ltotal.CODE).Value = Convert.ToDecimal(ltotal.VALUE)
                    ElseIf ltotal.DATATYPE.ToLower.Contains("int") Then
                        lastrow.Cells(ltotal.CODE).Value = Convert.ToInt32(ltotal.VALUE)
                    Else
                        lastrow.Cells(ltotal.CODE).Value = ltotal.VALUE
                    End If


                Next
                lastrow.EndEdit()
                m_islast = False
            End If

            ' Every header cell, including the totals row, gets the drag handlers;
            ' loadDetailInGrid does the same for detail cells.
            If m_allowdrop Then

                For Each drow As Xceed.Grid.DataRow In GCLineas.DataRows
                    For Each dcell As Xceed.Grid.DataCell In drow.Cells
                        dcell.AllowDrop = True
                        AddHandler dcell.MouseDown, AddressOf gc_MouseDown
                        AddHandler dcell.MouseUp, AddressOf gc_MouseUp
                        AddHandler dcell.DragEnter, AddressOf gc_DragEnter
                        AddHandler dcell.MouseMove, AddressOf gc_MouseMove

                    Next
                Next
            End If

        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        Finally
            m_apendm.CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a drag once the pointer leaves dragBox while a payload exists. The data is registered
    ''' under the format name "Dictionary(Of String, String)", which a drop target must use to read
    ''' it. Errors are swallowed so a failed drag leaves the grid usable.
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

    Private Sub gc_DragEnter(sender As Object, e As DragEventArgs)
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub gc_MouseUp(sender As Object, e As MouseEventArgs)
        dragBox = System.Drawing.Rectangle.Empty
    End Sub

    ''' <summary>
    ''' Centres a rectangle of the system drag size on the press point, then copies the configured
    ''' fields of the pressed cell's row into a new payload. Cells without a value are left out, so
    ''' the payload may be empty, and then no drag starts.
    ''' </summary>
    Private Sub gc_MouseDown(sender As Object, e As MouseEventArgs)
        Dim dragSize As Size = System.Windows.Forms.SystemInformation.DragSize
        dragBox = New Rectangle(e.X - (dragSize.Width \ 2), _
                                e.Y - (dragSize.Height \ 2), _
                                 dragSize.Width, dragSize.Height)
        m_lifieldret = New Dictionary(Of String, String)
        Dim ocell As Xceed.Grid.Cell = sender
        Dim orow As Xceed.Grid.DataRow = ocell.ParentRow

        If Not orow Is Nothing Then
            For Each s In Me.m_listfield
                If Not orow.Cells(s) Is Nothing AndAlso Not orow.Cells(s).Value Is Nothing Then
                    m_lifieldret.Add(s, orow.Cells(s).Value)
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' Carga los datos 
    ''' </summary>
    Public Sub loadDetailInGrid(ByRef pgrid As Xceed.Grid.DetailGrid)

        Try
            Dim cwhere As String = ""
            ' For numeric keys the value is formatted with "0", so 42 gives 42 and no decimals
            ' appear. Other types are quoted with single quotes doubled, so O'Neil gives
            ' 'O''Neil'.
            If m_tipodatoscabecera.ToLower.Contains("decimal") Or m_tipodatoscabecera.ToLower.Contains("money") Then
                cwhere = Format(pgrid.ParentDataRow.Cells(m_clavecabecera).Value, "0")
            ElseIf m_tipodatoscabecera.ToLower.Contains("int") Then
                cwhere = Format(pgrid.ParentDataRow.Cells(m_clavecabecera).Value, "0")
            Else
                Dim cclave As String = pgrid.ParentDataRow.Cells(m_clavecabecera).Value & ""
                cwhere = "'" & cclave.Replace("'", "''") & "'"
            End If

            Try
                Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
                Dim ocamposservice As New WeltaRex.Services.cGridCamposService(unitOfW)
                m_apendm.OpenConnection()
                Dim cselect = "select * from " & m_tabla & " where " & m_clavecabecera & "=" & cwhere
                ' m_condhijos is appended with no separating space, so it needs to begin with one,
                ' as in " AND MPADRE='NN'".
                If Not String.IsNullOrEmpty(m_condhijos) Then
                    cselect &= m_condhijos
                End If
                If GRIDDATA.ZALMETEC_ORDENLIN IsNot Nothing AndAlso GRIDDATA.ZALMETEC_ORDENLIN.Trim.Length > 0 Then
                    cselect &= " " & GRIDDATA.ZALMETEC_ORDENLIN
                End If
                Dim dtdetail As DataSet = m_apendm.ExecuteQueryDS(cselect, False)
                pgrid.DataRows.Clear()
                For Each drow As System.Data.DataRow In dtdetail.Tables(0).Rows
                    Dim orowd As Xceed.Grid.DataRow = pgrid.DataRows.AddNew
                    orowd.BeginEdit()

                    For Each cl As Xceed.Grid.Column In pgrid.Columns
                        If Not IsDBNull(drow(cl.FieldName)) Then
                            orowd.Cells.Item(cl.FieldName).Value = drow(cl.FieldName)
                            If m_campocolordetalle.ToUpper = cl.FieldName.ToUpper Then
                                For Each lcolor In Me.m_coloresdetalle
                                    If lcolor.Trim.Length > 0 Then
                                        If lcolor.ToUpper.StartsWith(orowd.Cells(cl.FieldName).Value.toupper & "=") Then
                                            orowd.BackColor = ColorTranslator.FromHtml(lcolor.Substring(lcolor.LastIndexOf("=") + 1))
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        End If
                        If Not orowd.Cells(cl.FieldName).ReadOnly Then
                            ' Detail cells are looked up with CONST_NO, so the same field name can
                            ' be configured differently at each level.
                            Dim ocamp = ocamposservice.getByCodGridCampoCabecera(m_grid, cl.FieldName, cConst.CONST_NO)
                            If Not ocamp Is Nothing Then
                                If ocamp.ZALMETEC_ACTUALIZABLEMEMO = cConst.CONST_SI Then
                                    orowd.Cells(cl.FieldName).ReadOnly = True
                                    AddHandler orowd.Cells(cl.FieldName).DoubleClick, AddressOf DblClick_Cell_Detail

                                ElseIf Not ocamp.ZALMETEC_SELECTVISTA Is Nothing AndAlso ocamp.ZALMETEC_SELECTVISTA.Trim.Length <> 0 Then
                                    orowd.Cells(cl.FieldName).ReadOnly = True
                                    AddHandler orowd.Cells(cl.FieldName).DoubleClick, AddressOf DblClick_select_Cell_Detail

                                Else
                                    AddHandler orowd.Cells.Item(cl.FieldName).EditLeft, AddressOf Leave_Cell_Detail
                                End If
                            End If
                        End If
                    Next
                    orowd.EndEdit()
                Next
                If m_allowdrop Then
                    For Each drow As Xceed.Grid.DataRow In pgrid.DataRows
                        For Each dcell As Xceed.Grid.DataCell In drow.Cells
                            dcell.AllowDrop = True
                            AddHandler dcell.MouseDown, AddressOf gc_MouseDown
                            AddHandler dcell.MouseUp, AddressOf gc_MouseUp
                            AddHandler dcell.DragEnter, AddressOf gc_DragEnter
                            AddHandler dcell.MouseMove, AddressOf gc_MouseMove

                        Next
                    Next
                End If
            Catch ex As Exception
                Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
            Finally
                m_apendm.CloseConnection()
            End Try
            ' The totals row is built while m_islast is True, so its detail grid is closed here;
            ' every other row is shown expanded once loaded.
            If Not m_islast Then
                pgrid.ParentDataRow.DetailGrids(0).Expand()
            Else
                pgrid.ParentDataRow.DetailGrids(0).Collapse()
            End If

        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "CELDAS"
#Region "CABECERA"
    Private Sub Leave_Cell_Header(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            leaveCell(cell, cConst.CONST_SI)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub Leave_Cell_Detail(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            leaveCell(cell, cConst.CONST_NO)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Both edit-leave handlers end here. The only difference between header and detail is the flag
    ''' used to find the field definition.
    ''' </summary>
    Private Sub leaveCell(ByRef cell As Xceed.Grid.DataCell, ByVal escabecera As String)
        If Not cell Is Nothing Then
            UpdateDataFromGrid(cell, escabecera)
        End If

    End Sub
#End Region

#Region "VISUALIZACION MEMO"
    Private Sub DblClick_Cell_Header(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickCell(cell, cConst.CONST_SI)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub DblClick_Cell_Detail(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickCell(cell, cConst.CONST_NO)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the memo editor on the cell's text, with Nothing shown as an empty string. The value
    ''' is stored and saved only when the form returns a non-null result, so cancelling changes
    ''' nothing.
    ''' </summary>
    Private Sub dblClickCell(ByRef cell As Xceed.Grid.DataCell, ByVal escabecera As String)
        If Not cell Is Nothing Then
            Dim lori As String = ""
            If Not cell.Value Is Nothing Then
                lori = Convert.ToString(cell.Value)
            End If
            Dim omemo As New FormEditMemo(lori)
            omemo.ShowDialog()
            If Not omemo.objRetorno Is Nothing Then
                cell.Value = omemo.objRetorno
                UpdateDataFromGrid(cell, escabecera)
            End If
        End If

    End Sub
#End Region

#Region "Visualizacion select"
    Private Sub DblClick_select_Cell_Header(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickSelectCell(cell, cConst.CONST_SI)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try

    End Sub
    Private Sub DblClick_select_Cell_Detail(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickSelectCell(cell, cConst.CONST_NO)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the field definition again to get its configured view, then lets the user choose from
    ''' it in FormSeleccion. A non-null choice replaces the cell value and is saved.
    ''' </summary>
    Private Sub dblClickSelectCell(ByRef cell As Xceed.Grid.DataCell, ByVal escabecera As String)
        If Not cell Is Nothing Then
            Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
            Dim ocamposservice As New WeltaRex.Services.cGridCamposService(unitOfW)
            Dim ocamp = ocamposservice.getByCodGridCampoCabecera(m_grid, cell.FieldName, escabecera)
            If Not ocamp Is Nothing Then
                Dim odtselect = New FormSeleccion(m_apendm, ocamp.ZALMETEC_SELECTVISTA, Nothing, Nothing)
                odtselect.ShowDialog()
                If Not odtselect.ObjRetorno Is Nothing Then
                    cell.Value = odtselect.ObjRetorno
                    UpdateDataFromGrid(cell, escabecera)
                End If
            End If

        End If

    End Sub

#End Region

#Region "FECHAS"
    Private Sub DblClick_Date_Cell_Header(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickDateCell(cell, cConst.CONST_SI)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DblClick_Date_Cell_Detail(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim cell As Xceed.Grid.DataCell = sender
            dblClickDateCell(cell, cConst.CONST_NO)
        Catch ex As Exception
            Krypton.Toolkit.KryptonMessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Convert.ToDateTime of Nothing gives DateTime.MinValue, so an empty cell opens the editor at
    ''' that date. The value is saved only when the form returns a date.
    ''' </summary>
    Private Sub dblClickDateCell(ByRef cell As Xceed.Grid.DataCell, ByVal escabecera As String)
        If Not cell Is Nothing Then
            Dim ofecha As New FormEditFecha
            ofecha.Fecha = Convert.ToDateTime(cell.Value)
            ofecha.ShowDialog()
            If ofecha.Fecha.HasValue Then
                cell.Value = ofecha.Fecha
                UpdateDataFromGrid(cell, escabecera)
            End If
        End If

    End Sub
#End Region
#End Region


#Region "GUARDAR CAMBIOS"
    ''' <summary>
    ''' Writes the edited cell to the database once for each selected header row, so with several
    ''' rows selected the same value goes to all of them. With none selected, nothing is saved.
    ''' Exceptions propagate to the calling cell handler, which shows the message.
    ''' </summary>
    Private Sub UpdateDataFromGrid(ByRef cell As Xceed.Grid.DataCell, ByVal escabecera As String)

        'obtengo el where del update para modificar o nuevo
        For Each rowsel As Xceed.Grid.DataRow In GCLineas.SelectedRows


            Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
            Dim ocamposservice As New WeltaRex.Services.cGridCamposService(unitOfW)
            Dim ogridservice As New WeltaRex.Services.cGridService(unitOfW)

            Dim ocamp As v10ZalmetecModel.ZALMETEC_GRIDCAMPOS = ocamposservice.getByCodGridCampoCabecera(m_grid, cell.FieldName, escabecera)
            If ocamp Is Nothing Then
                Throw New Exception("No se encuentra el campo en la definición, consulte con el administrador del sistema")
            End If
            Dim cWhere As String = ""
            ' The key fields are ";"-separated names read from the selected row, for example
            ' "EMPRESA;NUMERO" gives "EMPRESA=... AND NUMERO=...". The service formats each value
            ' for SQL. A key that is missing or has no value aborts the save.
            For Each campoclave As String In ocamp.ZALMETEC_ACTUALIZARCLAVE.Split(";")
                If campoclave.Trim.Length > 0 Then
                    If rowsel.Cells(campoclave) Is Nothing OrElse rowsel.Cells(campoclave).Value Is Nothing Then
                        Throw New Exception("Error de configuración, no se encuentra el campo clave en el grid")
                    End If
                    If cWhere.Trim.Length > 0 Then
                        cWhere &= " AND "
                    End If
                    cWhere &= campoclave & "=" & ocamposservice.converttoQuery(m_grid, campoclave, rowsel.Cells(campoclave).Value)
                End If
            Next
            If cWhere.Trim.Length = 0 Then
                Throw New Exception("No se han encontrado las claves, contacte con el administrador del sistema")
            End If
            Dim ccampoupd As String
            ' The update column defaults to the grid field itself when no target column is
            ' configured.
            If ocamp.ZALMETEC_ACTUALIZARCAMPO IsNot Nothing AndAlso ocamp.ZALMETEC_ACTUALIZARCAMPO.Trim.Length > 0 Then
                ccampoupd = ocamp.ZALMETEC_ACTUALIZARCAMPO
            Else
                ccampoupd = ocamp.ZALMETEC_CAMPO
            End If
            Dim cupd As String = "UPDATE " & ocamp.ZALMETEC_ACTUALIZARTABLA & " set " & ccampoupd & "=" & ocamposservice.converttoQuery(ocamp, cell.Value) & " WHERE " & cWhere
            ' The selected row is brought in line with the edited value before the UPDATE runs.
            If rowsel.Cells(cell.FieldName).Value <> cell.Value Then
                rowsel.Cells(cell.FieldName).Value = cell.Value
            End If
            Try
                m_apendm.OpenConnection()
                m_apendm.ExecuteScalarQuery(cupd, False)

            Catch ex As Exception
                Throw (ex)
            Finally
                m_apendm.CloseConnection()
            End Try

        Next
    End Sub
#End Region


#Region "MISC"

    ''' <summary>
    ''' Only detail grids that hold rows are expanded; each expansion fires CollapsedChanged and
    ''' reloads that header's detail from the database.
    ''' </summary>
    Public Sub ExpandAll()
        For Each orow As Xceed.Grid.DataRow In GCLineas.DataRows
            If orow.DetailGrids(0).DataRows.Count > 0 Then
                orow.DetailGrids(0).Expand()
            End If
        Next
    End Sub
    Public Sub CollapseAll()

        For Each orow As Xceed.Grid.DataRow In GCLineas.DataRows
            If orow.DetailGrids(0).DataRows.Count > 0 Then
                orow.DetailGrids(0).Collapse()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The field editor opens only after a successful login in formZalmetecLogin.
    ''' </summary>
    Public Sub ShowConfig()
        Dim [of] As New formZalmetecLogin(m_conentities)
        [of].ShowDialog()
        If [of].islogin Then
            Dim o As New FormZalmetecEditFields(m_grid, m_apendm, m_conentities)
            o.ShowDialog()
        End If

    End Sub

    Public Function getHeaderFieldsSTR() As String

        'obtener campos de la cabecera.
        Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
        Dim ogridserv As New WeltaRex.Services.cGridService(unitOfW)
        Return ogridserv.getHeaderFieldsStr(GRIDDATA)

    End Function

    ''' <summary>
    ''' Checks whether the option pcod may run on the selected header rows, and returns normally or
    ''' throws with the configured message. A row fails when a mandatory field is empty or a control
    ''' field is filled. Exception rules can clear failed rows by value. An unknown option code
    ''' passes.
    ''' </summary>
    Public Sub CanExecProc(pcod As String)
        Dim unitOfW As New DataLib.cUnitOfWork(True, m_conentities)
        Dim oserv As New WeltaRex.Services.cGridOpcionesService(unitOfW)
        Dim oopcion As v10ZalmetecModel.ZALMETEC_GRIDOPCIONES = oserv.getByCode(pcod)
        Dim cerror As String = ""
        ' The selected rows that fail a check; the error stands while one of them is not excepted.
        Dim lfilaserror As New List(Of Xceed.Grid.DataRow)
        If Not oopcion Is Nothing Then
            If Not oopcion.ZALMETEC_CAMPOSOBLIGATORIOS Is Nothing AndAlso oopcion.ZALMETEC_CAMPOSOBLIGATORIOS.Trim.Length > 0 Then
                For Each ors As Xceed.Grid.DataRow In Me.GCLineas.SelectedRows
                    For Each campo As String In oopcion.ZALMETEC_CAMPOSOBLIGATORIOS.Split(";")
                        If campo.Trim.Length > 0 Then
                            If ors.Cells(campo) Is Nothing OrElse ors.Cells(campo).Value Is Nothing OrElse Convert.ToString(ors.Cells(campo).Value).Trim.Length = 0 Then
                                ' A row is added once for each failing field, so it can appear
                                ' more than once; the RemoveAll below removes every copy. A later
                                ' control failure overwrites the mandatory message.
                                cerror = oopcion.ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE
                                lfilaserror.Add(ors)

                            End If
                        End If
                    Next
                Next
            End If
            If Not oopcion.ZALMETEC_CAMPOSCONTROL Is Nothing AndAlso oopcion.ZALMETEC_CAMPOSCONTROL.Trim.Length > 0 Then
                For Each ors As Xceed.Grid.DataRow In Me.GCLineas.SelectedRows
                    For Each campo As String In oopcion.ZALMETEC_CAMPOSCONTROL.Split(";")
                        If campo.Trim.Length > 0 Then
                            If Not ors.Cells(campo) Is Nothing AndAlso Not ors.Cells(campo).Value Is Nothing AndAlso Convert.ToString(ors.Cells(campo).Value).Trim.Length > 0 Then
                                cerror = oopcion.ZALMETEC_CAMPOSCONTROLMENSAJE
                                lfilaserror.Add(ors)

                            End If
                        End If
                    Next
                Next
            End If
            If Not String.IsNullOrEmpty(cerror) Then
                'deberia verificar excepcion
                Dim ocont As New WeltaRex.Services.cGridExcepcionesService(unitOfW)
                Dim excepciones = ocont.getByCodOpcion(pcod).ToList
                For Each oexcep In excepciones
                    ' The loop walks a ToArray copy because RemoveAll changes lfilaserror during
                    ' the pass. Rows whose exception field is empty are left as they are.
                    For Each ors As Xceed.Grid.DataRow In lfilaserror.ToArray
                        Dim cexceptionfield As String = oexcep.ZALMETEC_CAMPOEXCEPCION
                        If cexceptionfield.Trim.Length > 0 Then
                            If ors.Cells(cexceptionfield) Is Nothing OrElse ors.Cells(cexceptionfield).Value Is Nothing OrElse Convert.ToString(ors.Cells(cexceptionfield).Value).Trim.Length = 0 Then
                            Else
                                Dim cexceptionValue As String = ors.Cells(cexceptionfield).Value.ToString.Trim
                                Dim lvaloresexcepcion As String() = oexcep.ZALMETEC_VALORESEXCEPCION.Split(";")
                                Dim bexception As Boolean = False
                                For Each ex As String In lvaloresexcepcion
                                    ' Example: exception field TIPO with values "X;Y". A failed
                                    ' row with TIPO=X is removed. A failed row with TIPO=Z keeps
                                    ' the error and, if the rule has one, switches the message to
                                    ' the rule's own text. The error clears only when no failed
                                    ' row is left.
                                    If ex.Trim = cexceptionValue.Trim Then
                                        bexception = True
                                    End If
                                Next
                                If Not bexception Then
                                    If Not String.IsNullOrEmpty(oexcep.ZALMETEC_MENSAJEEXCEPCION) AndAlso Not String.IsNullOrEmpty(oexcep.ZALMETEC_MENSAJEEXCEPCION.Trim) Then
                                        cerror = oexcep.ZALMETEC_MENSAJEEXCEPCION
                                    End If
                                Else
                                    lfilaserror.RemoveAll(Function(f) f Is ors)
                                    If lfilaserror.Count = 0 Then cerror = ""
                                End If

                            End If
                        End If
                    Next
                Next

            End If
        End If
        If Not String.IsNullOrEmpty(cerror) Then
            Throw New Exception(cerror)
        End If
    End Sub

#End Region


#Region "Evento Se expande ( carga los datos del detalle)"
    ''' <summary>
    ''' Every expansion clears the detail grid, dropping the placeholder or earlier rows, and
    ''' queries again, so detail data is always current when shown. Collapsing leaves the rows in
    ''' place.
    ''' </summary>
    Private Sub detailGridTemplate1_CollapsedChanged(sender As Object, e As EventArgs) Handles detailGridTemplate1.CollapsedChanged
        Dim o As DetailGrid = IIf(TypeOf (sender) Is Xceed.Grid.DetailGrid, sender, Nothing)
        If Not o.Collapsed Then
            o.DataRows.Clear()
            loadDetailInGrid(o)
        End If
    End Sub

#End Region


End Class
