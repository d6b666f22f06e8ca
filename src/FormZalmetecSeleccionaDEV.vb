' Shows the rows of a stored query in a DevExpress grid so the user can pick one or several
' records, and hands the chosen value back through ObjRetorno. The query, the returned column, the
' title and per-column settings come from ZALMETEC_VISTAS2 and ZALMETEC_CAMPOS2, looked up first
' for the current user and then for the DEFAULT user, keyed by the screen code given to the
' constructor. LlenaGrid binds the query result and then calls configuraGrid, which applies those
' settings and restores the saved layout. guardar_grid writes the layout and window size back to
' ZALMETEC_VISTASCONFIG when the form closes or the grid is refreshed. Each database method opens
' the connection on apendm and closes it in a Finally block.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraEditors

Public Class FormZalmetecSeleccionaDEV

    ''' <summary>
    ''' Set by configuraGrid when a column is captioned APENCOLOR, with indexColor holding that
    ''' column's absolute index; gridview1_rowstyle reads both to paint every row.
    ''' </summary>
    Dim colores As Boolean
    Dim indexColor As Integer

#Region "Variables"
    Enum modos
        Seleccion = 0
        Mantenimiento = 1
        MultiSeleccion = 2
    End Enum

    Dim apendm As Zalmetec.clsDataManager
    Protected varobjret As Object
    Protected selok As Boolean
    Protected selnuevo As Boolean = False
    Protected seleditar As Boolean = False
    Protected selborra As Boolean = False
    ''' <summary>
    ''' Name of the data column whose value is handed back on selection, read from ZALMETEC_CAMPORET
    ''' by configuraGrid.
    ''' </summary>
    Protected camporet As String
    Protected CloseAfterSelection As Boolean

    Dim TextoVent As String

    Dim pantalla As String
    Dim modo As String
    Private Parameters As String()
    Dim user As String
    Dim handleRefrescarAnyadido As Boolean = False

    ' General
    Public Property ObjRetorno() As Object
        Get
            ' Holds a String after a single selection and a List(Of String) after a
            ' multi-selection confirmed with OK, so callers must check the type against the mode.
            Return varobjret
        End Get


        Set(ByVal Value As Object)
            varobjret = Value
        End Set


    End Property


    Public ReadOnly Property SeleccionNuevo() As Boolean
        Get
            Return selnuevo
        End Get
    End Property

    Public ReadOnly Property SeleccionEditar() As Boolean
        Get
            Return seleditar
        End Get
    End Property

    Public ReadOnly Property SeleccionBorrar() As Boolean
        Get
            Return selborra
        End Get
    End Property

    Public ReadOnly Property SeleccionOK() As Boolean
        Get
            Return selok
        End Get
    End Property

    Public Property Mode As modos
        Get
            Return modo
        End Get
        Set(Value As modos)
            modo = Value
        End Set
    End Property



    Public WriteOnly Property TituloVentana As String
        Set(Value As String)
            TextoVent = Value
        End Set
    End Property


    ' Parámetros
    Public Property PARAMETRO1() As String()
        Get
            Return Parameters
        End Get
        Set(Value As String())
            Parameters = Value
        End Set
    End Property
#End Region

