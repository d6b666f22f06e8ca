Imports NPOI.HSSF.UserModel
Imports WeltaRex

''' <summary>The stored report viewer, the exports to Excel and clsTools.</summary>
Public Class ReportsExcelTests

    Private Shared Function TempFile(ByVal ext As String) As String
        ' A new GUID in the name keeps repeated runs from sharing a file.
        Return Path.Combine(Path.GetTempPath(), "wrx-" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' ---- FormZalmetecViewReport ----

    ''' <summary>A database with report 7 (two parameters, read from the entity's CODCLI and ANYO) and report 8 (none counted).</summary>
    Private Shared Function ReportDb() As String
        ' Report 7 counts two parameters, read from the entity's CODCLI and ANYO. Report 8 counts
        ' none but still has a parameter row, so the viewer is checked to go by the count.
        ' MOSTRARPARAMETROS 'NO' and 'SI' are what ShowParameterPrompts is checked against.
        Dim db = CreateSchemaDatabase()
        Dim dm As New Zalmetec.clsDataManager(ConnectionString(db), Zalmetec.clsDataManager.providerType.SqlClient)
        dm.OpenConnection()
        dm.ExecuteQuery("INSERT INTO ZALMETEC_REPORTS (ZALMETEC_IDREPORT, ZALMETEC_DESCREPORT, ZALMETEC_NUMPARAMETROS, ZALMETEC_REPORTSERVER, ZALMETEC_REPORTURL, ZALMETEC_MOSTRARPARAMETROS) " &
                        "VALUES (7, 'Ventas por cliente', 2, 'http://informes/ReportServer', '/Ventas/PorCliente', 'NO')")
        dm.ExecuteQuery("INSERT INTO ZALMETEC_REPORTSPARAMETROS VALUES (1, 7, 'Cliente', 1, 'CODCLI')")
        dm.ExecuteQuery("INSERT INTO ZALMETEC_REPORTSPARAMETROS VALUES (2, 7, 'Anyo', 2, 'ANYO')")
        dm.ExecuteQuery("INSERT INTO ZALMETEC_REPORTS (ZALMETEC_IDREPORT, ZALMETEC_DESCREPORT, ZALMETEC_NUMPARAMETROS, ZALMETEC_REPORTSERVER, ZALMETEC_REPORTURL, ZALMETEC_MOSTRARPARAMETROS) " &
                        "VALUES (8, 'Clientes', 0, 'http://informes/ReportServer', '/Ventas/Clientes', 'SI')")
        dm.ExecuteQuery("INSERT INTO ZALMETEC_REPORTSPARAMETROS VALUES (3, 8, 'Cliente', 1, 'CODCLI')")
        dm.CloseConnection()
        Return db
    End Function

    ''' <summary>
    ''' An anonymous object whose properties the viewer reads by the names stored with each
    ''' parameter. It is typed Object so other shapes can be passed the same way.
    ''' </summary>
    Private Shared ReadOnly Cliente As Object = New With {.CODCLI = "C001", .ANYO = 2024}

    ''' <summary>Opens the viewer as the host does; returns the texts of the messages it shows meanwhile.</summary>
    Private Shared Function Open(ByVal f As FormZalmetecViewReport) As List(Of String)
        ' The viewer loads while being shown; every message it raises is accepted, and the texts
        ' are returned for the assert.
        Return UiTest.WithModals(AddressOf UiTest.Accept, Sub()
                                                              f.Show()
                                                              UiTest.Pump(300)
                                                          End Sub)
    End Function

    Private Shared Function ViewerText(ByVal f As FormZalmetecViewReport) As String
        ' The tests search this child control's text for lines such as "Cliente = C001".
        Return f.RPV1.Controls("ReportText").Text
    End Function

    <Fact>
    Public Sub ViewReport_ShowsServerPathAndTheEntitysParameterValues()
        Using f As New FormZalmetecViewReport(ConnectionString(ReportDb()), 7, Cliente)
            Assert.Empty(Open(f))
            Assert.Equal("Ventas por cliente", f.Text)
            Assert.Equal("http://informes/ReportServer", f.RPV1.ServerReport.ReportServerUrl.ToString())
            Assert.Equal("/Ventas/PorCliente", f.RPV1.ServerReport.ReportPath)
            Assert.Contains("Cliente = C001", ViewerText(f))
            Assert.Contains("Anyo = 2024", ViewerText(f))
            ' 'NO' in MOSTRARPARAMETROS hides the prompts, while report 8's 'SI' shows them.
            Assert.False(f.RPV1.ShowParameterPrompts)
        End Using
        ' Built as the designer builds it, with no report yet: its viewer is there.
        Using f As New FormZalmetecViewReport()
            Assert.NotNull(f.RPV1)
        End Using
    End Sub

    <Fact>
    Public Sub ViewReport_MissingIdIsReported()
        Using f As New FormZalmetecViewReport(ConnectionString(ReportDb()), 99, Cliente)
            ' An unknown id gives exactly one message and leaves the report path unset.
            Assert.Contains("No se encuentra el report", Assert.Single(Open(f)))
            Assert.Null(f.RPV1.ServerReport.ReportPath)
        End Using
    End Sub

    <Fact>
    Public Sub PrintDirectly_PrintsFromTheConstructorWithoutError()
        Dim f As FormZalmetecViewReport = Nothing
        ' With the fourth argument True the work runs inside the constructor, so the modal watcher
        ' wraps construction itself; the form is expected to stay hidden.
        Dim said = UiTest.WithModals(AddressOf UiTest.Accept, Sub() f = New FormZalmetecViewReport(ConnectionString(ReportDb()), 7, Cliente, True))
        Using f
            Assert.Empty(said)
            Assert.False(f.Visible)
            Assert.Equal("/Ventas/PorCliente", f.RPV1.ServerReport.ReportPath)
            Assert.Contains("Anyo = 2024", ViewerText(f))
        End Using
    End Sub

    <Fact>
    Public Sub ViewReport_NoParametersCounted_SendsNoneAndShowsPrompts()
        Using f As New FormZalmetecViewReport(ConnectionString(ReportDb()), 8, New Object())
            Assert.Empty(Open(f))
            ' A count of 0 sends no parameters, even though report 8 has a parameter row.
            Assert.Contains("Parameters: (none)", ViewerText(f))
            Assert.True(f.RPV1.ShowParameterPrompts)
        End Using
    End Sub

    <Fact>
    Public Sub ViewReport_EntityWithoutTheNamedProperty_IsReportedAndSetsNoParameter()
        ' The entity has no ANYO. The test expects one error message and no parameter lines at
        ' all, not even the Cliente one that could be read.
        Using f As New FormZalmetecViewReport(ConnectionString(ReportDb()), 7, New With {.CODCLI = "C001"})
            Assert.Contains("Error generando report", Assert.Single(Open(f)))
            Assert.DoesNotContain("Cliente = C001", ViewerText(f))
        End Using
    End Sub

    ' ---- clsDataManager.DatasetToExcel ----

    <Fact>
    Public Sub DatasetToExcel_WritesHeaderAndRowsToXls()
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE CLIENTES (CODCLI varchar(20) NOT NULL PRIMARY KEY, NOMCLI varchar(100) NULL, SALDO decimal(18,2) NULL, ALTA datetime NULL)")
        dm.ExecuteQuery("INSERT INTO CLIENTES VALUES ('C001', 'Ferreteria Lopez', 12.5, NULL)")
        dm.ExecuteQuery("INSERT INTO CLIENTES VALUES ('C002', NULL, 3, NULL)")
        ' The date goes in as a parameter, so the stored value does not depend on how the server
        ' parses a date literal.
        Dim alta = dm.GetCommand("UPDATE CLIENTES SET ALTA = @alta WHERE CODCLI = @cod")
        alta.Parameters.Add(New SqlClient.SqlParameter("@alta", New DateTime(2025, 2, 28, 17, 45, 0)))
        alta.Parameters.Add(New SqlClient.SqlParameter("@cod", "C001"))
        alta.ExecuteNonQuery()
        Dim file = TempFile(".xls")
        dm.DatasetToExcel(dm.ExecuteQueryDS("SELECT CODCLI, NOMCLI, SALDO, ALTA FROM CLIENTES ORDER BY CODCLI"), file, False)

        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim sheet = New HSSFWorkbook(fs).GetSheetAt(0)
            ' Only the first three cells are joined, since the date cell's text depends on its
            ' format; C002's null name shows as nothing between the bars.
            Dim rowText = Function(r As Integer) String.Join("|", sheet.GetRow(r).Cells.Take(3).Select(Function(c) c.ToString()))
            ' LastRowNum is zero-based, so 2 means a header row plus two data rows.
            Assert.Equal(2, sheet.LastRowNum)
            Assert.Equal("CODCLI|NOMCLI|SALDO", rowText(0))
            Assert.Equal("C001|Ferreteria Lopez|12.5", rowText(1))
            Assert.Equal("C002||3", rowText(2))
            ' The date goes in as Excel keeps one: a number with a date format.
            Dim cells = sheet.GetRow(1).Cells
            Assert.Equal({NPOI.SS.UserModel.CellType.String, NPOI.SS.UserModel.CellType.String, NPOI.SS.UserModel.CellType.Numeric, NPOI.SS.UserModel.CellType.Numeric}, cells.Select(Function(c) c.CellType).ToArray())
            Assert.True(NPOI.SS.UserModel.DateUtil.IsCellDateFormatted(cells(3)))
            Assert.Equal(Of Date?)(New Date(2025, 2, 28, 17, 45, 0), cells(3).DateCellValue)
        End Using
        IO.File.Delete(file)
    End Sub

    ' ---- clsExcel.createExcelFromGrid ----

    ''' <summary>Answers Mono's save dialog with the given file (typed as the file name, then Save) and a question with No.</summary>
    Private Shared Function SaveAsThenNo(ByVal file As String) As Action(Of Windows.Forms.Form)
        Return Sub(f)
                   ' A window with an editable combo box is treated as the save dialog; any other
                   ' window is answered No.
                   Dim all = f.Controls.Cast(Of Windows.Forms.Control)()
                   Dim name = all.OfType(Of Windows.Forms.ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown)
                   If name Is Nothing Then
                       f.DialogResult = Windows.Forms.DialogResult.No
                   Else
                       name.Text = file
                       all.OfType(Of Windows.Forms.Button)().First(Function(b) b.Text = "Save").PerformClick()
                   End If
               End Sub
    End Function

    <Fact>
    Public Sub CreateExcelFromGrid_WritesHeaderAndRowsWithDecimalPoints()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' es-ES writes decimals with a comma, so the 1234.56 checked below shows that the export
        ' writes numbers with a point whatever the culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Dim file = TempFile(".xml")
        Try
            Using host As New Windows.Forms.Form(), grid As New Xceed.Grid.GridControl()
                host.Controls.Add(grid)
                grid.Columns.Add(New Xceed.Grid.Column("CODCLI", GetType(String)))
                grid.Columns.Add(New Xceed.Grid.Column("SALDO", GetType(Decimal)))
                For Each v In {Tuple.Create("C001", 1234.56D), Tuple.Create("C002", 7.5D)}
                    Dim r = grid.DataRows.AddNew()
                    r.Cells("CODCLI").Value = v.Item1
                    r.Cells("SALDO").Value = v.Item2
                    ' Each new row is committed with EndEdit before the next AddNew.
                    r.EndEdit()
                Next
                host.Show()
                Dim said = UiTest.WithModals(SaveAsThenNo(file), Sub() Call New clsExcel().createExcelFromGrid(grid))
                Assert.Contains("Exportación finalizada con éxito", said.Last())
            End Using
            Dim ns As Xml.Linq.XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
            Dim rows = Xml.Linq.XDocument.Load(file).Descendants(ns + "Row").
                Select(Function(r) String.Join("|", r.Elements(ns + "Cell").Select(Function(c) c.Value))).ToList()
            Assert.Equal({"CODCLI|SALDO", "C001|1234.56", "C002|7.5"}, rows)
            ' No second file named with a trailing 2 is expected beside the chosen one.
            Assert.False(IO.File.Exists(file & "2"))
        Finally
            ' The culture is restored in Finally so it does not leak into later tests on this
            ' thread.
            Threading.Thread.CurrentThread.CurrentCulture = culture
            IO.File.Delete(file)
        End Try
    End Sub

    ' ---- clsTools (its file helpers' own test is in ToolsTests) ----

    <Fact>
    Public Sub FileHelpers_AFailureIsShownAndTheCallerCarriesOn()
        Dim t As New clsTools()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "wrx-" & Guid.NewGuid().ToString("N"))
        ' Starting at -1 shows that the call itself returned 0 for a folder that does not exist.
        Dim count As Integer = -1
        Dim said = UiTest.WithModals(AddressOf UiTest.Accept, Sub() count = t.Files_CuentaArchivos(dir))
        Assert.Equal(0, count)
        ' The failure is shown as one message starting with the method's name, and the call still
        ' returns normally.
        Assert.StartsWith("Error en Files_CuentaArchivos", Assert.Single(said))
    End Sub

End Class
