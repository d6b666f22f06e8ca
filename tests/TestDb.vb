' Test helper: connection strings and fresh databases on the SQL Server stand-in (stubs/SqlServer),
' which listens on 127.0.0.1 at the port in WELTAREX_SQL_PORT (14330 when unset).
Imports System.Data.Entity.Core.Objects.DataClasses
Imports System.Threading
Imports Zalmetec

Public Module TestDb

    Private counter As Integer

    ''' <summary>The stand-in's port: WELTAREX_SQL_PORT, or 14330.</summary>
    Public ReadOnly Property Port As Integer
        Get
            Dim s = Environment.GetEnvironmentVariable("WELTAREX_SQL_PORT")
            Dim p As Integer
            If Integer.TryParse(s, p) Then Return p
            Return 14330
        End Get
    End Property

    ''' <summary>A plain SqlClient connection string for database <paramref name="db"/>.</summary>
    Public Function ConnectionString(ByVal db As String) As String
        Return "Data Source=127.0.0.1," & Port & ";Initial Catalog=" & db & ";User ID=sa;Password=x;"
    End Function

    ''' <summary>The Entity Framework connection string the code builds around a plain one.</summary>
    Public Function EntityConnectionString(ByVal db As String) As String
        Return "metadata=res://*/Model.ZalmetecToolsV6.csdl|res://*/Model.ZalmetecToolsV6.ssdl|res://*/Model.ZalmetecToolsV6.msl;" &
               "provider=System.Data.SqlClient;provider connection string=""" & ConnectionString(db) &
               "MultipleActiveResultSets=True;App=EntityFramework"""
    End Function

    ''' <summary>Creates a new, empty database with a unique name (CREATE DATABASE through master) and returns its name.</summary>
    Public Function CreateDatabase(Optional ByVal prefix As String = "T") As String
        Dim name = prefix & "_" & DateTime.Now.ToString("HHmmss") & "_" & Diagnostics.Process.GetCurrentProcess().Id & "_" & Interlocked.Increment(counter)
        Dim master As New clsDataManager(ConnectionString("master"), clsDataManager.providerType.SqlClient)
        master.OpenConnection()
        Try
            master.ExecuteQuery("CREATE DATABASE " & name)
        Finally
            master.CloseConnection()
        End Try
        Return name
    End Function

    ''' <summary>A clsDataManager (SqlClient, connection open) on a fresh database.</summary>
    Public Function NewDataManager(Optional ByVal prefix As String = "T") As clsDataManager
        Dim dm As New clsDataManager(ConnectionString(CreateDatabase(prefix)), clsDataManager.providerType.SqlClient)
        dm.OpenConnection()
        Return dm
    End Function

    ''' <summary>Runs src/Schema/WeltaRex.sql (copied next to the tests) in database <paramref name="db"/>.</summary>
    Public Sub LoadSchema(ByVal db As String)
        Dim sql = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WeltaRex.sql"))
        Dim dm As New clsDataManager(ConnectionString(db), clsDataManager.providerType.SqlClient)
        dm.OpenConnection()
        Try
            dm.ExecuteQuery(sql)
        Finally
            dm.CloseConnection()
        End Try
    End Sub

    ''' <summary>A new Entity Framework entity whose required text columns all hold "NO" (for seeding).</summary>
    Public Function Filled(Of T As New)() As T
        Dim e As New T
        For Each p In GetType(T).GetProperties()
            Dim a = CType(Attribute.GetCustomAttribute(p, GetType(EdmScalarPropertyAttribute)), EdmScalarPropertyAttribute)
            If a IsNot Nothing AndAlso Not a.IsNullable AndAlso p.PropertyType Is GetType(String) Then p.SetValue(e, "NO")
        Next
        Return e
    End Function

    ''' <summary>A fresh database with the project's tables; returns its name.</summary>
    Public Function CreateSchemaDatabase(Optional ByVal prefix As String = "S") As String
        Dim db = CreateDatabase(prefix)
        LoadSchema(db)
        Return db
    End Function

    ''' <summary>Runs each statement on dm, with its connection opened for the while.</summary>
    Public Sub Run(ByVal dm As clsDataManager, ParamArray sql As String())
        dm.OpenConnection()
        Try
            For Each s In sql
                dm.ExecuteQuery(s)
            Next
        Finally
            dm.CloseConnection()
        End Try
    End Sub

    ''' <summary>The first value a query on dm returns.</summary>
    Public Function Scalar(ByVal dm As clsDataManager, ByVal sql As String) As Object
        dm.OpenConnection()
        Try
            Return dm.ExecuteScalarQueryObject(sql)
        Finally
            dm.CloseConnection()
        End Try
    End Function

End Module