#Region "Form Events"


    ''' <summary>
    ''' KeyPreview lets FormZalmetecSelecciona_KeyDown see Enter and F5 before the focused control.
    ''' LlenaGrid already calls configuraGrid, so the column settings and layout are applied twice
    ''' during load.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        LlenaGrid()
        configuraGrid()

        ' configuraGrid has already replaced TextoVent with ZALMETEC_TITULO, so that value wins
        ' over TituloVentana. The upper-cased screen code is used only when the title is empty.
        If String.IsNullOrEmpty(TextoVent) Then
            Me.Text = pantalla.ToUpper()
        Else
            Me.Text = TextoVent
        End If

        ' Runs after configuraGrid, which sets RowSelect, so checkbox selection is what is in
        ' force after loading; a later refresh through configuraGrid sets RowSelect again.
        If modo = modos.MultiSeleccion Then
            Me.GridView1.OptionsSelection.MultiSelect = True
            Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
            Me.GridView1.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.True
        End If

        GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedRow = True
        tbTextToFind.Focus()


    End Sub

    Private Sub FormZalmetecSelecciona_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        tbTextToFind.Focus()

    End Sub
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        Try

            ' The caption is chosen from the current footer state, and ItemClick flips that same
            ' flag, so the menu always offers the opposite of what is shown.
            Dim item As New DevExpress.Utils.Menu.DXMenuItem(IIf(Not GridView1.OptionsView.ShowFooter, "Mostrar pie", "Quitar pie"), New EventHandler(AddressOf ItemClick))
            item.BeginGroup = True
            e.Menu.Items.Add(item)
        Catch ex As Exception
        End Try

    End Sub

    Public Sub ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.GridView1.OptionsView.ShowFooter Then
            Me.GridView1.OptionsView.ShowFooter = True
        Else
            Me.GridView1.OptionsView.ShowFooter = False
        End If
    End Sub

    ''' <summary>
    ''' The screen code is trimmed once here and used in every lookup; usuario picks the per-user
    ''' rows, with DEFAULT as the fallback. The connection is only stored here, not opened.
    ''' </summary>
    Public Sub New(ByVal NomPant As String, ByRef Conexion As Zalmetec.clsDataManager, ByVal CloseAfterSel As Boolean, ByVal Mode As modos, usuario As String)

        user = usuario
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Añadir cualquier inicialización después de la llamada a InitializeComponent().
        apendm = Conexion
        pantalla = NomPant.Trim()
        Me.modo = Mode
        CloseAfterSelection = CloseAfterSel

        GridView1.OptionsFind.HighlightFindResults = False


    End Sub


    Private Sub configuraGrid()
        Dim ds As New DataSet()
        Try

            apendm.OpenConnection()
            ' If neither the user's nor the DEFAULT row exists, Rows(0) below throws and the Catch
            ' shows the message, so none of the later settings are applied.
            ds = apendm.ExecuteQueryDS("SELECT ZALMETEC_CAMPORET from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='" & TextoSql(user) & "'", False)
            If ds.Tables(0).Rows.Count = 0 Then
                ds = apendm.ExecuteQueryDS("SELECT ZALMETEC_CAMPORET from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='DEFAULT'", False)
            End If

            Me.camporet = ds.Tables(0).Rows(0)("ZALMETEC_CAMPORET").ToString()

            ds = apendm.ExecuteQueryDS("SELECT ZALMETEC_TITULO from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='" & TextoSql(user) & "'", False)
            If ds.Tables(0).Rows.Count = 0 Then
                ds = apendm.ExecuteQueryDS("SELECT ZALMETEC_TITULO from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='DEFAULT'", False)
            End If
            TextoVent = ds.Tables(0).Rows(0)("ZALMETEC_TITULO").ToString()

            ds.Clear()

            ' Each grid column is matched to a ZALMETEC_CAMPOS2 row by its name, again trying the
            ' user first and DEFAULT second; columns without a row keep their defaults.
            For Each dc As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
                Dim s As String = dc.Name
                s = s.Remove(0, 3)

                s = s.ToUpper()


                ds = apendm.ExecuteQueryDS("select * from ZALMETEC_CAMPOS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='" & TextoSql(user) & "' and ZALMETEC_GRIDNOMCAM='" & TextoSql(s) & "'", False)
                If ds.Tables(0).Rows.Count = 0 Then
                    ds = apendm.ExecuteQueryDS("select * from ZALMETEC_CAMPOS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='DEFAULT' and ZALMETEC_GRIDNOMCAM='" & TextoSql(s) & "'", False)
                End If

                If ds.Tables(0).Rows.Count > 0 Then
                    Dim nombreCol As String = ds.Tables(0).Rows(0)("ZALMETEC_GRIDNOMCOL").ToString()
                    ' A NULL caption reads as "", which keeps the column's own caption.
                    If Not String.IsNullOrEmpty(nombreCol) Then
                        dc.Caption = nombreCol
                    End If

                    ' Only the exact flags "F" and "T" change anything; any other value, including
                    ' NULL, leaves the column's default behaviour.
                    If ds.Tables(0).Rows(0)("ZALMETEC_GRIDVISIBLE").ToString() = "F" Then
                        dc.Visible = False
                        dc.OptionsColumn.AllowShowHide = False
                    End If
                    If ds.Tables(0).Rows(0)("ZALMETEC_GRIDGROUP").ToString() = "F" Then
                        dc.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.False
                    End If

                    If ds.Tables(0).Rows(0)("ZALMETEC_GRIDSORT").ToString() = "F" Then
                        dc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                    End If

                    If ds.Tables(0).Rows(0)("ZALMETEC_FECHAHORA").ToString() = "T" Then
                        dc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        dc.DisplayFormat.FormatString = "g"
                    End If
                    ds.Clear()

                End If
            Next
            ds.Clear()

            ' The saved layout is per user only, with no DEFAULT fallback.
            ds = apendm.ExecuteQueryDS("select * from ZALMETEC_VISTASCONFIG where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' AND ZALMETEC_USER='" & TextoSql(user) & "'", False)
            If ds.Tables(0).Rows.Count > 0 Then
                Dim configstr As String = ds.Tables(0).Rows(0)("ZALMETEC_STREAMCONFIG").ToString()
                If configstr IsNot Nothing Then
                    If Not Trim(configstr).Equals("") Then
                        ' The window size is restored only together with a non-blank saved layout.
                        Me.Width = ds.Tables(0).Rows(0)("ZALMETEC_WINANCHO").ToString()
                        Me.Height = ds.Tables(0).Rows(0)("ZALMETEC_WINALTO").ToString()
                        ' The string is written through an auto-flushing writer and the stream is
                        ' rewound, so the grid reads the whole layout from the start.
                        Dim mstream As New MemoryStream()
                        Dim writer As New StreamWriter(mstream)
                        writer.AutoFlush = True
                        writer.Write(configstr)
                        mstream.Position = 0
                        Try
                            GridView1.RestoreLayoutFromStream(mstream)
                            GridView1.LayoutChanged()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    End If
                End If
            Else
                ' guardar_grid only issues an UPDATE, so this empty row must exist for a later
                ' save to be stored.
                apendm.ExecuteScalarQuery("insert into ZALMETEC_VISTASCONFIG (ZALMETEC_CODPAN, ZALMETEC_USER) values ('" & TextoSql(pantalla) & "', '" & TextoSql(user) & "')", False)

            End If

            ' Set after the layout restore so these options override whatever the saved layout
            ' contained.
            Me.GridView1.OptionsFind.AlwaysVisible = False
            Me.GridView1.OptionsFind.AllowFindPanel = False
            Me.GridView1.OptionsBehavior.Editable = False
            Me.GridView1.OptionsView.ColumnAutoWidth = False
            Me.GridView1.HorzScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Always
            If modo = modos.MultiSeleccion Then
                Me.GridView1.OptionsSelection.MultiSelect = True
                Me.GridView1.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.RowSelect
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            apendm.CloseConnection()
        End Try

        ' Row colouring depends on the caption, which ZALMETEC_GRIDNOMCOL can rename. It is
        ' matched after the captions are applied.
        For Each dc As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            If dc.Caption = "APENCOLOR" Then
                indexColor = dc.AbsoluteIndex
                colores = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' The colour column's displayed text is read as an HTML colour, e.g. "#FF8000" gives an orange
    ''' background.
    ''' </summary>
    Private Sub gridview1_rowstyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        If colores Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = sender
            ' Negative handles belong to group and other non-data rows, which keep their normal
            ' look.
            If e.RowHandle >= 0 Then
                Dim colortxt As String = view.GetRowCellDisplayText(e.RowHandle, view.Columns(indexColor))
                colortxt = colortxt.Trim()
                e.Appearance.BackColor = System.Drawing.ColorTranslator.FromHtml(colortxt)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Outlines each selected data row with a 2-pixel black frame, shrunk by one pixel on each side
    ''' so it stays inside the row bounds.
    ''' </summary>
    Private Sub gridpaint_paint(sender As Object, ByVal e As PaintEventArgs) Handles GridControl1.Paint
        Dim GC As GridControl = CType(sender, GridControl)
        Dim GV As GridView = CType(GC.MainView, GridView)
        Dim GVInfo As GridViewInfo = CType(GV.GetViewInfo(), GridViewInfo)
        For Each RowHandle As Integer In GV.GetSelectedRows
            ' Return rather than Continue, so drawing stops at the first selected handle that is
            ' not a data row or has no on-screen row info.
            If Not GV.IsDataRow(RowHandle) Then Return
            Dim RInfo As GridRowInfo = GVInfo.GetGridRowInfo(RowHandle)
            If RInfo Is Nothing Then Return
            Dim R As System.Drawing.Rectangle = RInfo.DataBounds
            R.Inflate(-1, -1)
            Dim P As New Pen(Brushes.Black, 2.0F)
            e.Graphics.DrawRectangle(P, R)
        Next

    End Sub

    Sub LlenaGrid()
        Dim ds As DataSet
        Dim vista As String
        Dim I As Integer

        ds = New DataSet

        Try
            apendm.OpenConnection()

            ' A Nothing result means no row for this user, which triggers the DEFAULT lookup.
            vista = apendm.ExecuteScalarQueryStr("select zalmetec_vista from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and ZALMETEC_USER='" & TextoSql(user) & "'", False)

            If vista Is Nothing Then
                vista = apendm.ExecuteScalarQueryStr("select zalmetec_vista from ZALMETEC_VISTAS2 where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' AND ZALMETEC_USER='DEFAULT'", False)
            End If

            ' Placeholder numbers are 1-based against the 0-based array: with {"A01", "O'Brien"},
            ' @PARM1@ becomes A01 and @PARM2@ becomes O''Brien. The escaping implies the
            ' placeholders sit inside quoted literals in the stored query.
            If Not Parameters Is Nothing Then
                For I = 0 To UBound(Parameters)
                    vista = vista.Replace(String.Format("@PARM{0}@", I + 1), TextoSql(Parameters(I)))
                Next

            End If

            ds = apendm.ExecuteQueryDS(vista, False)


            ' Batches the rebind so the grid does not repaint between clearing and assigning the
            ' source.
            GridControl1.BeginUpdate()

            Try
                ' With no columns left, the grid builds a fresh set from the new table, so a query
                ' with different fields shows correctly.
                Me.GridView1.Columns.Clear()
                Me.GridControl1.DataSource = Nothing
                GridControl1.Refresh()
                Me.GridControl1.DataSource = ds.Tables(0) ' como significa sino hay ningún registro el tambien sigue si columnas
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            GridControl1.EndUpdate()

            Try
                configuraGrid()
            Catch ex As Exception

            End Try


        Catch ex As Exception
            MsgBox(ex.Message)

        Finally

            apendm.CloseConnection()
        End Try
    End Sub

    Private Sub BTFILTRAS_Click(sender As Object, e As EventArgs)

        Me.GridView1.ShowFilterEditor(Nothing)

        Exit Sub

    End Sub


    Private Sub BTSALES_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' In multi-selection mode a double-click does not return anything while rows are selected;
    ''' btnOk_Click handles that case.
    ''' </summary>
    Private Sub GridControl1_DoubleClick() Handles GridControl1.DoubleClick

        If modo = modos.MultiSeleccion And Me.GridView1.SelectedRowsCount > 0 Then Exit Sub

        If Me.GridView1.SelectedRowsCount > 0 Then
            Dim dr As DataRowView
            Dim camporetValue As String = ""

            Dim arr = Me.GridView1.GetSelectedRows
            For Each idx As Integer In arr
                dr = Me.GridView1.GetRow(idx)
                ' A group row has no data row behind it and returns nothing.
                If dr Is Nothing Then Continue For

                ' Reads the configured return column of the selected row; the form closes on the
                ' first data row found.
                camporetValue = dr(camporet)
                ObjRetorno = camporetValue
                Me.Close()
            Next
            ' If only group rows were selected, this leaves the empty string as the result.
            varobjret = camporetValue
        End If
    End Sub
