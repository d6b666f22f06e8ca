Imports System.Data.Entity.Core.Objects.DataClasses
Imports WeltaRex.DataLib
Imports WeltaRex.Services
Imports WeltaRex.v10ZalmetecModel

''' <summary>The Entity Framework services through cUnitOfWork, on the SQL Server stand-in with
''' src/Schema/WeltaRex.sql loaded into a fresh database for each test.</summary>
Public Class ServicesTests

    ''' <summary>
    ''' Each instance, and so each test, gets its own new database and an Entity Framework
    ''' connection string for it.
    ''' </summary>
    Private ReadOnly ef As String = TestDb.EntityConnectionString(TestDb.CreateSchemaDatabase())

    Private Function Uow() As cUnitOfWork
        ' A new unit of work per call; the tests open a second one to see only what the first has
        ' saved.
        Return New cUnitOfWork(True, ef)
    End Function

    Private Shared Function Pad(ByVal code As String, Optional ByVal n As Integer = 15) As String
        ' Codes are right-aligned to a fixed width, 15 by default and 8 for option codes, so "10"
        ' becomes 13 spaces followed by 10.
        Return code.PadLeft(n)
    End Function

    Private Shared Function Grid(ByVal code As String) As ZALMETEC_GRID
        Dim g = Filled(Of ZALMETEC_GRID)()
        g.ZALMETEC_CODGRID = code
        Return g
    End Function

    Private Shared Function Campo(ByVal code As String, ByVal grid As String, ByVal name As String, ByVal orden As Integer, ByVal header As String) As ZALMETEC_GRIDCAMPOS
        Dim c = Filled(Of ZALMETEC_GRIDCAMPOS)()
        c.ZALMETEC_CODGRIDCAMPOS = code
        c.ZALMETEC_CODGRID = grid
        c.ZALMETEC_CAMPO = name
        c.ZALMETEC_ORDEN = orden
        c.ZALMETEC_ESCABECERA = header
        Return c
    End Function

    Private Sub Config(ByVal u As cUnitOfWork, ByVal id As String, ByVal value As String)
        Dim c = ZALMETEC_CONFIG.CreateZALMETEC_CONFIG(id)
        c.ZALMETEC_DESCCONFIG = value
        u.Context.AddToZALMETEC_CONFIG(c)
    End Sub

    <Fact>
    Public Sub NewCodes_AreHighestPlusOne_Padded()
        Dim seed = Uow()
        ' With both codes padded to the same width, text order agrees with numeric order, so 9
        ' sorts below 10 and the next code expected is 11.
        For Each n In {"9", "10"}
            seed.Context.AddToZALMETEC_GRID(Grid(Pad(n)))
            seed.Context.AddToZALMETEC_GRIDCAMPOS(Campo(Pad(n), Pad("10"), "F" & n, 1, "SI"))
        Next
        Dim op = Filled(Of ZALMETEC_GRIDOPCIONES)()
        op.ZALMETEC_CODOPCION = Pad("7", 8)
        op.ZALMETEC_CODGRID = Pad("10")
        seed.Context.AddToZALMETEC_GRIDOPCIONES(op)
        Dim ex = Filled(Of ZALMETEC_GRIDEXCEPCIONES)()
        ex.ZALMETEC_IDGRIDEXCEPCIONES = 3
        ex.ZALMETEC_CODOPCION = Pad("7", 8)
        seed.Context.AddToZALMETEC_GRIDEXCEPCIONES(ex)
        seed.SaveChanges()

        Dim u = Uow()
        Assert.Equal(Pad("11"), New cGridService(u).getNewCode())
        Assert.Equal(Pad("11"), New cGridCamposService(u).getNewCode())
        ' getByCode is given the bare code, and the asserts expect it to find the padded row.
        Assert.Equal(Pad("10"), New cGridService(u).getByCode("10").ZALMETEC_CODGRID)
        Assert.Equal("F9", New cGridCamposService(u).getByCode("9").ZALMETEC_CAMPO)
        Assert.Equal(Pad("10"), New cGridOpcionesService(u).getByCode("7").ZALMETEC_CODGRID)
        Assert.Equal(3, New cGridExcepcionesService(u).getByCodOpcion(Pad("7", 8)).Single().ZALMETEC_IDGRIDEXCEPCIONES)
        ' Exceptions are found by the padded option code above, but by the bare id "3" here.
        Assert.Equal(Pad("7", 8), New cGridExcepcionesService(u).getByCode("3").ZALMETEC_CODOPCION)
    End Sub

    <Fact>
    Public Sub SecondService_OnSameUnitOfWork_SeesFirstsChanges()
        Dim seed = Uow()
        seed.Context.AddToZALMETEC_GRID(Grid(Pad("1")))
        Config(seed, "ZALMETEC_SMTPSERVER", "old")
        seed.SaveChanges()

        Dim u = Uow()
        Dim first As New cZalmetecConfigService(u)
        first.getByCode("ZALMETEC_SMTPSERVER").ZALMETEC_DESCCONFIG = "new"
        ' The change was never saved, yet a second service on the same unit of work reads "new",
        ' so both see the same tracked entity.
        Assert.Equal("new", New cZalmetecConfigService(u).ZALMETEC_SMTPSERVER())

        Dim campos As New cGridCamposService(u)
        ' Empty codes get new ones on Save. Orders 2, 1 and 0 with flags SI, SI and NO give "A,B":
        ' only header fields, sorted by ZALMETEC_ORDEN.
        campos.Save(Campo("", Pad("1"), "B", 2, "SI"))
        campos.Save(Campo("", Pad("1"), "A", 1, "SI"))
        campos.Save(Campo("", Pad("1"), "X", 0, "NO"))
        Dim grids As New cGridService(u)
        Assert.Equal("A,B", grids.getHeaderFieldsStr(grids.getByCode("1")))
    End Sub

    <Fact>
    Public Sub GetPassword_Throws_WhenRowIsMissing()
        Dim u = Uow()
        Dim s As New cZalmetecConfigService(u)
        ' Without a PASSGRIDCONFIG row getPassword throws, while the port and SSL getters give 0
        ' and False.
        Assert.Throws(Of Exception)(Function() s.getPassword())
        Assert.Equal(0, s.ZALMETEC_SMTPPORT())
        Assert.False(s.ZALMETEC_USESSL())

        Config(u, "PASSGRIDCONFIG", "secret")
        Config(u, "ZALMETEC_SMTPPORT", "2525")
        ' "S" reads as true for SSL and "True" for the error flag. The absent S3_EMAIL_EMPRESA
        ' reads False, and the absent SMTP server reads Nothing.
        Config(u, "ZALMETEC_SMTPUSESSL", "S")
        Config(u, "S3_EMAIL_ERROR", "True")
        u.SaveChanges()
        Dim r As New cZalmetecConfigService(Uow())
        Assert.Equal("secret", r.getPassword())
        Assert.Equal(2525, r.ZALMETEC_SMTPPORT())
        Assert.True(r.ZALMETEC_USESSL())
        Assert.True(r.S3_EMAIL_ERROR())
        Assert.False(r.S3_EMAIL_EMPRESA())
        Assert.Null(r.ZALMETEC_SMTPSERVER())
    End Sub

    <Fact>
    Public Sub Save_InsertsNew_UpdatesTracked()
        Dim s As New cGridCamposService(Uow())
        Dim c = Campo("", "G", "A", 1, "SI")
        Assert.True(WeltaRex.Extensions.Extensions.IsNew(c))
        s.Save(c)
        ' The first Save inserts, assigning the padded code 1 and making IsNew false, so the
        ' second Save updates the same row.
        Assert.False(WeltaRex.Extensions.Extensions.IsNew(c))
        Assert.Equal(Pad("1"), c.ZALMETEC_CODGRIDCAMPOS)
        c.ZALMETEC_NOMBRE = "changed"
        s.Save(c)

        Dim r As New cGridCamposService(Uow())
        ' A separate unit of work finds a single row, carrying the changed name.
        Assert.Equal("changed", r.getAll().Single().ZALMETEC_NOMBRE)
    End Sub

    <Fact>
    Public Sub Delete_OfUntrackedEntity_Throws()
        Dim seed = Uow()
        Config(seed, "K", "v")
        seed.SaveChanges()

        Dim s As New cZalmetecConfigService(Uow())
        ' A newly created entity with an existing key is not tracked, so Delete throws; so does a
        ' detached one, and only after Attach does Delete succeed.
        Assert.Throws(Of Exception)(Sub() s.Delete(ZALMETEC_CONFIG.CreateZALMETEC_CONFIG("K")))
        Dim k = s.getByCode("K")
        s.Detach(k)
        Assert.Throws(Of Exception)(Sub() s.Delete(k))
        s.Attach(k)
        s.Delete(k)
        Assert.Empty(New cZalmetecConfigService(Uow()).getAll())
    End Sub

End Class
