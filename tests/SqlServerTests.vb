Imports System.Data.SqlClient
Imports Zalmetec
Imports WeltaRex.v10ZalmetecModel

''' <summary>Issue 3: the project's data access (clsDataManager over SqlClient, LINQ to SQL) on the SQL Server stand-in.</summary>
Public Class SqlServerTests

    Private Shared Function NewTable() As clsDataManager
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE [dbo].[ITEMS]([ID] [int] NOT NULL, [NAME] [varchar](50) NULL, [SINCE] [datetime] NULL, " &
                        "[PRICE] [decimal](18, 2) NULL, [ACTIVE] [bit] NULL, " &
                        "CONSTRAINT [PK_ITEMS] PRIMARY KEY CLUSTERED ([ID] ASC) WITH (PAD_INDEX = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]) ON [PRIMARY]")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,SINCE,PRICE,ACTIVE) values(1,'uno','2024-03-01 10:30:00',12.5,1)")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,SINCE,PRICE,ACTIVE) values(2,'dos',getdate(),3,0)")
        Return dm
    End Function

    ' ---- statements and their row counts ----

    <Fact>
    Public Sub InsertUpdateDelete_ReturnTrueRowCounts()
        Dim dm = NewTable()
        Assert.Equal(2, dm.ExecuteQuery("insert into ITEMS(ID,NAME) values(3,'tres') insert into ITEMS(ID,NAME) values(4,'cuatro')"))
        Assert.Equal(4, dm.ExecuteQuery("update ITEMS set ACTIVE=1"))
        Assert.Equal(1, dm.ExecuteQuery("update dbo.ITEMS set NAME='x' where ID=3"))
        Assert.Equal(2, dm.ExecuteQuery("delete from ITEMS where ID>2"))
        Assert.Equal(0, dm.ExecuteQuery("delete from ITEMS where ID=99"))
    End Sub

    ' ---- reading back ----

    <Fact>
    Public Sub ExecuteQueryDS_GivesDeclaredTypes()
        Dim t = NewTable().ExecuteQueryDS("select * from ITEMS order by ID").Tables(0)
        Assert.Equal({GetType(Integer), GetType(String), GetType(DateTime), GetType(Decimal), GetType(Boolean)},
                     t.Columns.Cast(Of DataColumn).Select(Function(c) c.DataType).ToArray())
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(New DateTime(2024, 3, 1, 10, 30, 0), t.Rows(0)("SINCE"))
        Assert.Equal(12.5D, CDec(t.Rows(0)("PRICE")))
        Assert.Equal(True, t.Rows(0)("ACTIVE"))
        Assert.Equal(Date.Today, CDate(t.Rows(1)("SINCE")).Date)
    End Sub

    <Fact>
    Public Sub ExecuteQueryDR_ReadsRowsInOrder()
        Dim dm = NewTable()
        Dim names As New List(Of String)
        Using r = dm.ExecuteQueryDR("select NAME from ITEMS order by ID desc")
            While r.Read()
                names.Add(r.GetString(0))
            End While
        End Using
        Assert.Equal({"dos", "uno"}, names.ToArray())
    End Sub

    <Fact>
    Public Sub ScalarQueries_ReturnIntegerStringAndObject()
        Dim dm = NewTable()
        Assert.Equal(2, dm.ExecuteScalarQuery("select count(*) from ITEMS"))
        Assert.Equal("uno", dm.ExecuteScalarQueryStr("select NAME from ITEMS where ID=1"))
        Assert.Null(dm.ExecuteScalarQueryStr("select NAME from ITEMS where ID=9"))
        Assert.Equal(12.5D, CDec(dm.ExecuteScalarQueryObject("select PRICE from ITEMS where NAME='UNO'")))
        Assert.Equal(DBNull.Value, dm.ExecuteScalarQueryObject("select max(PRICE) from ITEMS where ID>5"))
    End Sub

    <Fact>
    Public Sub DCountDMaxDLookUp()
        Dim dm = NewTable()
        Assert.Equal(2, dm.DCount("*", "ITEMS"))
        Assert.Equal(1, dm.DCount("ID", "ITEMS", "ACTIVE=1"))
        Assert.IsType(Of Decimal)(dm.DMax("PRICE", "ITEMS"))
        Assert.Equal(12.5D, CDec(dm.DMax("PRICE", "ITEMS")))
        Assert.Equal(2, dm.DMax("ID", "ITEMS", "NAME like 'd%'"))
        Assert.Equal("dos", dm.DLookUp("NAME", "ITEMS", "ID=2"))
        Assert.Equal("", dm.DLookUp("NAME", "ITEMS", "ID=7"))
    End Sub

    ' ---- transactions and errors ----

    <Fact>
    Public Sub RolledBackTransaction_LeavesNoRow()
        Dim dm = NewTable()
        dm.BeginTransaction()
        Assert.Equal(1, dm.ExecuteQuery("insert into ITEMS(ID,NAME) values(5,'cinco')", True))
        Assert.Equal(3, dm.ExecuteScalarQuery("select count(*) from ITEMS", True))
        dm.Rollback()
        Assert.Equal(0, dm.ExecuteScalarQuery("select count(*) from ITEMS where ID=5"))
        dm.BeginTransaction()
        dm.ExecuteQuery("insert into ITEMS(ID,NAME) values(6,'seis')", True)
        dm.CommitTransaction()
        Assert.Equal(1, dm.ExecuteScalarQuery("select count(*) from ITEMS where ID=6"))
    End Sub

    <Fact>
    Public Sub MissingTable_RaisesSqlExceptionNamingIt()
        Dim dm = NewDataManager()
        Dim ex = Assert.Throws(Of SqlException)(Sub() dm.ExecuteQueryDS("select * from NO_SUCH_TABLE"))
        Assert.Contains("NO_SUCH_TABLE", ex.Message)
        Assert.Equal(208, ex.Number)
    End Sub

    ' ---- the T-SQL the project writes by hand (notes/data.md §3) ----

    <Fact>
    Public Sub LicenceDatabase_CreatedThroughMasterAndReadByThreePartNames()
        Dim dm = NewDataManager()
        Dim lic = "L" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Assert.Equal(0, dm.ExecuteScalarQuery("select count(name) from master.dbo.sysdatabases where name = '" & lic & "'"))
        dm.ExecuteQuery(" use master  create database " & lic)
        Assert.Equal(1, dm.ExecuteScalarQuery("select count(name) from master.dbo.sysdatabases where name = '" & lic & "'"))
        dm.ExecuteQuery("use " & lic.ToLower() & " CREATE TABLE [dbo].[CONEXIONES]([FECHA] [datetime] NOT NULL, [NUMSERIE] [varchar](50) NOT NULL, " &
                        "CONSTRAINT [PK_CONEXIONES] PRIMARY KEY CLUSTERED ([NUMSERIE] ASC) WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, " &
                        "IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]) ON [PRIMARY]")
        Dim other = NewDataManager()
        other.ExecuteQuery("insert into " & lic & ".dbo.CONEXIONES(FECHA,NUMSERIE) values(getdate(),'123450')")
        other.ExecuteQuery("insert into " & lic & ".dbo.CONEXIONES(FECHA,NUMSERIE) values('2999-01-01','123451')")
        Assert.Equal("123450", other.ExecuteScalarQueryStr("select NUMSERIE from " & lic.ToLower() & ".dbo.CONEXIONES where NUMSERIE like '12345%' order by NUMSERIE"))
        Assert.Equal(1, other.ExecuteQuery("delete from " & lic & ".dbo.CONEXIONES where DATEDIFF(DAY,FECHA,GETDATE())<0 and NUMSERIE like '1234%'"))
    End Sub

    <Fact>
    Public Sub LeftOuterJoin_AndSpColumns()
        Dim dm = NewTable()
        dm.ExecuteQuery("create table TYPES(ID int identity(1,1) not null primary key, NAME varchar(20) not null, KIND nvarchar(10) null)")
        dm.ExecuteQuery("insert into TYPES(NAME,KIND) values('UNO','A') insert into TYPES(NAME,KIND) values('X','B')")
        Assert.Equal(2, dm.DMax("ID", "TYPES"))
        Dim t = dm.ExecuteQueryDS("select a.ID, b.KIND from ITEMS a left outer join TYPES b on a.NAME=b.NAME order by a.ID").Tables(0)
        Assert.Equal("A", t.Rows(0)("KIND"))
        Assert.Equal(DBNull.Value, t.Rows(1)("KIND"))
        Dim cols = New WeltaRex.Services.cDBCamposService(dm.pConnectionString).getInfoFromTable("ITEMS")
        Assert.Equal({"ID", "NAME", "SINCE", "PRICE", "ACTIVE"}, cols.Select(Function(c) c.ColName).ToArray())
        Assert.Equal({"int", "varchar", "datetime", "decimal", "bit"}, cols.Select(Function(c) c.TypeName).ToArray())
        Assert.Equal({4, 12, 11, 3, -7}, cols.Select(Function(c) CInt(c.DataType)).ToArray())
        Assert.Equal("int identity", New WeltaRex.Services.cDBCamposService(dm.pConnectionString).getInfoFromTable("TYPES")(0).TypeName)
    End Sub

    ' ---- LINQ to SQL (FormZalmetecViewReport's queries) ----

    <Fact>
    Public Sub LinqToSql_ReadsReportAndItsParameters()
        Dim db = CreateSchemaDatabase()
        Dim dm = NewManager(db)
        dm.ExecuteQuery("insert into ZALMETEC_REPORTS(ZALMETEC_IDREPORT,ZALMETEC_DESCREPORT,ZALMETEC_NUMPARAMETROS,ZALMETEC_REPORTSERVER,ZALMETEC_REPORTURL,ZALMETEC_MOSTRARPARAMETROS) " &
                        "values(7,'Albaran',1,'http://srv/ReportServer','/Ventas/Albaran','NO')")
        dm.ExecuteQuery("insert into ZALMETEC_REPORTSPARAMETROS values(1,7,'IdAlbaran',1,'ID')")
        Dim dc As New WeltaRex.ReportClassesDataContext(dm.pConnectionString)
        Dim rep = (From item In dc.ZALMETEC_REPORTs Where item.ZALMETEC_IDREPORT.Equals(7) Select item).FirstOrDefault()
        Assert.Equal("Albaran", rep.ZALMETEC_DESCREPORT)
        Assert.Equal(1, rep.ZALMETEC_NUMPARAMETROS)
        Assert.Equal("IdAlbaran", rep.ZALMETEC_REPORTSPARAMETROs.Single().ZALMETEC_NOMPARAMETRO)
        Assert.Null((From item In dc.ZALMETEC_REPORTs Where item.ZALMETEC_IDREPORT.Equals(8) Select item).FirstOrDefault())
    End Sub

    ' ---- Entity Framework 6 (the document-link forms' queries and changes, MARS on) ----

    <Fact>
    Public Sub EntityFramework_CountMaxInsertUpdateDelete()
        Dim db = CreateSchemaDatabase()
        Dim ctx = New WeltaRex.DataLib.cUnitOfWork(True, EntityConnectionString(db)).Context
        ctx.AddToZALMETEC_VINCULTIP(ZALMETEC_VINCULTIP.CreateZALMETEC_VINCULTIP("CLIENTES", "docs", "Factura"))
        Assert.Equal(0, ctx.ZALMETEC_VINCULDET.Count())
        For id = 1 To 2
            Dim d = ZALMETEC_VINCULDET.CreateZALMETEC_VINCULDET("C1", id, "CLIENTES", "Factura")
            d.ZALMETEC_FECHAALTA = Date.Today : d.ZALMETEC_NOMBREARCHIVO = "/f" & id
            ctx.AddToZALMETEC_VINCULDET(d)
        Next
        Assert.Equal(3, ctx.SaveChanges())

        Dim ctx2 = New WeltaRex.DataLib.cUnitOfWork(True, EntityConnectionString(db)).Context
        Assert.Equal(2, ctx2.ZALMETEC_VINCULDET.Count())
        Assert.Equal(2, ctx2.ZALMETEC_VINCULDET.Select(Function(cc) cc.ZALMETEC_ID).Max())
        Dim tipos = (From p In ctx2.ZALMETEC_VINCULTIP Where p.ZALMETEC_MANTENIMIENTO = "CLIENTES" Select New With {.CODIGO = p.ZALMETEC_TIPOARCHIVO, .DESC = p.ZALMETEC_TIPOARCHIVO}).ToList()
        Assert.Equal("Factura", tipos.Single().DESC)
        Assert.Null((From p In ctx2.ZALMETEC_VINCULTIP Where p.ZALMETEC_TIPOARCHIVO = "Factura" Select p.ZALMETEC_CODTIPO).FirstOrDefault())
        Dim det = ctx2.ZALMETEC_VINCULDET.Where(Function(x) x.ZALMETEC_ID = 2).First()
        Assert.Equal(Date.Today, det.ZALMETEC_FECHAALTA.Value)
        det.ZALMETEC_ONLINE = "T"
        Assert.Equal(1, ctx2.SaveChanges())
        ctx2.DeleteObject(ctx2.ZALMETEC_VINCULDET.First(Function(x) x.ZALMETEC_ID = 1))
        Assert.Equal(1, ctx2.SaveChanges())

        ' A row deleted behind EF's back: the UPDATE counts 0 rows and EF says so.
        NewManager(db).ExecuteQuery("delete from ZALMETEC_VINCULDET")
        det.ZALMETEC_ONLINE = "F"
        Assert.Throws(Of System.Data.Entity.Core.OptimisticConcurrencyException)(Function() ctx2.SaveChanges())
    End Sub

    <Fact>
    Public Sub EntityFramework_StoreConnection_RunsTheFormsRawSql()
        Dim db = CreateSchemaDatabase()
        Dim dm = NewManager(db)
        dm.ExecuteQuery("insert into ZALMETEC_VINCULCAB(ZALMETEC_MANTENIMIENTO) values('CLIENTES')")
        dm.ExecuteQuery("insert into ZALMETEC_VINCULDET(ZALMETEC_ID,ZALMETEC_CLAVE,ZALMETEC_MANTENIMIENTO,ZALMETEC_NOMBREARCHIVO,ZALMETEC_TIPOARCHIVO) values(1,'C1','CLIENTES','/a','Factura')")
        Dim ec As New System.Data.Entity.Core.EntityClient.EntityConnection(EntityConnectionString(db))
        Dim ctx As New WeltaRex.v10ZalmetecModel.v10ZalmetecEntities(ec)
        Dim con = DirectCast(ec.StoreConnection, SqlConnection)
        Dim ds As New DataSet()
        Call New SqlDataAdapter("select ZALMETEC_ID,ZALMETEC_NOMBREARCHIVO ,ZALMETEC_TIPOARCHIVO,ZALMETEC_DESCRIPCION,ZALMETEC_USER,ZALMETEC_FECHAALTA  from zalmetec_vinculdet a " &
                                "left outer join zalmetec_vinculcab b on a.zalmetec_mantenimiento=b.zalmetec_mantenimiento where a.ZALMETEC_MANTENIMIENTO='CLIENTES' and a.ZALMETEC_CLAVE='C1' " &
                                "order by ZALMETEC_TIPOARCHIVO,ZALMETEC_NOMBREARCHIVO", con).Fill(ds)
        Assert.Equal(1, ds.Tables(0).Rows(0)(0))
        Assert.Equal("CLIENTES", ctx.ZALMETEC_VINCULCAB.First().ZALMETEC_MANTENIMIENTO)
    End Sub

    Private Shared Function NewManager(ByVal db As String) As clsDataManager
        Dim dm As New clsDataManager(ConnectionString(db), clsDataManager.providerType.SqlClient)
        dm.OpenConnection()
        Return dm
    End Function

End Class
