Imports System.Drawing
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports WeltaRex
Imports WeltaRex.v10ZalmetecModel
Imports Zalmetec

''' <summary>The configurable master/detail grid (Xceed and DevExpress versions) and its column
''' editor, on the SQL Server stand-in with a host order table (PEDCAB) and its lines (PEDLIN).</summary>
Public Class ConfigurableGridTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance works on its own new schema database; the raw SQL helpers use dm, while
    ''' ctx and ef reach the same database through the entity connection string.
    ''' </summary>
    Private ReadOnly db As String = TestDb.CreateSchemaDatabase("G")
    Private dm As New clsDataManager(TestDb.ConnectionString(db), clsDataManager.providerType.SqlClient)
    Private ReadOnly ef As String = TestDb.EntityConnectionString(db)
    Private ReadOnly ctx As New v10ZalmetecEntities(TestDb.EntityConnectionString(db))
    ''' <summary>
    ''' The grids are docked into this form and shown before they load. Dispose closes it.
    ''' </summary>
    Private ReadOnly host As New Form With {.Width = 900, .Height = 500}
    ''' <summary>
    ''' The culture is captured before the constructor replaces it, so that Dispose can put it back
    ''' after each test.
    ''' </summary>
    Private ReadOnly oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture

    Public Sub New()
        ' The es-ES culture gives a decimal comma and day-first dates. The edit test depends on
        ' this when it types "7,5" and "31/12/2025".
        Thread.CurrentThread.CurrentCulture = New CultureInfo("es-ES")
        ' PEDCAB has three orders: order 2 has notes and orders 1 and 3 have none. PEDLIN gives
        ' order 1 two lines, order 2 one line and order 3 none. The view PEDIDOSV joins each line
        ' to its order, so the grid definition can draw both header and line fields from one
        ' source.
        TestDb.Run(dm, "CREATE TABLE PEDCAB (IDPED int NOT NULL PRIMARY KEY, CLIENTE varchar(20) NULL, ESTADO varchar(20) NULL, IMPORTE decimal(18,2) NULL, NOTAS varchar(255) NULL)",
             "INSERT INTO PEDCAB VALUES (1, 'C001', 'PENDIENTE', 100.50, NULL)",
             "INSERT INTO PEDCAB VALUES (2, 'C002', 'SERVIDO', 20.25, 'urgente')",
             "INSERT INTO PEDCAB VALUES (3, 'C003', 'PENDIENTE', 5, NULL)",
             "CREATE TABLE PEDLIN (IDLIN int NOT NULL PRIMARY KEY, IDPED int NOT NULL, ARTICULO varchar(50) NULL, UNIDADES int NULL)",
             "INSERT INTO PEDLIN VALUES (1, 1, 'Tornillo', 10)", "INSERT INTO PEDLIN VALUES (2, 1, 'Tuerca', 5)",
             "INSERT INTO PEDLIN VALUES (3, 2, 'Arandela', 7)",
             "CREATE VIEW PEDIDOSV AS SELECT L.IDLIN, L.ARTICULO, L.UNIDADES, C.IDPED, C.CLIENTE, C.ESTADO, C.IMPORTE, C.NOTAS FROM PEDLIN L JOIN PEDCAB C ON C.IDPED = L.IDPED")
        ' Grid PEDIDOS sorts header rows by IDPED and detail rows by IDLIN descending. That
        ' ordering is why order 1's expanded detail lists Tuerca (IDLIN 2) before Tornillo (IDLIN
        ' 1).
        Dim g = Filled(Of ZALMETEC_GRID)()
        g.ZALMETEC_CODGRID = "PEDIDOS"
        g.ZALMETEC_TABLA = "PEDIDOSV"
        g.ZALMETEC_ORDENCAB = "ORDER BY IDPED"
        g.ZALMETEC_ORDENLIN = "ORDER BY IDLIN DESC"
        ctx.AddToZALMETEC_GRID(g)
        ' Fields flagged "SI" are header fields and fields flagged "NO" are detail fields. The
        ' number n sets both the field's code and its position.
        Campo(1, "IDPED", "SI", "int").ZALMETEC_ESCLAVE = "SI"
        ' CLIENTE writes back to PEDCAB by IDPED, and its lookup view code CLIENTES is what the
        ' lookup test configures.
        Updatable(Campo(2, "CLIENTE", "SI", "varchar"), "IDPED").ZALMETEC_SELECTVISTA = "CLIENTES"
        ' PENDIENTE and SERVIDO rows are expected to show red and lime in the colour test.
        Updatable(Campo(3, "ESTADO", "SI", "varchar"), "IDPED").ZALMETEC_POSIBLESCOLORES = "PENDIENTE=#FF0000;SERVIDO=#00FF00"
        ' IMPORTE is totalled and keyed on both IDPED and CLIENTE. As a result, an update misses a
        ' row whose client changed after the grid loaded.
        Updatable(Campo(4, "IMPORTE", "SI", "decimal"), "IDPED;CLIENTE").ZALMETEC_TOTAL = "SI"
        Updatable(Campo(5, "NOTAS", "SI", "varchar"), "IDPED").ZALMETEC_ACTUALIZABLEMEMO = "SI"
        Campo(6, "IDLIN", "NO", "int")
        ' The empty entry between Tuerca and Arandela is expected not to become a combo item; the
        ' colour test asserts three items.
        Campo(7, "ARTICULO", "NO", "varchar").ZALMETEC_POSIBLESOPCIONES = "Tornillo;Tuerca;;Arandela"
        Campo(8, "UNIDADES", "NO", "int")
        ' One save stores the grid and all eight field rows together.
        ctx.SaveChanges()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
        ' Restoring the culture stops es-ES from leaking into tests that run later on this thread.
        Thread.CurrentThread.CurrentCulture = oldCulture
    End Sub



    ''' <summary>
    ''' Adds a field row to the context without saving it, so callers can still set more columns
    ''' before ctx.SaveChanges.
    ''' </summary>
    Private Function Campo(ByVal n As Integer, ByVal field As String, ByVal header As String, ByVal type As String) As ZALMETEC_GRIDCAMPOS
        Dim c = Filled(Of ZALMETEC_GRIDCAMPOS)()
        ' The code is n right-aligned in 15 characters; for example, n = 9 becomes fourteen spaces
        ' followed by "9". Ordering by code therefore follows numeric order, which is what Stored
        ' depends on.
        c.ZALMETEC_CODGRIDCAMPOS = CStr(n).PadLeft(15)
        c.ZALMETEC_CODGRID = "PEDIDOS"
        c.ZALMETEC_CAMPO = field
        ' The lowercased field name becomes the column title. For example, ESTADO is shown as
        ' "estado".
        c.ZALMETEC_NOMBRE = field.ToLower()
        c.ZALMETEC_ESCABECERA = header
        c.ZALMETEC_DATATYPE = type
        c.ZALMETEC_VISIBLE = "SI"
        c.ZALMETEC_ORDEN = n
        ctx.AddToZALMETEC_GRIDCAMPOS(c)
        Return c
    End Function

    ''' <summary>
    ''' Marks the field as writable back into PEDCAB, matched on the semicolon-separated key fields
    ''' in keys.
    ''' </summary>
    Private Shared Function Updatable(ByVal c As ZALMETEC_GRIDCAMPOS, ByVal keys As String) As ZALMETEC_GRIDCAMPOS
        c.ZALMETEC_ACTUALIZABLE = "SI"
        c.ZALMETEC_ACTUALIZARTABLA = "PEDCAB"
        c.ZALMETEC_ACTUALIZARCLAVE = keys
        Return c
    End Function

    ''' <summary>Hosts the Xceed grid as a caller does: Initialize, then doSearch with the header fields.</summary>
    Private Function ShowGrid() As Zalmetec_GridConfigurable
        ' The grid is put on the visible host form before Initialize runs, so it is hosted by a
        ' shown form when it loads and searches.
        Dim grid As New Zalmetec_GridConfigurable With {.Dock = DockStyle.Fill}
        host.Controls.Add(grid)
        host.Show()
        Dim said = WithModals(AddressOf Accept, Sub()
                                                    grid.Initialize("PEDIDOS", dm, ef)
                                                    ' The search reads PEDCAB directly, not the view,
                                                    ' and selects only the header fields the grid
                                                    ' reports.
                                                    grid.doSearch("SELECT " & grid.getHeaderFieldsSTR() & " FROM PEDCAB", "")
                                                    Pump()
                                                End Sub)
        ' Any form that WithModals reports while the grid loads makes the test fail.
        Assert.Empty(said)
        Return grid
    End Function

    ''' <summary>
    ''' Returns one value per row in list order. The casts require every item to be a CellRow.
    ''' </summary>
    Private Shared Function Values(ByVal rows As IEnumerable, ByVal field As String) As Object()
        Return rows.Cast(Of Xceed.Grid.CellRow)().Select(Function(r) r.Cells(field).Value).ToArray()
    End Function

    <Fact>
    Public Sub Grid_ShowsHeaderDetailAndTotalsRows()
        ' A detail column's total has no cell in the header's totals row, and takes no place there.
        TestDb.Run(dm, "UPDATE ZALMETEC_GRIDCAMPOS SET ZALMETEC_TOTAL = 'SI' WHERE ZALMETEC_CAMPO = 'UNIDADES'")
        ' Setting a total on detail field UNIDADES must not add a second entry to the header's
        ' totals.
        Dim grid = ShowGrid()
        Dim rows = grid.GCLineas.DataRows
        ' The fourth row is the totals row, with no IDPED. Its IMPORTE is the sum of the three
        ' orders: 100.50 + 20.25 + 5 = 125.75.
        Assert.Equal({1, 2, 3, Nothing}, Values(rows, "IDPED"))
        Assert.Equal({100.5D, 20.25D, 5D, 125.75D}, Values(rows, "IMPORTE"))
        Assert.Equal("IMPORTE", grid.LiTotals.Single().CODE)
        ' Column index 2 is the third header field, ESTADO, titled with its lowercased name.
        Assert.Equal("estado", grid.GCLineas.Columns.Cast(Of Xceed.Grid.Column)().ElementAt(2).Title)

        ' Expanding order 1's detail grid loads its lines; this step must not report any form.
        Dim said = WithModals(AddressOf Accept, Sub() rows(0).DetailGrids(0).Expand())
        Assert.Empty(said)
        Assert.Equal({"Tuerca", "Tornillo"}, Values(rows(0).DetailGrids(0).DataRows, "ARTICULO"))
    End Sub

    ''' <summary>ShowConfig with a password; the column editor, if it opens, is handed to editor and closed.
    ''' Returns what the login said when it stayed open (then cancelled), or "" when it let the editor open.</summary>
    Private Function ShowConfig(ByVal grid As Zalmetec_GridConfigurable, ByVal password As String, ByVal editor As Action(Of FormZalmetecEditFields)) As String
        ' loginSaid stays Nothing while the login is accepted. It becomes the login's message on
        ' failure, or "" once the editor opens.
        Dim loginSaid As String = Nothing
        Dim said = WithModals(Sub(f)
                                  If TypeOf f Is formZalmetecLogin Then
                                      Dim l = DirectCast(f, formZalmetecLogin)
                                      l.txtPassword.Text = password
                                      l.butAccept.PerformClick()
                                      ' After a rejected password the login form stays open, so
                                      ' the test cancels it to let ShowConfig return.
                                      If Not l.islogin Then
                                          loginSaid = l.lblRes.Text
                                          l.butCancel.PerformClick()
                                      End If
                                  ElseIf TypeOf f Is FormZalmetecEditFields Then
                                      ' The editor can only open after a successful login, so
                                      ' loginSaid is still Nothing here and becomes "".
                                      loginSaid = If(loginSaid, "")
                                      editor(DirectCast(f, FormZalmetecEditFields))
                                      f.Close()
                                  Else
                                      Accept(f)
                                  End If
                              End Sub, AddressOf grid.ShowConfig)
        ' In Visual Basic, Nothing = "" is True. So an opened editor means two reported forms
        ' (login and editor), and a refused login means one.
        Assert.Equal(If(loginSaid = "", 2, 1), said.Count)
        Return loginSaid
    End Function

    ''' <summary>
    ''' Single fails if the field is not listed exactly once. BeginEdit is needed because
    ''' CellRow.EndEdit raises EditEnded only for a row that is being edited.
    ''' </summary>
    Private Shared Sub Tick(ByVal editor As FormZalmetecEditFields, ByVal field As String, ByVal ticked As Boolean)
        Dim row = editor.GCFields.DataRows.Cast(Of Xceed.Grid.DataRow)().Single(Function(r) CStr(r.Cells("ZALMETEC_CAMPO").Value) = field)
        row.BeginEdit()
        row.Cells("ZALMETEC_SELECCIONADO").Value = ticked
        row.EndEdit()
    End Sub

    ''' <summary>
    ''' Lists the stored field names with the given header flag, in code order, joined by commas;
    ''' for example, "IDPED,CLIENTE,ESTADO,IMPORTE,NOTAS" before any edit.
    ''' </summary>
    Private Function Stored(ByVal header As String) As String
        dm.OpenConnection()
        Dim cmd = dm.GetCommand("SELECT ZALMETEC_CAMPO FROM ZALMETEC_GRIDCAMPOS WHERE ZALMETEC_ESCABECERA = @header ORDER BY ZALMETEC_CODGRIDCAMPOS")
        cmd.Parameters.Add(New SqlClient.SqlParameter("@header", header))
        Dim t As New DataTable()
        t.Load(cmd.ExecuteReader())
        dm.CloseConnection()
        Return String.Join(",", t.Rows.Cast(Of DataRow)().Select(Function(r) r(0)))
    End Function

    <Fact>
    Public Sub ColumnEditor_StoresTickedColumn_RemovesUntickedOne()
        ' Sets the configuration password that the login form checks.
        TestDb.Run(dm, "INSERT INTO ZALMETEC_CONFIG (ZALMETEC_IDCONFIG, ZALMETEC_DESCCONFIG) VALUES ('PASSGRIDCONFIG', 'clave')")
        Dim grid = ShowGrid()
        Dim listed As String() = Nothing
        Dim said As List(Of String) = Nothing
        Assert.Equal("", ShowConfig(grid, "clave", Sub(e)
                                                       ' The field list is captured before any tick, so the
                                                       ' assertion at the end sees the order the editor
                                                       ' first showed.
                                                       listed = Values(e.GCFields.DataRows, "ZALMETEC_CAMPO").Cast(Of String)().ToArray()
                                                       ' Ticking UNIDADES and unticking NOTAS in the header
                                                       ' view adds UNIDADES to the header fields and
                                                       ' removes NOTAS from them.
                                                       Tick(e, "UNIDADES", True)
                                                       Tick(e, "NOTAS", False)
                                                       said = WithModals(AddressOf Accept, Sub()
                                                           ' Unticked and ticked again: stored anew.
                                                           Tick(e, "ESTADO", False)
                                                           Tick(e, "ESTADO", True)
                                                           ' An edit still pending when the view changes is stored under the view it was made in.
                                                           Dim row = e.GCFields.DataRows.Cast(Of Xceed.Grid.DataRow)().Single(Function(r) CStr(r.Cells("ZALMETEC_CAMPO").Value) = "CLIENTE")
                                                           row.BeginEdit()
                                                           row.Cells("ZALMETEC_NOMBRE").Value = "cliente del pedido"
                                                           ' The screen rows follow the listed order, so
                                                           ' CLIENTE's index in listed is also its row on the
                                                           ' DataGridView.
                                                           Dim v = e.GCFields.Controls.OfType(Of DataGridView)().Single()
                                                           v.ClearSelection()
                                                           v.Rows(Array.IndexOf(listed, "CLIENTE")).Selected = True
                                                           ' Switching to the detail view while CLIENTE's edit
                                                           ' is still pending is what the assertion on
                                                           ' ZALMETEC_NOMBRE checks.
                                                           e.RadioDetalle.Checked = True
                                                       End Sub)
                                                   End Sub))
        Assert.Empty(said)
        ' The editor lists the detail fields first, then the header fields, each in field order.
        Assert.Equal({"IDLIN", "ARTICULO", "UNIDADES", "IDPED", "CLIENTE", "ESTADO", "IMPORTE", "NOTAS"}, listed)
        ' ESTADO was unticked and ticked again, so it is stored with a new code after UNIDADES.
        ' The result is that ESTADO moves from third place to last.
        Assert.Equal("IDPED,CLIENTE,IMPORTE,UNIDADES,ESTADO", Stored("SI"))
        Assert.Equal("IDLIN,ARTICULO,UNIDADES", Stored("NO"))
        Assert.Equal("cliente del pedido", TestDb.Scalar(dm, "SELECT ZALMETEC_NOMBRE FROM ZALMETEC_GRIDCAMPOS WHERE ZALMETEC_CAMPO = 'CLIENTE'"))
        ' The row stored under code 9 is expected to carry type int, as UNIDADES does.
        Assert.Equal("int", TestDb.Scalar(dm, "SELECT ZALMETEC_DATATYPE FROM ZALMETEC_GRIDCAMPOS WHERE ZALMETEC_CODGRIDCAMPOS = '              9'"))
    End Sub

    <Fact>
    Public Sub ShowConfig_WithWrongPassword_OpensNoEditor()
        TestDb.Run(dm, "INSERT INTO ZALMETEC_CONFIG (ZALMETEC_IDCONFIG, ZALMETEC_DESCCONFIG) VALUES ('PASSGRIDCONFIG', 'clave')")
        Dim grid = ShowGrid()
        ' A wrong password leaves the login's message and never opens the editor, so the NOTAS
        ' untick never runs.
        Assert.Equal("Password incorrecto", ShowConfig(grid, "otra", Sub(e) Tick(e, "NOTAS", False)))
        Assert.Equal("IDPED,CLIENTE,ESTADO,IMPORTE,NOTAS", Stored("SI"))
    End Sub

    <Fact>
    Public Sub ColoursAndComboValues_ComeFromPosiblesColoresAndPosiblesOpciones()
        Dim grid = ShowGrid()
        Dim rows = grid.GCLineas.DataRows
        ' Rows 0 and 2 are PENDIENTE (red) and row 1 is SERVIDO (lime). The totals row is expected
        ' in SandyBrown.
        Assert.Equal({Color.Red.ToArgb(), Color.Lime.ToArgb(), Color.Red.ToArgb(), Color.SandyBrown.ToArgb()}, rows.Select(Function(r) r.BackColor.ToArgb()).ToArray())
        Dim combo = DirectCast(rows(0).DetailGrids(0).Columns.Cast(Of Xceed.Grid.Column)().Single(Function(c) c.FieldName = "ARTICULO").CellEditorManager, Xceed.Grid.Editors.ComboBoxEditor)
        ' The three items come from the options list without its empty entry, in their configured
        ' order.
        Assert.Equal({"Tornillo", "Tuerca", "Arandela"}, CType(combo.DataSource, List(Of DataLib.LELEM)).Select(Function(x) x.CODE).ToArray())
        Dim campos As New Services.cGridCamposService(New DataLib.cUnitOfWork(True, ef))
        ' The field-configuration service is expected to name ESTADO as the header field that
        ' carries colours.
        Assert.Equal("ESTADO", campos.getWithColor("SI").ZALMETEC_CAMPO)
    End Sub

    Private Shared Function Screen(ByVal grid As Zalmetec_GridConfigurable) As DataGridView
        ' The grid shows its rows on a single DataGridView, which the tests drive directly.
        Return grid.GCLineas.Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Sub SelectOnly(ByVal v As DataGridView, ByVal row As Integer, ByVal col As Integer)
        ' Setting CurrentCell can change the selection, so the selection is cleared afterwards to
        ' leave exactly one row selected.
        v.CurrentCell = v.Rows(row).Cells(col)
        v.ClearSelection()
        v.Rows(row).Selected = True
    End Sub

    ''' <summary>What a double click on the cell does (DataGridView has no public route to it).</summary>
    Private Shared Sub DoubleClick(ByVal v As DataGridView, ByVal row As Integer, ByVal col As Integer)
        SelectOnly(v, row, col)
        ' The protected handler is invoked through reflection. Note that DataGridViewCellEventArgs
        ' takes the column index first, then the row.
        GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(v, {New DataGridViewCellEventArgs(col, row)})
    End Sub

    Private Function Column(ByVal field As String) As Object()
        dm.OpenConnection()
        ' The field name is concatenated into the SQL, so only fixed column names from the tests
        ' are passed in. DBNull values are returned as they are.
        Dim t = dm.ExecuteQueryDS("SELECT " & field & " FROM PEDCAB ORDER BY IDPED").Tables(0)
        dm.CloseConnection()
        Return t.Rows.Cast(Of DataRow)().Select(Function(r) r(0)).ToArray()
    End Function

    <Fact>
    Public Sub EditedCell_UpdatesConfiguredTableByItsKeys_ForEverySelectedRow()
        ' FECHA is added both to the table and as updatable field 9 before the grid loads, so it
        ' shows as a header column.
        TestDb.Run(dm, "ALTER TABLE PEDCAB ADD FECHA datetime NULL")
        Updatable(Campo(9, "FECHA", "SI", "datetime"), "IDPED")
        ctx.SaveChanges()
        Dim grid = ShowGrid()
        ' The database changes order 3's client after the grid has loaded; the grid still holds
        ' C003.
        TestDb.Run(dm, "UPDATE PEDCAB SET CLIENTE = 'C033' WHERE IDPED = 3")
        Dim v = Screen(grid)
        ' Screen columns here are one past the field order: 2 is CLIENTE, 4 IMPORTE, 5 NOTAS and 6
        ' FECHA. Rows 0 and 2 are both selected, so the edit applies to orders 1 and 3.
        SelectOnly(v, 0, 4)
        v.Rows(2).Selected = True
        Dim said = WithModals(AddressOf Accept, Sub()
                                                    v.BeginEdit(True)
                                                    ' Under es-ES, "7,5" is read as 7.5.
                                                    v.EditingControl.Text = "7,5"
                                                    v.EndEdit()
                                                    Pump()
                                                End Sub)
        Assert.Empty(said)
        ' Keys IDPED;CLIENTE: order 3's client changed meanwhile, so its UPDATE finds no row.
        Assert.Equal({7.5D, 20.25D, 5D}, Column("IMPORTE"))
        ' The grid shows 7.5 for order 3 even though its database update matched no row.
        Assert.Equal({7.5D, 20.25D, 7.5D}, Values(grid.GCLineas.DataRows.Take(3), "IMPORTE"))
        ' A date cell sends the date as the host's day-first text, which the server reads as that date.
        SelectOnly(v, 1, 6)
        said = WithModals(AddressOf Accept, Sub()
                                                v.BeginEdit(True)
                                                v.EditingControl.Text = "31/12/2025"
                                                v.EndEdit()
                                                Pump()
                                            End Sub)
        Assert.Empty(said)
        ' Only order 2 was selected, so only its FECHA is set; the other two stay NULL.
        Assert.Equal({DBNull.Value, New DateTime(2025, 12, 31), DBNull.Value}, Column("FECHA"))
    End Sub

    <Fact>
    Public Sub MemoAndLookupCells_WriteWhatTheirDialogReturns()
        ' The CLIENTES lookup lists C001 then C009 and returns CODCLI. For the CLIENTE column's
        ' lookup it is registered under code CLIENTES for user DEFAULT.
        TestDb.Run(dm, "CREATE TABLE CLIENTES (CODCLI varchar(20) NOT NULL, NOMCLI varchar(50) NULL)",
             "INSERT INTO CLIENTES VALUES ('C001', 'Lopez')", "INSERT INTO CLIENTES VALUES ('C009', 'Nuevo')",
             "INSERT INTO ZALMETEC_VISTAS2 (ZALMETEC_CODPAN, ZALMETEC_USER, ZALMETEC_VISTA, ZALMETEC_CAMPORET) VALUES ('CLIENTES', 'DEFAULT', 'SELECT CODCLI, NOMCLI FROM CLIENTES ORDER BY CODCLI', 'CODCLI')")
        Dim grid = ShowGrid()
        Dim v = Screen(grid)
        Dim said = WithModals(Sub(f)
                                  If TypeOf f Is FormEditMemo Then
                                      Dim m = DirectCast(f, FormEditMemo)
                                      m.txtEdit.Text = "llamar antes"
                                      m.buttAceptar.PerformClick()
                                  ElseIf TypeOf f Is FormSeleccion Then
                                      Dim s = DirectCast(f, FormSeleccion)
                                      ' Focused row 1 of the lookup is C009, given the view's
                                      ' ORDER BY CODCLI.
                                      s.GridView1.FocusedRowHandle = 1
                                      s.btnOk.PerformClick()
                                  Else
                                      Accept(f)
                                  End If
                              End Sub, Sub()
                                           ' The double click on row 1's NOTAS opens the memo
                                           ' dialog. The one on row 0's CLIENTE opens the lookup.
                                           DoubleClick(v, 1, 5)
                                           DoubleClick(v, 0, 2)
                                       End Sub)
        ' Exactly the two dialogs are expected to open.
        Assert.Equal(2, said.Count)
        Assert.Equal({"C009", "C002", "C003"}, Column("CLIENTE"))
        Assert.Equal({DBNull.Value, "llamar antes", DBNull.Value}, Column("NOTAS"))
        ' The grid cell also takes the memo text, not just the database.
        Assert.Equal("llamar antes", grid.GCLineas.DataRows(1).Cells("NOTAS").Value)
    End Sub

    <Fact>
    Public Sub CanExecProc_RefusesRowMissingRequiredField_PassesRowNamedInException()
        ' Option SERVIR requires NOTAS and refuses with "Falta la nota", but clients C003 and C004
        ' are exempt from that check.
        TestDb.Run(dm, "INSERT INTO ZALMETEC_GRIDOPCIONES (ZALMETEC_CODGRID, ZALMETEC_CODOPCION, ZALMETEC_NOMBRE, ZALMETEC_ORDEN, ZALMETEC_CAMPOSOBLIGATORIOS, ZALMETEC_CAMPOSOBLIGATORIOSMENSAJE) " &
             "VALUES ('PEDIDOS', 'SERVIR', 'Servir', 1, 'NOTAS;', 'Falta la nota')",
             "INSERT INTO ZALMETEC_GRIDEXCEPCIONES (ZALMETEC_CAMPOEXCEPCION, ZALMETEC_CODOPCION, ZALMETEC_IDGRIDEXCEPCIONES, ZALMETEC_MENSAJEEXCEPCION, ZALMETEC_VALORESEXCEPCION) " &
             "VALUES ('CLIENTE', 'SERVIR', 1, '', 'C003;C004')")
        Dim grid = ShowGrid()
        Dim v = Screen(grid)
        SelectOnly(v, 0, 1)
        ' Order 1 has no notes and is not exempt, so it is refused.
        Assert.Equal("Falta la nota", Assert.Throws(Of Exception)(Sub() grid.CanExecProc("SERVIR")).Message)
        SelectOnly(v, 1, 1)
        ' Order 2 has notes ('urgente') and passes.
        grid.CanExecProc("SERVIR")
        SelectOnly(v, 2, 1)
        ' Order 3 has no notes but its client C003 is exempt, so it passes.
        grid.CanExecProc("SERVIR")
        ' Order 3 is excepted, order 1 is not: together they are refused.
        SelectOnly(v, 0, 1)
        v.Rows(2).Selected = True
        Assert.Equal("Falta la nota", Assert.Throws(Of Exception)(Sub() grid.CanExecProc("SERVIR")).Message)
    End Sub

    <Fact>
    Public Sub DevExpressGrid_ShowsHeaderRows_EditableWhereUpdatable_TotalsPerSearch()
        ' Order 0 puts IMPORTE before the other header fields, as the asserted field list shows.
        TestDb.Run(dm, "UPDATE ZALMETEC_GRIDCAMPOS SET ZALMETEC_ORDEN = 0 WHERE ZALMETEC_CAMPO = 'IMPORTE'")
        Dim grid As New Zalmetec_GridConfigurableDEVEXPRESS With {.Dock = DockStyle.Fill}
        host.Controls.Add(grid)
        host.Show()
        Dim fields As String = Nothing
        Dim said = WithModals(AddressOf Accept, Sub()
                                                    grid.Initialize("PEDIDOS", dm, ef)
                                                    grid.setDragDrop(True, New List(Of String) From {"IDPED"})
                                                    fields = grid.getHeaderFieldsSTR()
                                                    grid.doSearch("SELECT " & fields & " FROM PEDCAB", "")
                                                    ' The second search keeps only orders 1 and 2. The
                                                    ' total must come from this search: 100.50 + 20.25 =
                                                    ' 120.75.
                                                    grid.doSearch("SELECT " & fields & " FROM PEDCAB WHERE IDPED < 3", "")
                                                    Pump()
                                                End Sub)
        Assert.Empty(said)
        Assert.Equal("IMPORTE,IDPED,CLIENTE,ESTADO,NOTAS", fields)
        Assert.Equal({1, 2}, Enumerable.Range(0, grid.GW.RowCount).Select(Function(i) grid.GW.GetRowCellValue(i, "IDPED")).ToArray())
        Assert.Equal(120.75, grid.LiTotals.Single().VALUE)
        ' IDPED is not updatable, so its column is the only one without AllowEdit.
        Assert.Equal({True, False, True, True, True}, grid.GW.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Select(Function(c) c.OptionsColumn.AllowEdit).ToArray())
        ' Two searches over several rows leave the view one drag handler, not one per row and search.
        Dim mouseDown = GetType(DevExpress.XtraGrid.Views.Grid.GridView).GetField("MouseDownEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The view's private MouseDown delegate is read through reflection. It must hold exactly
        ' one handler.
        Assert.Single(CType(mouseDown.GetValue(grid.GW), [Delegate]).GetInvocationList())
    End Sub

End Class