#End Region


    ''' <summary>
    ''' The layout is saved only when the grid has rows, then the data source and columns are
    ''' released before the form goes away.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GridView1.RowCount > 0 Then
            guardar_grid()
        End If
        Try
            ' Release all the resources used by the GridView.
            Me.GridControl1.DataSource = Nothing
            Me.GridView1.Columns.Clear()
            ' Force garbage collection.

            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' OpenConnection sits outside the Try, so a failure to open is not caught here;
    ''' CloseConnection still runs from the Finally once inside.
    ''' </summary>
    Private Sub guardar_grid()
        apendm.OpenConnection()
        Try
            ' Filters are cleared before saving so no filter is stored with the layout.
            Me.GridView1.ClearColumnsFilter()
            Me.GridView1.OptionsLayout.StoreDataSettings = False
            Me.GridView1.OptionsLayout.StoreDataSettings = True
            Dim dynamicStream As New MemoryStream
            Me.GridView1.SaveLayoutToStream(dynamicStream)
            dynamicStream.Position = 0
            Dim reader As New StreamReader(dynamicStream)
            Dim dynamicStreamStr As String = reader.ReadToEnd
            ' Apostrophes are doubled before parsing; the XML keeps them doubled, so the string is
            ' ready for the SQL literal below.
            dynamicStreamStr = dynamicStreamStr.Replace("'", "''")

            Dim docXml As New XmlDocument()
            Dim count As Integer
            Dim i As Integer

            docXml.LoadXml(dynamicStreamStr)
            'Listado de todas las columnas del xml
            Dim raiz As XmlNode = docXml.DocumentElement
            count = raiz.ChildNodes.Count - 1

            ' Walks the children backwards so removing a node does not shift the index of nodes
            ' still to be visited.
            For i = count To 0 Step -1
                'Para cada columna del listado anterior
                Dim nodo As XmlNode = raiz.ChildNodes(i)
                If nodo IsNot Nothing AndAlso nodo.Attributes IsNot Nothing Then
                    For Each atributo As XmlAttribute In nodo.Attributes
                        If atributo.Name = "name" Then
                            '   Ignoramos datos innecesarios
                            If atributo.Value = "MRUFilters" OrElse atributo.Value = "FindFilterText" Then
                                raiz.RemoveChild(nodo)
                            ElseIf atributo.Value = "MRUFiltersInfo" Then
                                raiz.RemoveChild(nodo)
                            ElseIf atributo.Value = "ActiveFilterString" Then
                                raiz.RemoveChild(nodo)
                            ElseIf atributo.Value = "ActiveFilterEnabled" Then
                                raiz.RemoveChild(nodo)
                            End If
                        End If
                    Next
                End If
            Next
            ' The cleaned document is serialised again and read back to get the text actually
            ' stored.
            Dim newStream As New MemoryStream
            newStream.Position = 0
            docXml.Save(newStream)

            Dim newreader As New StreamReader(newStream)
            newStream.Position = 0
            dynamicStreamStr = newreader.ReadToEnd()

            ' Updates only an existing row; configuraGrid inserts that row the first time the
            ' screen is opened for the user.
            apendm.ExecuteScalarQuery("update zalmetec_vistasconfig set zalmetec_winalto=" + Me.Height.ToString + ", zalmetec_winancho=" + Me.Width.ToString + ", ZALMETEC_STREAMCONFIG='" + dynamicStreamStr + "' where ZALMETEC_CODPAN='" & TextoSql(pantalla) & "' and zalmetec_user='" & TextoSql(user) & "'", False)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            apendm.CloseConnection()
        End Try
    End Sub


    Private Sub btnFiltra_Click_1(sender As Object, e As EventArgs) Handles btnFiltra.Click
        GridView1.ShowFilterEditor(Nothing)

    End Sub

    ''' <summary>
    ''' In multi-selection mode the values of the return column from every checked data row are
    ''' collected into a list and the form closes; otherwise a single value is returned through
    ''' GridControl1_DoubleClick.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        If modo = modos.MultiSeleccion And Me.GridView1.SelectedRowsCount > 0 Then
            'Si selección multiple
            Dim claves As New List(Of String)
            Dim arr = Me.GridView1.GetSelectedRows
            For Each idx As Integer In arr
                Dim dr As DataRowView = Me.GridView1.GetRow(idx)
                ' Checked group rows have no data row behind them.
                If dr Is Nothing Then Continue For
                claves.Add(dr(camporet))
            Next
            ObjRetorno = claves
            Me.Close()
        Else
            GridControl1_DoubleClick()
        End If
    End Sub

    ''' <summary>
    ''' Exports the visible grid to export.xls in the chosen folder and opens it with the program
    ''' the shell associates with that file type.
    ''' </summary>
    Private Sub btExcel_Click(sender As Object, e As EventArgs) Handles btExcel.Click
        Try
            Dim folderPath As String = ""

            Dim fbd As New FolderBrowserDialog()
            fbd.RootFolder = System.Environment.SpecialFolder.Desktop
            fbd.SelectedPath = 0
            fbd.Description = "Ruta dónde guardar el archivo"

            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                folderPath = fbd.SelectedPath
                Me.GridView1.ExportToXls(folderPath + "/export.xls")
                ' NOTE: included to open the created file
                System.Diagnostics.Process.Start(folderPath + "/export.xls")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Deleting the saved row means the next load inserts a fresh one and uses the grid's default
    ''' layout.
    ''' </summary>
    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        Dim result = MessageBox.Show("Se va a reiniciar la configuración visual de esta ventana", "Reiniciar Configuración", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If (result = DialogResult.Yes) Then
            Try
                apendm.OpenConnection()
                apendm.ExecuteScalarQuery("delete from ZALMETEC_VISTASCONFIG where ZALMETEC_USER='" + TextoSql(user) + "' and ZALMETEC_CODPAN='" + TextoSql(pantalla) + "'", False)
                Me.Size = DefaultSize
                ' Closing runs guardar_grid, but its UPDATE now matches no row, so the layout just
                ' deleted is not written back.
                Me.Close()
            Catch ex As Exception
                Throw ex
            Finally
                apendm.CloseConnection()
            End Try
        End If

    End Sub

    Sub deleteSelectedRow()
        Me.GridView1.DeleteSelectedRows()
    End Sub

    ''' <summary>
    ''' The layout is saved before reloading so the restore done by configuraGrid brings back the
    ''' user's current arrangement rather than an older one.
    ''' </summary>
    Private Sub buscar_grid(sender As Object, e As EventArgs)
        If Me.GridView1.RowCount > 0 Then
            guardar_grid()
        End If
        Me.LlenaGrid()
        configuraGrid()
        ' The trimmed text is wrapped in double quotes so the find filter treats it as one phrase,
        ' e.g. red car is searched as "red car".
        GridView1.ApplyFindFilter("""" + Trim(tbTextToFind.Text) + """")
    End Sub

    ''' <summary>
    ''' SuppressKeyPress keeps Enter from reaching the focused control. Enter in the search box
    ''' refreshes and moves focus to the grid, Enter elsewhere confirms the selection, and F5 always
    ''' refreshes.
    ''' </summary>
    Private Sub FormZalmetecSelecciona_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            If tbTextToFind.Focused Then
                buscar_grid(Nothing, Nothing)
                GridView1.Focus()
            Else
                btnOk_Click(Nothing, Nothing)
            End If
        ElseIf e.KeyCode = Keys.F5 Then
            buscar_grid(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Unlike buscar_grid it does not save the layout first, so the reload restores the layout last
    ''' stored in ZALMETEC_VISTASCONFIG.
    ''' </summary>
    Private Sub BTBUSCA_Click(sender As Object, e As EventArgs) Handles BTBUSCA.Click
        LlenaGrid()

    End Sub

    ''' <summary>
    ''' Restarting the timer on each edit delays the search until typing pauses.
    ''' </summary>
    Private Sub tbTextToFind_EditValueChanged(sender As Object, e As EventArgs) Handles tbTextToFind.EditValueChanged
        Timer1.Stop()
        Timer1.Start()
    End Sub


    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Try
            GridView1.ApplyFindFilter("""" + Trim(tbTextToFind.Text) + """")
            ' Stop runs only after the filter applies, so if ApplyFindFilter throws, the timer
            ' keeps ticking and tries again.
            Timer1.Stop()
        Catch

        End Try

    End Sub

    ' Duplica las comillas simples de un valor que va dentro de un literal SQL
    Private Function TextoSql(ByVal valor As String) As String
        ' Doubles single quotes, e.g. O'Brien becomes O''Brien; Nothing is returned unchanged, and
        ' concatenation then adds nothing.
        If valor Is Nothing Then
            Return valor
        End If
        Return valor.Replace("'", "''")
    End Function

End Class
