Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports WeltaRex
Imports Zalmetec

''' <summary>The lookup lists (FormSeleccion, FormSeleccionDE, a maintenance subclass of
''' FormZalmetecSelecciona) and the layout helper ZalmetecGrid, on a fresh database holding the schema,
''' a CLIENTES table and the DEFAULT screen rows for it.</summary>
Public Class LookupListsTests

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own
    ''' database, created here with the prefix "L" and then filled by the constructor.
    ''' </summary>
    Private ReadOnly db As String = TestDb.CreateSchemaDatabase("L")
    ''' <summary>
    ''' Every form and every SQL statement in these tests goes through this one data manager, on the
    ''' SqlClient provider, against the database above.
    ''' </summary>
    Private ReadOnly dm As New clsDataManager(TestDb.ConnectionString(db), clsDataManager.providerType.SqlClient)

    Public Sub New()
        ' The DEFAULT query leaves out the town passed as parameter 1. The CAMPOS2 rows caption
        ' NOMCLI "Nombre" and mark COLOR as APENCOLOR, which the row-colour test relies on. C003's
        ' name holds a doubled quote so that it is stored with an apostrophe.
        TestDb.Run(dm, "CREATE TABLE CLIENTES (CODCLI varchar(20) PRIMARY KEY, NOMCLI varchar(100), POBLACION varchar(100), COLOR varchar(20))",
            "INSERT INTO CLIENTES VALUES ('C001', 'Ferreteria Lopez', 'Zaragoza', '#FF0000')",
            "INSERT INTO CLIENTES VALUES ('C002', 'Talleres Martin', 'Huesca', '#00FF00')",
            "INSERT INTO CLIENTES VALUES ('C003', 'Muebles O''Neil', 'Teruel', '#0000FF')",
            "INSERT INTO ZALMETEC_VISTAS2 VALUES ('CLI', 'DEFAULT', 'SELECT CODCLI, NOMCLI, POBLACION, COLOR FROM CLIENTES WHERE POBLACION <> ''@PARM1@'' ORDER BY CODCLI', 'CODCLI', 'Clientes')",
            "INSERT INTO ZALMETEC_CAMPOS2 VALUES ('CLI', 'DEFAULT', 'NOMCLI', 'Nombre', 'T', 'T', 'T', 'F')",
            "INSERT INTO ZALMETEC_CAMPOS2 VALUES ('CLI', 'DEFAULT', 'COLOR', 'APENCOLOR', 'F', 'T', 'T', 'F')")
        ' ANA is the user whose own screen rows and saved layouts the later tests create and
        ' query.
        Globalvar.codUsuario = "ANA"
    End Sub



    Private Function DE(ByVal user As String, ByVal multi As Boolean, ParamArray pars As String()) As FormSeleccionDE
        Return New FormSeleccionDE(dm, "CLI", user, multi, pars)
    End Function

    ''' <summary>A host's maintenance list: the overrides note what they were given.</summary>
    Private Class Mantenimiento
        Inherits FormZalmetecSelecciona
        ''' <summary>
        ''' Each override appends its name and the row's code in call order, so one assert can
        ''' compare the whole sequence.
        ''' </summary>
        Public ReadOnly Calls As New List(Of String)
        Public Sub New(ByVal dm As clsDataManager)
            ' Mantenimiento mode is the one in which the maintenance test expects GRUPOBOTON to be
            ' visible.
            MyBase.New("CLI", dm, False, modos.Mantenimiento, "ANA")
        End Sub
        Public Overrides Sub DoNuevo()
            Calls.Add("nuevo")
        End Sub
        Public Overrides Sub DoEditar(ByVal sender As Object)
            Calls.Add("editar " & sender)
        End Sub
        Public Overrides Sub DoBorra(ByVal sender As Object)
            Calls.Add("borra " & sender)
            ' Unlike the other overrides, this one also removes the row from the grid, so the view
            ' drops from three rows to two.
            deleteSelectedRow()
        End Sub
        Public Overrides Sub DobleClick(ByVal sender As Object)
            Calls.Add("doble " & sender)
        End Sub
    End Class

