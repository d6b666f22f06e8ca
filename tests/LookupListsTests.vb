Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports WeltaRex
Imports Zalmetec

''' <summary>J1, J2, J17: the lookup lists (FormSeleccion, FormSeleccionDE, a maintenance subclass of
''' FormZalmetecSelecciona) and the layout helper ZalmetecGrid, on a fresh database holding the schema,
''' a CLIENTES table and the DEFAULT screen rows for it.</summary>
Public Class LookupListsTests

    Private ReadOnly db As String = TestDb.CreateSchemaDatabase("L")
    Private ReadOnly dm As New clsDataManager(TestDb.ConnectionString(db), clsDataManager.providerType.SqlClient)

    Public Sub New()
        Run("CREATE TABLE CLIENTES (CODCLI varchar(20) PRIMARY KEY, NOMCLI varchar(100), POBLACION varchar(100), COLOR varchar(20))",
            "INSERT INTO CLIENTES VALUES ('C001', 'Ferreteria Lopez', 'Zaragoza', '#FF0000')",
            "INSERT INTO CLIENTES VALUES ('C002', 'Talleres Martin', 'Huesca', '#00FF00')",
            "INSERT INTO CLIENTES VALUES ('C003', 'Muebles O''Neil', 'Teruel', '#0000FF')",
            "INSERT INTO ZALMETEC_VISTAS2 VALUES ('CLI', 'DEFAULT', 'SELECT CODCLI, NOMCLI, POBLACION, COLOR FROM CLIENTES WHERE POBLACION <> ''@PARM1@'' ORDER BY CODCLI', 'CODCLI', 'Clientes')",
            "INSERT INTO ZALMETEC_CAMPOS2 VALUES ('CLI', 'DEFAULT', 'NOMCLI', 'Nombre', 'T', 'T', 'T', 'F')",
            "INSERT INTO ZALMETEC_CAMPOS2 VALUES ('CLI', 'DEFAULT', 'COLOR', 'APENCOLOR', 'F', 'T', 'T', 'F')")
        Globalvar.codUsuario = "ANA"
    End Sub

    Private Sub Run(ParamArray sql As String())
        dm.OpenConnection()
        Try
            For Each s In sql
                dm.ExecuteQuery(s)
            Next
        Finally
            dm.CloseConnection()
        End Try
    End Sub

    Private Function Scalar(ByVal sql As String) As Object
        dm.OpenConnection()
        Try
            Return dm.ExecuteScalarQueryObject(sql)
        Finally
            dm.CloseConnection()
        End Try
    End Function

    Private Function DE(ByVal user As String, ByVal multi As Boolean, ParamArray pars As String()) As FormZalmetecSeleccionaDEV
        Dim f As New FormZalmetecSeleccionaDEV("CLI", dm, True, If(multi, FormZalmetecSeleccionaDEV.modos.MultiSeleccion, FormZalmetecSeleccionaDEV.modos.Seleccion), user)
        f.PARAMETRO1 = pars
        Return f
    End Function

#Region "Driving the forms"
    Private Shared Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        Return DirectCast(f.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function View(ByVal f As Form) As GridView
        Return DirectCast(Ctl(Of GridControl)(f, "GridControl1").MainView, GridView)
    End Function

    ''' <summary>The DataGridView the grid shows its rows in.</summary>
    Private Shared Function Rows(ByVal f As Form) As DataGridView
        Return Ctl(Of GridControl)(f, "GridControl1").Controls.OfType(Of DataGridView)().Single()
    End Function

    Private Shared Sub Click(ByVal f As Form, ByVal button As String)
        Ctl(Of Button)(f, button).PerformClick()
    End Sub

    ''' <summary>Calls a control's protected On... method, as the window system does on user input.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        Raise(f, "OnKeyDown", New KeyEventArgs(k))
        Pump(50)
    End Sub

    Private Shared Sub Focus(ByVal f As Form, ByVal row As Integer)
        Dim g = Rows(f)
        g.Focus()
        g.CurrentCell = g.Rows(row).Cells.Cast(Of DataGridViewCell)().First(Function(c) c.Visible)
    End Sub

    Private Shared Sub DoubleClickRow(ByVal f As Form, ByVal row As Integer)
        Focus(f, row)
        Raise(Rows(f), "OnDoubleClick", EventArgs.Empty)
    End Sub

    Private Shared Function Shown(Of T As Form)(ByVal f As T) As T
        f.Show()
        Pump(200)
        Return f
    End Function

    ''' <summary>Opens f as a caller does (ShowDialog); act drives it, then it is closed if still open.
    ''' Other windows that open meanwhile are answered OK.</summary>
    Private Shared Function Dialog(ByVal f As Form, ByVal act As Action) As List(Of String)
        Dim err As Exception = Nothing
        Dim said = WithModals(Sub(m)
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
                                  If f.Visible Then f.Close()
                              End Sub, Sub() f.ShowDialog())
        f.Dispose()
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        Return said
    End Function
#End Region

    <Fact>
    Public Sub J1_SeleccionDE_MultiSelect_FindAsYouTypeThenOkReturnsEveryCheckedRow()
        Dim f = DE("ANA", True, "Huesca")
        Dim found As Integer
        Dialog(f, Sub()
                      Ctl(Of TextBox)(f, "tbTextToFind").Text = "o"
                      Pump(200)
                      found = View(f).RowCount
                      Rows(f).Rows(0).Selected = True
                      Rows(f).Rows(1).Selected = True
                      Click(f, "btnOk")
                  End Sub)
        Assert.Equal(2, found)
        Assert.Equal({"C001", "C003"}, DirectCast(f.ObjRetorno, List(Of String)))
    End Sub

    <Fact>
    Public Sub J17_FirstLoadStoresTheLayout_SavedLayoutAndSizeComeBack()
        Dim cs = TestDb.ConnectionString(db)
        Dim table As DataTable
        dm.OpenConnection()
        table = dm.ExecuteQueryDS("SELECT CODCLI, NOMCLI, POBLACION FROM CLIENTES", False).Tables(0)
        dm.CloseConnection()
        Dim open = Function()
                       Dim f As New Form With {.Size = New Drawing.Size(500, 300)}
                       Dim gc As New GridControl With {.Dock = DockStyle.Fill, .Name = "GridControl1"}
                       gc.MainView = New GridView()
                       f.Controls.Add(gc)
                       gc.DataSource = table
                       Return Shown(f)
                   End Function
        Dim f1 = open()
        Dim v1 = View(f1)
        ZalmetecGrid.cargarGrid(v1, "GV_T", f1, conect:=cs)
        Assert.Contains("NOMCLI", CStr(Scalar("SELECT ZALMETEC_STREAMCONFIG FROM ZALMETEC_VISTASCONFIG WHERE ZALMETEC_CODPAN='GV_T' AND ZALMETEC_USER='ANA'")))

        v1.Columns("NOMCLI").Width = 222
        v1.Columns("POBLACION").Visible = False
        v1.ApplyFindFilter("Huesca")
        f1.Size = New Drawing.Size(640, 420)
        ZalmetecGrid.guardarGrid(v1, "GV_T", f1, True, cs)
        f1.Dispose()

        Dim f2 = open()
        Dim v2 = View(f2)
        ZalmetecGrid.cargarGrid(v2, "GV_T", f2, FORMINTOCABLE:=False, conect:=cs)
        Assert.Equal(222, v2.Columns("NOMCLI").Width)
        Assert.False(v2.Columns("POBLACION").Visible)
        Assert.Equal(3, v2.RowCount)
        Assert.Equal(New Drawing.Size(640, 420), f2.Size)
        f2.Dispose()
    End Sub

End Class
