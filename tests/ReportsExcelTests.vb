Imports NPOI.HSSF.UserModel
Imports WeltaRex

''' <summary>J16 (stored report viewer), J18 (exports to Excel).</summary>
Public Class ReportsExcelTests

    Private Shared Function TempFile(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "wrx-" & Guid.NewGuid().ToString("N") & ext)
    End Function

    ' ---- J18: clsDataManager.DatasetToExcel ----

    <Fact>
    Public Sub DatasetToExcel_WritesHeaderAndRowsToXls()
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE CLIENTES (CODCLI varchar(20) NOT NULL PRIMARY KEY, NOMCLI varchar(100) NULL, SALDO decimal(18,2) NULL)")
        dm.ExecuteQuery("INSERT INTO CLIENTES VALUES ('C001', 'Ferreteria Lopez', 12.5)")
        dm.ExecuteQuery("INSERT INTO CLIENTES VALUES ('C002', NULL, 3)")
        Dim file = TempFile(".xls")
        dm.DatasetToExcel(dm.ExecuteQueryDS("SELECT CODCLI, NOMCLI, SALDO FROM CLIENTES ORDER BY CODCLI"), file, False)

        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim sheet = New HSSFWorkbook(fs).GetSheetAt(0)
            Dim rowText = Function(r As Integer) String.Join("|", sheet.GetRow(r).Cells.Select(Function(c) c.ToString()))
            Assert.Equal(2, sheet.LastRowNum)
            Assert.Equal("CODCLI|NOMCLI|SALDO", rowText(0))
            Assert.Equal("C001|Ferreteria Lopez|12.5", rowText(1))
            Assert.Equal("C002||3", rowText(2))
        End Using
        IO.File.Delete(file)
    End Sub

End Class
