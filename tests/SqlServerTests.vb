Imports System.Data.SqlClient
Imports Zalmetec

''' <summary>Issue 3: the project's data access (clsDataManager over SqlClient) on the SQL Server stand-in.</summary>
Public Class SqlServerTests

    Private Shared Function NewTable() As clsDataManager
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE [dbo].[ITEMS]([ID] [int] NOT NULL, [NAME] [varchar](50) NULL, [SINCE] [datetime] NULL, " &
                        "[PRICE] [decimal](18, 2) NULL, [ACTIVE] [bit] NULL, " &
                        "CONSTRAINT [PK_ITEMS] PRIMARY KEY CLUSTERED ([ID] ASC) WITH (PAD_INDEX = OFF, IGNORE_DUP_KEY = OFF) ON [PRIMARY]) ON [PRIMARY]")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,SINCE,PRICE,ACTIVE) values(1,'uno','2024-03-01T10:30:00',12.5,1)")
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

End Class