#Region "Driving the forms"
    Private Shared Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        ' Find searches nested containers too, and Single fails the test if the name is missing or
        ' repeated.
        Return DirectCast(f.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function View(ByVal f As Form) As GridView
        Return DirectCast(Ctl(Of GridControl)(f, "GridControl1").MainView, GridView)
    End Function

    ''' <summary>The DataGridView the grid shows its rows in.</summary>
    Private Shared Function Rows(ByVal f As Form) As DataGridView
        ' The row helpers below act on this inner DataGridView because it is the control that
        ' takes the simulated focus and mouse input.
        Return Ctl(Of GridControl)(f, "GridControl1").Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal button As String)
        ' PerformClick raises Click as a user click would, but it does nothing if the button
        ' cannot be selected, for example when hidden or disabled.
        Ctl(Of Button)(f, button).PerformClick()
    End Sub

    ''' <summary>Calls a control's protected On... method, as the window system does on user input.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        ' The lookup matches the runtime type of e exactly, so e must be the type the On... method
        ' declares (KeyEventArgs, MouseEventArgs).
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        ' The key is raised on the form rather than on the focused control, so this exercises the
        ' form's own KeyDown handling.
        Raise(f, "OnKeyDown", New KeyEventArgs(k))
        Pump(50)
    End Sub

    Private Shared Sub Focus(ByVal f As Form, ByVal row As Integer)
        Dim g = Rows(f)
        g.Focus()
        ' Setting CurrentCell to a hidden cell throws, so the first visible cell of the row is
        ' used.
        g.CurrentCell = g.Rows(row).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
    End Sub

    ''' <summary>Clicks the row's selector check box (-1: the one in the header, all rows).</summary>
    Private Shared Sub CheckBox(ByVal f As Form, ByVal row As Integer)
        Dim g = Rows(f)
        ' Column 0 is taken as the selector column; row -1 gives the header cell. The click lands
        ' at the centre of the cell, where the check box is drawn.
        Dim r = g.GetCellDisplayRectangle(0, row, False)
        Raise(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0))
    End Sub

    Private Shared Sub DoubleClickRow(ByVal f As Form, ByVal row As Integer)
        Focus(f, row)
        ' Focus comes first because the raised event carries no position, so the double click
        ' applies to the current row.
        Raise(Rows(f), "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>Messages the forms showed (answered OK) while opening.</summary>
    Private ReadOnly said As New List(Of String)

    Private Function Shown(Of T As Form)(ByVal f As T) As T
        ' Show is not modal, so the form stays open after this returns; the caller must dispose
        ' it.
        said.AddRange(WithModals(AddressOf Accept, Sub()
                                                       f.Show()
                                                       Pump(200)
                                                   End Sub))
        Return f
    End Function

    ''' <summary>Both lists on screen CLI for a user: the base one (FormSeleccion) and the DEV one (FormSeleccionDE).</summary>
    Private Function Lists(Optional ByVal user As String = "ANA") As IEnumerable(Of Func(Of Form))
        ' Each entry is a factory, so every loop pass works on a new form; the base list gets
        ' Nothing as parameter 1.
        Return {Function() New FormSeleccion(dm, "CLI", Nothing, user), Function() DE(user, False)}
    End Function

    ''' <summary>Opens f as a caller does (ShowDialog); act drives it, then it is closed if still open.
    ''' Other windows that open meanwhile are answered OK (and noted in said).</summary>
    Private Sub Dialog(ByVal f As Form, ByVal act As Action)
        ' An exception from act is caught inside the modal callback and rethrown only after
        ' ShowDialog has returned and the form is disposed.
        Dim err As Exception = Nothing
        said.AddRange(WithModals(Sub(m)
                                  ' Windows other than f, such as message boxes, are answered OK;
                                  ' only f itself is driven by act.
                                  If m IsNot f Then
                                      m.DialogResult = DialogResult.OK
                                      Return
                                  End If
                                  Pump(100)
                                  Try
                                      act()
                                  Catch ex As Exception
                                      err = ex
                                  End Try
                                  ' If act already closed the dialog, for instance by returning a
                                  ' row, nothing more is closed.
                                  If f.Visible Then f.Close()
                              End Sub, Sub() f.ShowDialog()).Skip(1))
        f.Dispose()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub
#End Region

    <Fact>
    Public Sub Seleccion_ParameterAndSearchButtonNarrowTheList_DoubleClickReturnsTheRow()
        ' Zaragoza is excluded by the query, so the list opens with C002 and C003.
        Dim f As New FormSeleccion(dm, "CLI", "Zaragoza", "ANA")
        Dim found As Integer
        Dialog(f, Sub()
                      Ctl(Of TextBox)(f, "tbTextToFind").Text = "o"
                      ' Of those two rows only C003's name holds an o, so one row stays, and
                      ' double-clicking row 0 returns C003.
                      Click(f, "SimpleButton1")
                      found = View(f).RowCount
                      DoubleClickRow(f, 0)
                  End Sub)
        Assert.Equal(1, found)
        Assert.Equal("C003", f.ObjRetorno)
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub SeleccionDE_MultiSelect_FindAsYouTypeThenOkReturnsEveryCheckedRow()
        ' Teruel is excluded, leaving C001 and C002; typing "o" then matches only C001.
        Dim f = DE("ANA", True, "Teruel")
        Dim found As Integer
        Dialog(f, Sub()
                      Dim find = Ctl(Of TextBox)(f, "tbTextToFind")
                      find.Text = "o"
                      Pump(200)
                      found = View(f).RowCount
                      find.Text = ""
                      Pump(200)
                      ' The header is clicked twice (all rows checked, then all unchecked), then
                      ' rows 0 and 1 are checked one at a time, so OK returns C001 and C002 in row
                      ' order.
                      For Each row In {-1, -1, 0, 1}
                          CheckBox(f, row)
                      Next
                      Click(f, "btnOk")
                  End Sub)
        Assert.Equal(1, found)
        Assert.Equal({"C001", "C002"}, DirectCast(f.ObjRetorno, List(Of String)))
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub Maintenance_ButtonsAndDoubleClickCallTheHostsOverridesWithTheRowsCode()
        Dim f = Shown(New Mantenimiento(dm))
        Assert.True(Ctl(Of Control)(f, "GRUPOBOTON").Visible)
        Click(f, "btnNuevo")
        Focus(f, 1)
        Click(f, "btnEdit")
        Click(f, "btnDelete")
        DoubleClickRow(f, 1)
        ' Row 1 is C002 when Edit and Delete are pressed. Once DoBorra removes it, row 1 becomes
        ' C003, which the double click reports, and two rows remain.
        Assert.Equal({"nuevo", "editar C002", "borra C002", "doble C003"}, f.Calls)
        Assert.Equal(2, View(f).RowCount)
        f.Dispose()
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub FirstLoadStoresTheLayout_SavedLayoutAndSizeComeBack()
        Dim cs = TestDb.ConnectionString(db)
        Dim table As DataTable
        dm.OpenConnection()
        ' The plain forms in this test have no data manager, so one query fills a table that both
        ' forms below share.
        table = dm.ExecuteQueryDS("SELECT CODCLI, NOMCLI, POBLACION FROM CLIENTES", False).Tables(0)
        dm.CloseConnection()
        Dim open = Function()
                       ' A bare form holding only GridControl1 tests ZalmetecGrid apart from the
                       ' list forms. Its 500x300 size differs from the size saved later.
                       Dim f As New Form With {.Size = New Drawing.Size(500, 300)}
                       Dim gc As New GridControl With {.Dock = DockStyle.Fill, .Name = "GridControl1"}
                       gc.MainView = New GridView()
                       f.Controls.Add(gc)
                       gc.DataSource = table
                       Return Shown(f)
                   End Function
        Dim f1 = open()
        Dim v1 = View(f1)
        ' No layout is stored yet for GV_T and ANA, and the assert expects cargarGrid to write one
        ' whose stream names NOMCLI.
        ZalmetecGrid.cargarGrid(v1, "GV_T", f1, conect:=cs)
        Assert.Contains("NOMCLI", CStr(TestDb.Scalar(dm, "SELECT ZALMETEC_STREAMCONFIG FROM ZALMETEC_VISTASCONFIG WHERE ZALMETEC_CODPAN='GV_T' AND ZALMETEC_USER='ANA'")))

        v1.Columns("NOMCLI").Width = 222
        v1.Columns("POBLACION").Visible = False
        ' The find filter leaves one row showing; the second form's three rows show that the
        ' filter is not part of the stored layout.
        v1.ApplyFindFilter("Huesca")
        f1.Size = New Drawing.Size(640, 420)
        ZalmetecGrid.guardarGrid(v1, "GV_T", f1, True, cs)
        f1.Dispose()

        Dim f2 = open()
        Dim v2 = View(f2)
        ' The second form is expected to get back the width of 222, the hidden POBLACION column
        ' and the 640x420 size.
        ZalmetecGrid.cargarGrid(v2, "GV_T", f2, FORMINTOCABLE:=False, conect:=cs)
        Assert.Equal(222, v2.Columns("NOMCLI").Width)
        Assert.False(v2.Columns("POBLACION").Visible)
        Assert.Equal(3, v2.RowCount)
        Assert.Equal(New Drawing.Size(640, 420), f2.Size)
        f2.Dispose()
    End Sub

    <Fact>
    Public Sub UsersOwnRows_WinOverDefault()
        ' ANA's own CLI row skips C001, keys on NOMCLI and captions it "Cliente". LUIS has no row,
        ' so he gets DEFAULT's three clients and the caption "Nombre".
        TestDb.Run(dm, "INSERT INTO ZALMETEC_VISTAS2 VALUES ('CLI', 'ANA', 'SELECT CODCLI, NOMCLI FROM CLIENTES WHERE CODCLI <> ''C001''', 'NOMCLI', 'Mis clientes')",
            "INSERT INTO ZALMETEC_CAMPOS2 VALUES ('CLI', 'ANA', 'NOMCLI', 'Cliente', 'T', 'T', 'T', 'F')")
        ' Zip pairs each list kind for ANA with the same kind for LUIS, so both form types go
        ' through the same checks.
        For Each pair In Lists("ANA").Zip(Lists("LUIS"), Function(a, b) {a, b})
            Dim ana = Shown(pair(0)()), luis = Shown(pair(1)())
            Assert.Equal({2, 3}, {View(ana).RowCount, View(luis).RowCount})
            Assert.Equal({"Cliente", "Nombre"}, {View(ana).Columns("NOMCLI").Caption, View(luis).Columns("NOMCLI").Caption})
            DoubleClickRow(ana, 0)
            DoubleClickRow(luis, 0)
            ' ANA's key column is NOMCLI, so her double click returns a client name, while
            ' DEFAULT's key returns a code. ObjRetorno is called late-bound through CObj.
            Assert.Equal({"Talleres Martin", "C001"}, {CObj(ana).ObjRetorno, CObj(luis).ObjRetorno})
            ' Only the DEV list is expected to take its title from the row's description column.
            If TypeOf ana Is FormZalmetecSeleccionaDEV Then Assert.Equal({"Mis clientes", "Clientes"}, {ana.Text, luis.Text})
            ana.Dispose()
            luis.Dispose()
        Next
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub Dev_ParametersGoInQuoted()
        ' Both placeholders sit inside quotes, and parameter 1 contains an apostrophe. The test
        ' expects the query still to run, matching C003 by name and C002 by town.
        TestDb.Run(dm, "INSERT INTO ZALMETEC_VISTAS2 VALUES ('CLIQ', 'DEFAULT', 'SELECT CODCLI FROM CLIENTES WHERE NOMCLI = ''@PARM1@'' OR POBLACION = ''@PARM2@'' ORDER BY CODCLI', 'CODCLI', '')")
        Dim f = Shown(New FormSeleccionDE(dm, "CLIQ", "ANA", False, "Muebles O'Neil", "Huesca"))
        Assert.Empty(said)
        ' ORDER BY CODCLI fixes the order as C002, then C003.
        Assert.Equal({"C002", "C003"}, Enumerable.Range(0, 2).Select(Function(i) View(f).GetRowCellValue(i, "CODCLI")))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Keys_F5Reloads_EnterInTheBoxSearches_EnterOnARowReturnsIt()
        For Each open In Lists()
            ' The first pass inserts C004, so deleting it first lets each pass start with three
            ' clients.
            TestDb.Run(dm, "DELETE FROM CLIENTES WHERE CODCLI = 'C004'")
            Dim f = Shown(open())
            ' C004 is added after the form has loaded, so only a reload can show it; F5 is
            ' expected to take the count from three to four.
            TestDb.Run(dm, "INSERT INTO CLIENTES VALUES ('C004', 'Otro', 'Jaca', '#FFFFFF')")
            Key(f, Keys.F5)
            Assert.Equal(4, View(f).RowCount)
            Dim find = Ctl(Of TextBox)(f, "tbTextToFind")
            find.Text = "jaca"
            find.Focus()
            ' The search box has focus, so Enter is expected to search. Lower-case "jaca" still
            ' finds the one row in town Jaca.
            Key(f, Keys.Enter)
            Assert.Equal(1, View(f).RowCount)
            Focus(f, 0)
            ' With a grid row focused, Enter returns that row's code and hides the form.
            Key(f, Keys.Enter)
            Assert.Equal("C004", CObj(f).ObjRetorno)
            Assert.False(f.Visible)
            f.Dispose()
        Next
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub Layout_ClosingSavesIt_NextOpeningRestoresIt_ResetDeletesIt()
        ' Only ANA's CLI layouts with a window width of 700 are counted, so a match comes from
        ' this pass's resize.
        Dim stored = Function() TestDb.Scalar(dm, "SELECT COUNT(*) FROM ZALMETEC_VISTASCONFIG WHERE ZALMETEC_CODPAN='CLI' AND ZALMETEC_USER='ANA' AND ZALMETEC_WINANCHO=700")
        For Each open In Lists()
            Dim f = Shown(open())
            f.Size = New Drawing.Size(700, 450)
            View(f).Columns("NOMCLI").Width = 210
            ' Closing is what saves the layout. A new form of the same kind then reads back the
            ' size and the column width.
            f.Close()
            Assert.Equal(1, stored())
            f = Shown(open())
            Assert.Equal(New Drawing.Size(700, 450), f.Size)
            Assert.Equal(210, View(f).Columns("NOMCLI").Width)
            ' The reset's confirmation is answered Yes. The form is expected to close and the
            ' layout table to empty, so the next pass also starts with nothing stored.
            WithModals(Sub(m) m.DialogResult = DialogResult.Yes, Sub() Click(f, "btnReset"))
            Assert.False(f.Visible)
            Assert.Equal(0, TestDb.Scalar(dm, "SELECT COUNT(*) FROM ZALMETEC_VISTASCONFIG"))
            f.Dispose()
        Next
        Assert.Empty(said)
    End Sub

    <Fact>
    Public Sub ExcelButton_WritesExportXlsInTheChosenFolder_FilterButtonFilters()
        For Each open In Lists()
            ' A new folder per pass, deleted at the end, so the export.xls found can only come
            ' from this click.
            Dim dir = Path.Combine(Path.GetTempPath(), "wrx-lookup-" & Guid.NewGuid().ToString("N"))
            Directory.CreateDirectory(dir)
            Dim f = Shown(open())
            WithModals(Sub(m)
                           ' When the window has a private field named owner, its value is taken
                           ' as the FolderBrowserDialog and given the folder; every window is then
                           ' answered OK.
                           Dim owner = m.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                           If owner IsNot Nothing Then DirectCast(owner.GetValue(m), FolderBrowserDialog).SelectedPath = dir
                           m.DialogResult = DialogResult.OK
                       End Sub, Sub() Click(f, "btExcel"))
            Assert.True(New FileInfo(Path.Combine(dir, "export.xls")).Length > 0)
            WithModals(Sub(m)
                           ' The filter window is expected to list the codes in a CheckedListBox;
                           ' unticking C002 leaves two of three rows.
                           Dim list = m.Controls.OfType(Of CheckedListBox)().Single()
                           list.SetItemChecked(list.Items.IndexOf("C002"), False)
                           m.DialogResult = DialogResult.OK
                       End Sub, Sub() Click(f, "btnFiltra"))
            Assert.Equal(2, View(f).RowCount)
            f.Dispose()
            Directory.Delete(dir, True)
        Next
    End Sub

    <Fact>
    Public Sub ApencolorColumn_ColoursTheRows_HeaderMenuTogglesTheFooter()
        For Each open In Lists()
            Dim f = Shown(open())
            Dim g = Rows(f)
            Dim back As New Dictionary(Of Integer, Integer)
            ' Refresh repaints now, and painting raises CellFormatting, so this records each row's
            ' back colour.
            AddHandler g.CellFormatting, Sub(o, e) back(e.RowIndex) = e.CellStyle.BackColor.ToArgb()
            g.Refresh()
            ' These are the COLOR values of C001 to C003 with full alpha, since CAMPOS2 marks
            ' COLOR as APENCOLOR.
            Assert.Equal({&HFFFF0000, &HFF00FF00, &HFF0000FF}, {back(0), back(1), back(2)})

            Dim menu As DevExpress.Utils.Menu.DXSubMenuItem = Nothing
            AddHandler View(f).PopupMenuShowing, Sub(o, e) menu = e.Menu
            Dim header = g.GetCellDisplayRectangle(0, -1, False)
            ' A right-button release over the column header is expected to open the view's header
            ' menu, which the handler above captures.
            Raise(g, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, header.X + 5, header.Y + 5, 0))
            Dim item = menu.Items.Single(Function(i) i.Caption = "Mostrar pie")
            ' The menu item's PerformClick is not public, so it is called by reflection; "Mostrar
            ' pie" should switch the footer on.
            item.GetType().GetMethod("PerformClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(item, Nothing)
            Assert.True(View(f).OptionsView.ShowFooter)
            f.Dispose()
        Next
    End Sub

End Class
