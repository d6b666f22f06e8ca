Imports System.Windows.Forms
Imports WeltaRex
Imports Zalmetec

''' <summary>
''' Licence administration. clsLicencia can't be created under Mono: its
''' constructor ends at WindowsIdentity.User, and all its reads and writes go through OleDb. So the forms get the
''' licence object a host has here, Nothing, as the example gives them. The product-prefix check is the first step
''' that reads the object: for it the dialogs get a clsLicencia made without its constructor, carrying only the
''' product id. Nothing here computes an activation code or writes a licence row.
''' </summary>
Public Class LicenceTests

    Private Const Serial23 As String = "12345000000000099010000"

    ' The constructor runs its first part on the host's connection, which creates ZALMETEC_LIC and its three
    ' tables, empty. Then WindowsIdentity.User stops it. It has built no OleDb connection by then.
    <Fact>
    Public Sub NewLicencia_CreatesTheLicenceDatabase_ThenStopsAtTheWindowsSid()
        Dim master As New clsDataManager(TestDb.ConnectionString("master"), clsDataManager.providerType.SqlClient)
        master.OpenConnection()
        If master.ExecuteScalarQuery("select count(name) from master.dbo.sysdatabases where name = 'ZALMETEC_LIC'") > 0 Then
            master.ExecuteQuery("DROP DATABASE ZALMETEC_LIC")
        End If
        master.CloseConnection()
        Dim cs = TestDb.ConnectionString(TestDb.CreateDatabase("LIC"))
        Dim dm As New clsDataManager(cs, clsDataManager.providerType.SqlClient)

        Assert.Throws(Of NotImplementedException)(Function() New clsLicencia(dm, "12345", "Demo", cs))

        Dim licDb As New clsDataManager(TestDb.ConnectionString("ZALMETEC_LIC"), clsDataManager.providerType.SqlClient)
        licDb.OpenConnection()
        For Each t In {"ZALMETEC_PRODUCTOSCLIENTE", "ZALMETEC_PRODUCTOUSUARIO", "ZALMETEC_CONEXIONES"}
            Assert.Equal(0, licDb.ExecuteScalarQuery("select count(*) from " & t))
        Next
        licDb.CloseConnection()
    End Sub

    ' Both grids get their columns and stay empty (the fill routines swallow the missing licence object); each
    ' button opens the dialog it names; the row buttons do nothing with no row.
    <Fact>
    Public Sub Registra_OpensWithItsColumns_AndItsButtonsOpenTheirDialogs()
        Dim dm As New clsDataManager(TestDb.ConnectionString("master"), clsDataManager.providerType.SqlClient)
        Dim f As New FormLicRegistra(dm, Nothing)
        Dim opened As New List(Of Form)
        Dim errs = HostErrors(
            Sub()
                f.Show()
                UiTest.Pump()
                Assert.Equal({"ZALMETEC_NUMSERIE", "ZALMETEC_USUARIO", "ZALMETEC_DESCPRODUCTO"}, f.GRID.Columns.Select(Function(c) c.FieldName))
                Assert.Equal({False, True, True}, f.GRID.Columns.Select(Function(c) c.Visible))
                Assert.Equal("ZALMETEC_DESCPRODUCTO", f.GRID.GroupTemplates(0).GroupBy)
                Assert.Equal({"Num.Serie", "Producto", "Fecha Act.", "Nº. Lic."}, f.GRIDP.Columns.Select(Function(c) c.Title))
                Assert.Empty(f.GRID.DataRows)
                Assert.Empty(f.GRIDP.DataRows)

                Dim answer As Action(Of Form) = Sub(m)
                                                    opened.Add(m)
                                                    UiTest.Accept(m)
                                                End Sub
                UiTest.WithModals(answer, Sub() f.BTADDUSU.PerformClick())
                UiTest.WithModals(answer, Sub() f.BTADDPROD.PerformClick())
                Assert.Empty(UiTest.WithModals(answer,
                    Sub()
                        f.BTDELUSU.PerformClick()
                        f.BTDELPROD.PerformClick()
                        f.TBREACT.PerformClick()
                        f.BTCAMBIONS.PerformClick()
                    End Sub))
            End Sub)
        f.Close()
        f.Dispose()

        Assert.Equal({GetType(FormLicUsuarioProd), GetType(FormLicRegProducto)}, opened.Select(Function(m) m.GetType()))
        For Each m In opened
            m.Dispose()
        Next
        ' Each dialog's Load is the first to call the licence object.
        Assert.Equal(2, errs.OfType(Of NullReferenceException).Count)
    End Sub

    ' The sessions grid gets its columns, grouped by user, and stays empty.
    <Fact>
    Public Sub Conexiones_OpensWithItsColumnsGroupedByUser()
        Dim f As New FormLicConexiones(Nothing, Nothing)
        f.Show()
        UiTest.Pump()
        Assert.Equal({"ZALMETEC_USUARIO", "ZALMETEC_NUMSERIE", "ZALMETEC_NOMPROD", "ZALMETEC_FECHAULTACTIVIDAD", "ZALMETEC_IDCONEXION"},
                     f.GRID.Columns.Select(Function(c) c.FieldName))
        Assert.Equal("ZALMETEC_USUARIO", f.GRID.GroupTemplates(0).GroupBy)
        Assert.Empty(f.GRID.DataRows)
        Assert.Empty(UiTest.WithModals(AddressOf UiTest.Accept, Sub() f.ToolStripButton2.PerformClick()))
        f.Close()
        f.Dispose()
    End Sub

    ' A serial that is short, not numeric, or of another product is refused, and the dialog stays open. Any step
    ' past the check would meet the licence object and throw out of the click, so the refusal comes first.
    <Fact>
    Public Sub RegistrationDialogs_RefuseAWrongSerialBeforeAnythingElseRuns()
        Dim wrong = "Número de serie incorrecto."
        Dim otherProduct = "Número de serie incorrecto. (Producto Erroneo)"
        HostErrors(
            Sub()
                Dim p As New FormLicRegProducto(Nothing, Nothing)
                Assert.Equal({wrong, wrong}, Refusals(p, p.TBNUMSERIE, p.BTOK, "1234500000", "1234500000000009901000X"))
                Dim p2 As New FormLicRegProducto(Nothing, ProductOnly("12345"))
                Assert.Equal({otherProduct}, Refusals(p2, p2.TBNUMSERIE, p2.BTOK, "99999000000000099010000"))

                Dim c As New FormLicRegCambiaNS(Nothing, Nothing, Serial23)
                Assert.Equal({wrong}, Refusals(c, c.TBNUMSERIE, c.BTOK, "12345"))
                Dim c2 As New FormLicRegCambiaNS(Nothing, ProductOnly("12345"), Serial23)
                Assert.Equal({otherProduct}, Refusals(c2, c2.TBNUMSERIE, c2.BTOK, "99999000000000099010000"))
            End Sub)
    End Sub

    ''' <summary>Shows the dialog, types each serial and presses OK; returns the message box texts, one per serial.</summary>
    Private Function Refusals(ByVal f As Form, ByVal serie As TextBox, ByVal ok As Button, ByVal ParamArray serials As String()) As String()
        Dim said As New List(Of String)
        f.Show()
        UiTest.Pump()
        For Each s In serials
            serie.Text = s
            said.AddRange(UiTest.WithModals(AddressOf UiTest.Accept, Sub() ok.PerformClick()))
            Assert.False(f.IsDisposed)
        Next
        f.Close()
        f.Dispose()
        Return said.Select(Function(t) t.Substring(t.IndexOf(": ") + 2)).ToArray()
    End Function

    ''' <summary>
    ''' A clsLicencia that carries only the product id a host gives it: its constructor can't run here (see
    ''' above), so the object is made without it. Everything else in it is empty.
    ''' </summary>
    Private Function ProductOnly(ByVal idproducto As String) As clsLicencia
        Dim lic = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(clsLicencia)), clsLicencia)
        lic.idproducto = idproducto
        Return lic
    End Function

    ''' <summary>
    ''' Runs action with a handler for what a form's own code lets through (as a host has one); returns what it got.
    ''' A dialog's Load meets the missing licence object. Without a handler Mono would close every form.
    ''' </summary>
    Private Function HostErrors(ByVal action As Action) As List(Of Exception)
        Dim seen As New List(Of Exception)
        Dim h As Threading.ThreadExceptionEventHandler = Sub(s, e) seen.Add(e.Exception)
        AddHandler Application.ThreadException, h
        Try
            action()
        Finally
            RemoveHandler Application.ThreadException, h
        End Try
        Return seen
    End Function

End Class
