Imports Zalmetec

''' <summary>
''' The rules of clsDataManager that a host calls and no job test reaches: the DCount, DMax and DLookUp
''' helpers, and commands joining a transaction.
''' </summary>
Public Class SqlServerTests

    Private Shared Function NewTable() As clsDataManager
        Dim dm = NewDataManager()
        dm.ExecuteQuery("CREATE TABLE ITEMS(ID int NOT NULL PRIMARY KEY, NAME varchar(50) NULL, PRICE decimal(18, 2) NULL, ACTIVE bit NULL)")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,PRICE,ACTIVE) values(1,'uno',12.5,1)")
        dm.ExecuteQuery("insert into ITEMS(ID,NAME,PRICE,ACTIVE) values(2,'dos',3,0)")
        Return dm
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
    End Sub

End Class
