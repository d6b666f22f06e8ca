Imports Zalmetec

''' <summary>
''' The rules of clsDataManager that a host calls and no other test reaches: the DCount, DMax and DLookUp
''' helpers, commands joining a transaction, and the identity an adapter's save reports.
''' </summary>
Public Class SqlServerTests

    Private Shared Function NewTable() As clsDataManager
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE ITEMS(ID int NOT NULL PRIMARY KEY, NAME varchar(50) NULL, PRICE decimal(18, 2) NULL, ACTIVE bit NULL)")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,PRICE,ACTIVE) values(1,'uno',12.5,1)")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,PRICE,ACTIVE) values(2,'dos',3,0)")
        Return dm
    End Function

    ''' <summary>An adapter of dm whose insert command takes the named columns as parameters.</summary>
    Private Shared Function InsertingAdapter(ByVal dm As clsDataManager, ByVal sql As String, ParamArray columns As String()) As Common.DbDataAdapter
        Dim da = dm.GetDataAdapter()
        da.InsertCommand = dm.GetCommand(sql)
        For Each c In columns
            da.InsertCommand.Parameters.Add(New SqlClient.SqlParameter With {.ParameterName = "@" & c, .SourceColumn = c})
        Next
        Return da
    End Function

    <Fact>
    Public Sub DCountDMaxDLookUp()
        Dim dm = NewTable()
        Assert.Equal(2, dm.DCount("*", "ITEMS"))
        Assert.Equal(1, dm.DCount("ID", "ITEMS", "ACTIVE=1"))
        Assert.Equal(12.5D, CDec(dm.DMax("PRICE", "ITEMS")))
        Assert.Equal(2, dm.DMax("ID", "ITEMS", "NAME like 'd%'"))
        Assert.Equal(DBNull.Value, dm.DMax("ID", "ITEMS", "ID>5"))
        Assert.Equal("dos", dm.DLookUp("NAME", "ITEMS", "ID=2"))
        Assert.Equal("", dm.DLookUp("NAME", "ITEMS", "ID=7"))
    End Sub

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
        ' Adapter commands join the transaction the caller hands in, not the finished one above.
        Dim da = InsertingAdapter(dm, "insert into ITEMS(ID,NAME) values(@ID,@NAME)", "ID", "NAME")
        Dim dt As New DataTable()
        dt.Columns.Add("ID", GetType(Integer))
        dt.Columns.Add("NAME", GetType(String))
        dt.Rows.Add(7, "siete")
        Dim tran = dm.GetCommand("").Connection.BeginTransaction()
        dm.SetCommandsTransactions(tran, da)
        da.Update(dt)
        tran.Rollback()
        Assert.Equal(0, dm.ExecuteScalarQuery("select count(*) from ITEMS where ID=7"))
    End Sub

    <Fact>
    Public Sub AdapterSave_ReportsItsOwnIdentity_NotAnotherSessions()
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE NOTES(ID int IDENTITY(1,1) NOT NULL PRIMARY KEY, TXT varchar(20) NULL)")
        Dim other As New clsDataManager(dm.pConnectionString, clsDataManager.providerType.SqlClient)
        Dim da = InsertingAdapter(dm, "insert into NOTES(TXT) values(@TXT)", "TXT")
        Dim dt As New DataTable()
        dt.Columns.Add("TXT", GetType(String))
        dt.Rows.Add("mine")
        ' Another session inserts into the same table right after this one's row went in.
        AddHandler CType(da, SqlClient.SqlDataAdapter).RowUpdated, Sub() TestDb.Run(other, "insert into NOTES(TXT) values('theirs')")
        Dim id As Integer
        dm.ExecuteDataAdapterUpdateCommand(da, dt, "NOTES", id)
        Assert.Equal(1, id)
        Assert.Equal("mine", dm.DLookUp("TXT", "NOTES", "ID=1"))
    End Sub

End Class
