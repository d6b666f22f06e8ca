' Wraps ADO.NET data access in one object that picks SQL Server or OLE DB classes from a stored
' provider value, then runs SQL text or stored procedures over a single shared connection. A
' caller builds it from a configured connection-string name or from an explicit string and
' provider, and calls OpenConnection. The Execute methods then each create a fresh command on that
' connection and, when asked, attach the transaction opened by BeginTransaction. Results come back
' as row counts, scalars, readers, DataSets, output parameters or adapters with generated insert,
' update and delete commands. The D-prefixed helpers build aggregate queries from field, table and
' filter text, CloseConnection ends the sequence, and a DataSet's first table can be exported to
' an Excel workbook.
Imports WeltaRex
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Data


Namespace Global.Zalmetec
''' <summary>
''' An instance carries one open connection in conn and one current transaction in tra, and every
''' Execute method reads both. Calls made on the same instance therefore share that connection and
''' transaction.
''' </summary>
Public Class clsDataManager

    'atributes Propertys
    Private conn As IDbConnection
    ''' <summary>
    ''' Read by CreateConnection each time a connection is built, so changing it after
    ''' OpenConnection does not affect the connection already held in conn.
    ''' </summary>
    Private connectionString As String
    ''' <summary>
    ''' Decides which provider classes every Create method builds. Both constructors set it, and the
    ''' identity lookups after inserts branch on it.
    ''' </summary>
    Private DatabaseProvider As providerType
    ''' <summary>
    ''' Set by BeginTransaction and left in place after CommitTransaction or Rollback. Methods
    ''' called with blnInTra True attach whatever this holds, so they must follow a
    ''' BeginTransaction.
    ''' </summary>
    Private tra As DbTransaction


#Region "properties"

    ''' <summary>
    ''' Builds a new, unopened connection from the current string and provider on every read. It is
    ''' not the connection that OpenConnection stored, so work done on it shares neither that
    ''' connection's state nor its transaction.
    ''' </summary>
    Public ReadOnly Property pConn() As IDbConnection
        Get
            Return CreateConnection()
        End Get
    End Property

    Public Property pConnectionString() As String
        Get
            Return connectionString
        End Get
        Set(ByVal value As String)
            connectionString = value
        End Set
    End Property

    Public Property pDatabaseProvider() As providerType
        Get
            Return DatabaseProvider
        End Get
        Set(ByVal value As providerType)
            DatabaseProvider = value
        End Set
    End Property

    Public ReadOnly Property pTransaction() As DbTransaction
        Get
            Return tra
        End Get
    End Property

#End Region

#Region "constructor classes"

    'clase  
    Public Sub New(ByVal strDatabase As String)
        Try
            ' ConnectionStrings returns Nothing for an unknown name, so reading .ConnectionString
            ' throws. The catch then rethrows a plain Exception that carries only the message, not
            ' the original exception type.
            pConnectionString = System.Configuration.ConfigurationManager.ConnectionStrings(strDatabase).ConnectionString.ToString()
            ' This constructor always selects SqlClient, whatever provider the configured entry
            ' names.
            pDatabaseProvider = providerType.SqlClient
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Public Sub New(ByVal sConn As String, ByVal sType As providerType)
        Try
            pConnectionString = sConn
            pDatabaseProvider = sType
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region

#Region "constructor methods"

    ' Constructors
    Private Function CreateConnection() As IDbConnection
        Dim con As IDbConnection
        ' Only SqlClient and OleDb have a connection class here. Any other value, including
        ' Oracle, ends in the "Invalid provider type" exception.
        Select Case pDatabaseProvider
            Case providerType.SqlClient
                con = New SqlConnection(pConnectionString)
            Case providerType.OleDb
                con = New OleDb.OleDbConnection(pConnectionString)
            Case Else
                Throw New Exception("Invalid provider type")
        End Select
        Return con
    End Function

    Private Function CreateCommand(ByVal provider As providerType) As IDbCommand
        Dim com As IDbCommand
        Select Case pDatabaseProvider
            Case providerType.SqlClient
                com = New SqlCommand
            Case providerType.OleDb
                com = New OleDb.OleDbCommand
            Case Else
                Throw New Exception("Invalid provider type")
        End Select
        Return com
    End Function

    Private Function CreateAdapter(ByVal provider As providerType) As DbDataAdapter
        Dim ad As DbDataAdapter
        ' Adapters come back with no commands set. Callers assign SelectCommand themselves, and
        ' GetDataAdapter lets a command builder supply the other commands.
        Select Case pDatabaseProvider
            Case providerType.SqlClient
                ad = New SqlDataAdapter
            Case providerType.OleDb
                ad = New OleDb.OleDbDataAdapter
            Case Else
                Throw New Exception("Invalid provider type")
        End Select
        Return ad
    End Function

    Private Function CreateParameter(ByVal provider As providerType) As DbParameter
        Dim p As DbParameter
        ' SqlParameter matches procedure arguments by their @ name, while OleDb passes parameters
        ' by position. With OleDb, the order of an inputParams array therefore has to follow the
        ' procedure's argument order.
        Select Case pDatabaseProvider
            Case providerType.SqlClient
                p = New SqlParameter
            Case providerType.OleDb
                p = New OleDb.OleDbParameter
            Case Else
                Throw New Exception("Invalid provider type")
        End Select
        Return p
    End Function

    Private Function CreateCommandBuilder(ByVal provider As providerType) As DbCommandBuilder
        Dim cb As DbCommandBuilder
        ' A builder produced here has no adapter attached. GetCommandBuilder returns it in that
        ' state, so the caller must set DataAdapter before asking it for commands.
        Select Case pDatabaseProvider
            Case providerType.SqlClient
                cb = New SqlCommandBuilder
            Case providerType.OleDb
                cb = New OleDb.OleDbCommandBuilder
            Case Else
                Throw New Exception("Invalid provider type")
        End Select
        Return cb
    End Function

#End Region

#Region "connection methods"

    Public Function OpenConnection() As Boolean
        Try
            ' Each call replaces conn with a brand-new connection, and CloseConnection only closes
            ' the one held last.
            conn = CreateConnection()
            ' Open failures, such as a bad string or an unreachable server, propagate to the
            ' caller. True is returned only after a successful open.
            conn.Open()
            Return True
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    Public Function CloseConnection() As Boolean
        Try
            ' When no connection is held, or when this is called a second time, it does nothing
            ' but return True, because conn is checked here and cleared below.
            If conn IsNot Nothing Then
                If conn.State <> ConnectionState.Closed Then
                    conn.Close()
                End If
                ' Once conn is cleared, later Execute calls get commands with no connection until
                ' OpenConnection runs again.
                conn = Nothing
            End If
            Return True
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute query with no output"

    Public Function ExecuteQuery(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As Integer
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            ' Uses the shared conn, which OpenConnection must already have opened, because
            ' ExecuteNonQuery needs an open connection.
            cmd.Connection = conn
            cmd.CommandText = strSql
            ' With SqlClient, a command on a connection that has a pending transaction must carry
            ' that transaction. After BeginTransaction, a call that leaves blnInTra False fails
            ' instead of running outside the transaction.
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'ejecuta sql
            Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
            ' Counts the rows changed by INSERT, UPDATE or DELETE statements. Other statements
            ' give -1.
            Return rowsAffected
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' Runs an insert and hands the generated key back through intAutoIncrementId. srcTableName is
    ''' only used to name the sequence in the Oracle branch; for example, "ORDERS" gives
    ''' SEQ_ORDERS.currval.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strSql As String, ByVal srcTableName As String, ByRef intAutoIncrementId As Integer, Optional ByVal blnInTra As Boolean = False) As Integer
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'ejecuta sql
            Dim rowsAffected As Integer = cmd.ExecuteNonQuery()

            'ver maxima columna
            If pDatabaseProvider = providerType.SqlClient Then
                ' @@IDENTITY reports the last identity generated on this connection, so another
                ' session's insert into the same table does not change it. CInt converts its
                ' numeric result, and a NULL result cannot be converted.
                intAutoIncrementId = ExecuteScalarQuery("SELECT @@IDENTITY", blnInTra)
            ElseIf pDatabaseProvider = providerType.Oracle Then
                ' currval returns the value this session last drew from the sequence, so it only
                ' works after the insert itself has called NEXTVAL on that sequence.
                intAutoIncrementId = ExecuteScalarQuery("SELECT SEQ_" & srcTableName & ".currval FROM DUAL", blnInTra)
            End If

            Return rowsAffected
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute query with datareader"

    ''' <summary>
    ''' The reader is returned still open on conn, and the caller must close it. Without MARS, a
    ''' SqlConnection allows only one open reader at a time, so no other command can run on conn
    ''' until then.
    ''' </summary>
    Public Function ExecuteQueryDR(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As DbDataReader
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            ' The cast holds because both SqlDataReader and OleDbDataReader derive from
            ' DbDataReader.
            Dim dr As DbDataReader = DirectCast(cmd.ExecuteReader(), DbDataReader)
            Return dr
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute query with dataset"

    ''' <summary>
    ''' Fill opens conn itself when it is closed and closes it again afterwards, so this works even
    ''' without OpenConnection. A transaction, however, needs conn to be open already.
    ''' </summary>
    Public Function ExecuteQueryDS(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As DataSet
        Try
            Dim ds As New DataSet
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            Dim da As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            ' The cast holds because both provider command classes derive from DbCommand.
            da.SelectCommand = DirectCast(cmd, DbCommand)
            ' Each result set the SQL returns becomes its own table, named Table, Table1 and so
            ' on.
            da.Fill(ds)
            Return ds
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' Runs each statement in turn into one DataSet, never inside a transaction. The counter i
    ''' names the tables; for example, a two-statement array fills tabla0 and then tabla1.
    ''' </summary>
    Public Function ExecuteQueryDS(ByVal strSql As String()) As DataSet
        Try
            Dim ds As New DataSet
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            Dim da As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            Dim i As Integer = 0
            For Each s As String In strSql
                ' One command and one adapter are reused, because each Fill finishes reading
                ' before the next statement text is set.
                cmd.CommandText = s
                da.SelectCommand = DirectCast(cmd, DbCommand)
                da.Fill(ds, "tabla" & i)
                i += 1
            Next
            Return ds
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' time is measured in seconds. 0 means no limit, and a negative value makes the CommandTimeout
    ''' setter throw.
    ''' </summary>
    Public Function ExecuteQueryDSTimeout(ByVal strSql As String, ByVal time As Integer, Optional ByVal blnInTra As Boolean = False) As DataSet
        Try
            Dim ds As New DataSet
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.CommandTimeout = time
            cmd.Connection = conn
            cmd.CommandText = strSql

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            Dim da As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            da.SelectCommand = DirectCast(cmd, DbCommand)
            da.Fill(ds)
            Return ds
        Catch firstException As Exception
            ' Unlike the other methods, this one throws a new plain Exception that carries only
            ' the message. Callers therefore see no SqlException or OleDbException from it.
            Throw New Exception(firstException.Message)
        End Try
    End Function

#End Region

#Region "execute query scalar"

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, and CInt converts it. No rows gives
    ''' Nothing, which CInt turns into 0, while a NULL value gives DBNull, which throws. A decimal
    ''' 12.7 becomes 13, and a value beyond the Integer range throws OverflowException.
    ''' </summary>
    Public Function ExecuteScalarQuery(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As Integer
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'ejecuta sql
            Dim v As Integer = CInt(cmd.ExecuteScalar())
            Return v
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    Public Function ExecuteScalarQueryStr(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As String
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql
            If blnInTra Then cmd.Transaction = pTransaction
            ' An empty result gives Nothing, and a numeric result is converted to its text. A NULL
            ' column value arrives as DBNull, which cannot be converted to String and throws.
            Dim s As String = CType(cmd.ExecuteScalar(), String)
            Return s
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    Public Function ExecuteScalarQueryObject(ByVal strSql As String, Optional ByVal blnInTra As Boolean = False) As Object
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandText = strSql

            If blnInTra Then cmd.Transaction = pTransaction

            ' The value is returned unconverted. The caller can therefore tell no rows (Nothing)
            ' apart from a NULL column (DBNull.Value).
            Dim v As Object = cmd.ExecuteScalar()
            Return v
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute stored procedures with no output parameters or inputs"

    Public Function ExecuteSP(ByVal strProcedure As String, Optional ByVal blnInTra As Boolean = False) As Integer
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            ' With CommandType.StoredProcedure, CommandText must hold just the procedure name;
            ' arguments go through Parameters.
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'ejecuta sql
            Dim rowsaffected As Integer = cmd.ExecuteNonQuery()
            Return rowsaffected
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute stored procedures with input parameters and no output"

    Public Function ExecuteSP(ByVal strProcedure As String, ByVal inputParams As DbParameter(), Optional ByVal blnInTra As Boolean = False) As Integer
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'add Parameters to command 
            For Each p As DbParameter In inputParams
                ' The caller's parameter objects are added as they are, and with SqlClient a
                ' parameter can sit in only one command's collection at a time. Clearing the
                ' collection after execution releases them so the same array can be passed to a
                ' later call.
                cmd.Parameters.Add(p)
            Next

            'ejecuta sql
            Dim rowsaffected As Integer = cmd.ExecuteNonQuery()

            'remove parameters
            cmd.Parameters.Clear()

            ' VISTA DEL LOS PARAMETROS QUE RECIBE EL SP
            Dim sb As New Text.StringBuilder
            sb.Append("ParamValues:")
            For Each p As DbParameter In inputParams
                sb.Append(p.Value)
                sb.Append(Space(2))
            Next

            Return rowsaffected
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function


    ''' <summary>
    ''' Returns the first parameter whose direction is Output, after execution has filled its Value.
    ''' InputOutput and ReturnValue parameters are not picked, Nothing comes back when no Output
    ''' parameter was passed, and the rows-affected count is not returned.
    ''' </summary>
    Public Function ExecuteSPpar(ByVal strProcedure As String, ByVal inputParams As DbParameter(), Optional ByVal blnInTra As Boolean = False) As DbParameter
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'add Parameters to command 
            For Each p As DbParameter In inputParams
                cmd.Parameters.Add(p)
            Next

            'ejecuta sql
            Dim rowsaffected As Integer = cmd.ExecuteNonQuery()

            'Get output parameter
            Dim parm As DbParameter = Nothing
            ' cmd.Parameters holds the same objects as inputParams, so the returned parameter, and
            ' any other output in the caller's array, keeps its filled Value after Clear.
            For Each p As DbParameter In cmd.Parameters
                If p.Direction = ParameterDirection.Output Then
                    parm = p
                    Exit For
                End If
            Next

            'remove parameters
            cmd.Parameters.Clear()


            ' VISTA DEL LOS PARAMETROS QUE RECIBE EL SP
            Dim sb As New Text.StringBuilder
            sb.Append("ParamValues:")
            For Each p As DbParameter In inputParams
                sb.Append(p.Value)
                sb.Append(Space(2))
            Next

            Return parm
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute stored procedures using datareader"


    Public Function ExecuteSPDR(ByVal strProcedure As String, Optional ByVal blnInTra As Boolean = False) As DbDataReader
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            Dim dr As DbDataReader = DirectCast(cmd.ExecuteReader(), DbDataReader)
            Return dr
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' Nothing clears this command's collection, so the parameter objects stay bound to it. With
    ''' SqlClient they cannot be added to another command's collection while this command holds
    ''' them.
    ''' </summary>
    Public Function ExecuteSPDR(ByVal strProcedure As String, ByVal inputParams As DbParameter(), Optional ByVal blnInTra As Boolean = False) As DbDataReader
        Try
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure

            If blnInTra Then
                cmd.Transaction = pTransaction
            End If

            'add Parameters to command 
            For Each p As DbParameter In inputParams
                cmd.Parameters.Add(p)
            Next

            'ejecuta sql
            ' The parameters stay on the command: output values are filled in when the caller
            ' closes the reader.
            Dim dr As DbDataReader = DirectCast(cmd.ExecuteReader(), DbDataReader)

            ' VISTA DEL LOS PARAMETROS QUE RECIBE EL SP
            Dim sb As New Text.StringBuilder
            sb.Append("ParamValues:")
            For Each p As DbParameter In inputParams
                sb.Append(p.Value)
                sb.Append(Space(2))
            Next

            Return dr
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "execute stored procedures using dataset"

    Public Function ExecuteSPDS(ByVal strProcedure As String, Optional ByVal blnInTra As Boolean = False) As DataSet
        Try
            Dim ds As New DataSet
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            Dim da As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            da.SelectCommand = DirectCast(cmd, DbCommand)
            da.Fill(ds)
            Return ds
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    Public Function ExecuteSPDS(ByVal strProcedure As String, ByVal inputParams As DbParameter(), Optional ByVal blnInTra As Boolean = False) As DataSet
        Try
            Dim ds As New DataSet
            Dim cmd As IDbCommand = CreateCommand(pDatabaseProvider)
            cmd.Connection = conn
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = strProcedure
            If blnInTra Then
                cmd.Transaction = pTransaction
            End If
            'add Parameters to command 
            For Each p As DbParameter In inputParams
                cmd.Parameters.Add(p)
            Next
            Dim da As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            da.SelectCommand = DirectCast(cmd, DbCommand)
            ' Fill reads every result set and closes its reader before Clear runs, so output
            ' parameter values are already set when the parameters are released.
            da.Fill(ds)

            'remove parameters
            cmd.Parameters.Clear()

            ' VISTA DEL LOS PARAMETROS QUE RECIBE EL SP
            Dim sb As New Text.StringBuilder
            sb.Append("ParamValues:")
            For Each p As DbParameter In inputParams
                sb.Append(p.Value)
                sb.Append(Space(2))
            Next

            Return ds
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

#End Region

#Region "get parameters"

    ' Parameter Helper
    Public Function GetInParameter(ByVal strParameterName As String, ByVal typParameterType As DbType, ByVal strParameterValue As String) As DbParameter
        ' Value stays a String whatever DbType says, and the provider converts it when the command
        ' runs. For example, DbType.Int32 with "12" sends 12, while the same type with "x" fails
        ' at execution.
        Dim p As DbParameter = CreateParameter(pDatabaseProvider)
        p.ParameterName = strParameterName
        p.DbType = typParameterType
        p.Direction = ParameterDirection.Input
        ' A database NULL comes only from Nothing; an empty string is sent as text.
        If strParameterValue Is Nothing Then
            p.Value = DBNull.Value
            p.IsNullable = True
        Else
            p.Value = strParameterValue
            If typParameterType = DbType.String Then
                ' Size is set to the text's length, so "abc" gives Size 3.
                p.Size = strParameterValue.Length
            End If
        End If
        Return p
    End Function

    ''' <summary>
    ''' Size caps how much of a variable-length output value is returned, so the default of 1000
    ''' fits strings of up to 1000 characters. Fixed-size types such as Int32 ignore it.
    ''' </summary>
    Public Function GetOutParameter(ByVal strParameterName As String, ByVal typParameterType As DbType, Optional ByVal intSize As Integer = 1000) As DbParameter
        Dim p As DbParameter
        p = CreateParameter(pDatabaseProvider)
        p.ParameterName = strParameterName
        p.DbType = typParameterType
        p.Direction = ParameterDirection.Output
        p.Size = intSize
        Return p
    End Function

#End Region

#Region "transaction control"

    ''' <summary>
    ''' Needs the connection opened by OpenConnection; if conn is Nothing or closed, this throws.
    ''' The transaction covers only commands run with blnInTra True.
    ''' </summary>
    Public Sub BeginTransaction()
        tra = conn.BeginTransaction
    End Sub

    Public Sub CommitTransaction()
        ' Call this once per BeginTransaction. Committing or rolling back a transaction that has
        ' already finished throws InvalidOperationException.
        tra.Commit()
    End Sub

    Public Sub Rollback()
        ' Undoes every command that ran with this transaction since BeginTransaction.
        tra.Rollback()
    End Sub

#End Region

#Region "mas metodos"

    ' Para obtener el Numero de Registros
    Public Function DCount(ByVal strField As String, ByVal strTable As String) As Object
        ' Field, table and filter are pasted into the SQL text as they are. For example,
        ' DCount("*", "Clientes") runs select count(*) from Clientes.
        Dim strSql As String
        Dim oDr As DbDataReader

        strSql = "select count(" + strField + ") from " + strTable
        oDr = ExecuteQueryDR(strSql)
        ' An aggregate without GROUP BY returns exactly one row, so a single Read is enough. count
        ' never gives NULL; an empty table gives 0.
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        ' Closing the reader frees conn for the next command, since only one reader can be open on
        ' it.
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DCount(ByVal strField As String, ByVal strTable As String, ByVal strFilter As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader

        ' The filter follows " where " verbatim and must bring its own quoting. For example,
        ' ("Id", "Pedidos", "Total > 100") runs select count(Id) from Pedidos where Total > 100.
        strSql = "select count(" + strField + ") from " + strTable + " where " + strFilter
        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DMax(ByVal strField As String, ByVal strTable As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader
        ' max over no rows is NULL, so an empty table returns DBNull.Value, not 0 or Nothing.
        strSql = "select max(" + strField + ") from " + strTable
        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DMax(ByVal strField As String, ByVal strTable As String, ByVal strFilter As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader
        ' When the filter matches no rows, the single result row holds NULL and DBNull.Value is
        ' returned.
        strSql = "select max(" + strField + ") from " + strTable + " where " + strFilter
        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DMin(ByVal strField As String, ByVal strTable As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader
        ' As with DMax, min over an empty table yields DBNull.Value.
        strSql = "select min(" + strField + ") from " + strTable
        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DMin(ByVal strField As String, ByVal strTable As String, ByVal strFilter As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader
        ' When the filter matches no rows, DBNull.Value is returned.
        strSql = "select min(" + strField + ") from " + strTable + " where " + strFilter
        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object = oDr.Item(0)
        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DLookUp(ByVal strField As String, ByVal strTable As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader

        ' Only the first column of the first row is kept; any further rows are discarded.
        strSql = "select " + strField + " from " + strTable

        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object
        ' HasRows describes the whole result, so it still separates an empty result, which returns
        ' "", from a found row. A found row's value may be DBNull, so callers have to check for
        ' both "" and DBNull.
        If oDr.HasRows Then
            valor = oDr.Item(0)
        Else
            valor = ""
        End If

        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

    Public Function DLookUp(ByVal strField As String, ByVal strTable As String, ByVal strFilter As String) As Object
        Dim strSql As String
        Dim oDr As DbDataReader

        ' For example, ("Nombre", "Clientes", "Id = 5") runs select Nombre from Clientes where Id
        ' = 5.
        strSql = "select " + strField + " from " + strTable + " where " + strFilter

        oDr = ExecuteQueryDR(strSql)
        oDr.Read()
        Dim valor As Object
        If oDr.HasRows Then
            valor = oDr.Item(0)
        Else
            valor = ""
        End If

        oDr.Close()
        oDr = Nothing
        Return valor
    End Function

#End Region

#Region "common data access patterns"

    ''' <summary>
    ''' Returns an adapter whose SelectCommand runs strSQL and whose insert, update and delete
    ''' commands are generated from that query's schema. A table filled through it can then be saved
    ''' with Update.
    ''' </summary>
    Public Function GetDataAdapter(ByVal strSQL As String) As DbDataAdapter
        Try
            'mementos pattern
            'x cada transaccion que se realice se genera un objeto en memoria
            Dim com As IDbCommand = CreateCommand(pDatabaseProvider)
            com.Connection = conn
            com.CommandText = strSQL
            Dim ad As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            ad.SelectCommand = DirectCast(com, DbCommand)

            ' The builder generates its commands from the select's metadata, so the query must
            ' read from a single table. Generating the update and delete commands also needs a
            ' primary key or unique column in the result; otherwise GetUpdateCommand throws
            ' InvalidOperationException.
            Dim cb As DbCommandBuilder = CreateCommandBuilder(pDatabaseProvider)
            cb.DataAdapter = ad

            ' The generated commands carry no transaction. SetCommandsTransactions is the way to
            ' attach one before calling Update.
            ad.InsertCommand = cb.GetInsertCommand
            ad.UpdateCommand = cb.GetUpdateCommand
            ad.DeleteCommand = cb.GetDeleteCommand

            Return ad
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' Same as above, except that the select is a stored procedure, and the given parameters stay
    ''' attached to its command.
    ''' </summary>
    Public Function GetDataAdapter(ByVal strSP As String, ByVal inputParams As DbParameter()) As DbDataAdapter
        Try
            Dim com As IDbCommand = CreateCommand(pDatabaseProvider)
            com.Connection = conn
            com.CommandType = CommandType.StoredProcedure
            com.CommandText = strSP
            For i As Integer = 0 To inputParams.Length - 1
                com.Parameters.Add(inputParams(i))
            Next
            Dim ad As DbDataAdapter = CreateAdapter(pDatabaseProvider)
            ad.SelectCommand = DirectCast(com, DbCommand)

            Dim cb As DbCommandBuilder = CreateCommandBuilder(pDatabaseProvider)
            cb.DataAdapter = ad

            ad.InsertCommand = cb.GetInsertCommand
            ad.UpdateCommand = cb.GetUpdateCommand
            ad.DeleteCommand = cb.GetDeleteCommand

            Return ad
        Catch firstException As Exception
            Throw firstException
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty adapter of the current provider's type, with no commands set.
    ''' </summary>
    Public Function GetDataAdapter() As DbDataAdapter
        Dim p As DbDataAdapter = CreateAdapter(pDatabaseProvider)
        Return p
    End Function

    Public Function GetCommandBuilder() As DbCommandBuilder
        Dim p As DbCommandBuilder = CreateCommandBuilder(DatabaseProvider)
        Return p
    End Function

    ''' <summary>
    ''' The command is bound to conn as it is now. A later OpenConnection replaces conn but not this
    ''' command's connection.
    ''' </summary>
    Public Function GetCommand(ByVal strSQL As String) As DbCommand
        Dim com As DbCommand = CreateCommand(pDatabaseProvider)
        com.Connection = conn
        com.CommandText = strSQL
        Return com
    End Function

#End Region

#Region "handle transactions with dataadapter"

    ''' <summary>
    ''' Attaches tran to the update, insert and delete commands of each adapter and leaves
    ''' SelectCommand untouched. At least one adapter must be passed, because adapters(0) decides
    ''' the branch.
    ''' </summary>
    Public Sub SetCommandsTransactions(ByVal tran As IDbTransaction, ByVal ParamArray adapters() As IDbDataAdapter)

        ' The first adapter's type chooses the loop, and For Each casts every element to that
        ' type, so all adapters must share one provider. If the first adapter is of neither type,
        ' nothing is changed.
        If TypeOf (adapters(0)) Is SqlDataAdapter Then
            For Each sqlAdapter As SqlDataAdapter In adapters
                ' Missing commands are skipped, so an adapter without a builder passes through
                ' unchanged.
                If Not (sqlAdapter.UpdateCommand Is Nothing) Then
                    sqlAdapter.UpdateCommand.Transaction = tran
                End If

                If Not (sqlAdapter.InsertCommand Is Nothing) Then
                    sqlAdapter.InsertCommand.Transaction = tran
                End If

                If Not (sqlAdapter.DeleteCommand Is Nothing) Then
                    sqlAdapter.DeleteCommand.Transaction = tran
                End If

            Next

        ElseIf TypeOf (adapters(0)) Is OleDb.OleDbDataAdapter Then
            For Each oleAdapter As OleDb.OleDbDataAdapter In adapters
                If Not (oleAdapter.UpdateCommand Is Nothing) Then
                    oleAdapter.UpdateCommand.Transaction = tran
                End If

                If Not (oleAdapter.InsertCommand Is Nothing) Then
                    oleAdapter.InsertCommand.Transaction = tran
                End If

                If Not (oleAdapter.DeleteCommand Is Nothing) Then
                    oleAdapter.DeleteCommand.Transaction = tran
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Saves dt's pending changes through da in up to three batches, then marks dt as unchanged.
    ''' GetChanges returns Nothing when no row is in a given state, so each batch runs only when it
    ''' has rows to send.
    ''' </summary>
    Public Sub ExecuteDataAdapterUpdateCommand(ByRef da As DbDataAdapter, ByRef dt As DataTable)

        Dim strAction As String = String.Empty

        Try
            'Delete
            Dim dtChanges As DataTable = dt.GetChanges(DataRowState.Deleted)
            Dim dtChangesInsert As DataTable = dt.GetChanges(DataRowState.Added)
            Dim dtChangesUpdate As DataTable = dt.GetChanges(DataRowState.Modified)

            ' Deletes go first, so a deleted row and a newly added row that share a key value do
            ' not clash.
            If Not dtChanges Is Nothing Then
                strAction = "d"
                ' Update runs on the copy returned by GetChanges, not on dt. Anything the adapter
                ' writes back, such as generated keys, lands in the copy, and the copy is then
                ' disposed.
                da.Update(dtChanges)
                dtChanges.Dispose()
            End If

            'Update
            If Not dtChangesUpdate Is Nothing Then
                strAction = "u"
                da.Update(dtChangesUpdate)
                dtChangesUpdate.Dispose()
            End If

            'Insert
            If Not dtChangesInsert Is Nothing Then
                strAction = "i"
                da.Update(dtChangesInsert)
                dtChangesInsert.Dispose()
            End If

            ' Reached only when every batch succeeds: deleted rows then leave dt and all other
            ' rows become Unchanged. If a later batch fails, dt keeps its pending changes, yet
            ' earlier batches have already reached the database unless a transaction was attached.
            dt.AcceptChanges()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Same save as above, except that inserts run before updates here. Afterwards the generated
    ''' key is read into intAutoIncrementId.
    ''' </summary>
    Public Sub ExecuteDataAdapterUpdateCommand(ByRef da As DbDataAdapter, ByRef dt As DataTable, ByVal srcTableName As String, ByRef intAutoIncrementId As Integer, Optional ByVal blnInTra As Boolean = False)

        Dim strAction As String = String.Empty

        Try
            'Delete
            Dim dtChanges As DataTable = dt.GetChanges(DataRowState.Deleted)
            Dim dtChangesInsert As DataTable = dt.GetChanges(DataRowState.Added)
            Dim dtChangesUpdate As DataTable = dt.GetChanges(DataRowState.Modified)

            If Not dtChanges Is Nothing Then
                strAction = "d"
                da.Update(dtChanges)
                dtChanges.Dispose()
            End If

            'Insert
            If Not dtChangesInsert Is Nothing Then
                strAction = "i"
                da.Update(dtChangesInsert)
                dtChangesInsert.Dispose()
            End If

            'Update
            If Not dtChangesUpdate Is Nothing Then
                strAction = "u"
                da.Update(dtChangesUpdate)
                dtChangesUpdate.Dispose()
            End If

            dt.AcceptChanges()

            'ver maxima columna
            If pDatabaseProvider = providerType.SqlClient Then
                ' Only one identity is read after the whole save, the last one this connection
                ' generated. If three inserted rows received 41, 42 and 43, this returns 43.
                intAutoIncrementId = ExecuteScalarQuery("SELECT @@IDENTITY", blnInTra)
            ElseIf pDatabaseProvider = providerType.Oracle Then
                intAutoIncrementId = ExecuteScalarQuery("SELECT SEQ_" & srcTableName & ".currval FROM DUAL", blnInTra)
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#End Region

#Region "secuencia"

    ''' <summary>
    ''' Draws the next value of sequence SEQ_ plus sTabla inside its own transaction; for example,
    ''' "FACTURA" queries SEQ_FACTURA.NEXTVAL. Any failure is rolled back and swallowed, and -1 is
    ''' returned, so callers must test for -1.
    ''' </summary>
    Public Function GetSequenceNextValue(ByVal sTabla As String) As Integer
        Dim valorActualizado As Integer = -1
        Try
            ' Needs an open conn. Because this overwrites tra, it must not run in the middle of a
            ' caller's own transaction.
            BeginTransaction()
            valorActualizado = ExecuteScalarQuery("SELECT SEQ_" & sTabla & ".NEXTVAL FROM DUAL", True)
            CommitTransaction()
        Catch ex As Exception
            Rollback()
        End Try
        Return valorActualizado
    End Function

#End Region

#Region "mas"

    ''' <summary>
    ''' Writes the first table of dset to a new workbook and saves it at path. When ver is True, the
    ''' saved file is reopened in a visible Excel window. Excel is driven through COM interop, so it
    ''' has to be installed.
    ''' </summary>
    Public Sub DatasetToExcel(ByVal dset As DataSet, ByVal path As String, ByVal ver As Boolean)
        'create a new instance of excel
        Dim application As New Microsoft.Office.Interop.Excel.ApplicationClass
        'create a new blank workbook and add it to the list
        Dim workBooks As Microsoft.Office.Interop.Excel.Workbooks = application.Workbooks
        Dim newWorkBook As Microsoft.Office.Interop.Excel.Workbook = workBooks.Add
        'determine the generated sheet name using the worksheet
        Dim newSheet As Microsoft.Office.Interop.Excel.Worksheet = DirectCast(newWorkBook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)


        'dataset to datatable
        Dim dtable As System.Data.DataTable = dset.Tables(0)
        'day gets each datacolumn info
        Dim columna As System.Data.DataColumn
        ' Row 1 holds the column names and data starts at row 2, with 1-based cells. For example,
        ' columns Id and Nombre with two rows fill A1:B1 with headers and A2:B3 with values.
        Dim col As Integer = 0
        For Each columna In dtable.Columns
            col += 1
            ' application.Cells refers to the active sheet, which is newSheet in the workbook just
            ' added.
            application.Cells(1, col) = columna.ColumnName 'have added this
        Next
        'Obtain each datarow info
        Dim fila As Integer = 0
        Dim filadatatable As System.Data.DataRow
        For Each filadatatable In dtable.Rows
            fila += 1
            col = 0
            For Each columna In dtable.Columns
                col += 1
                ' Each cell is set by its own COM call, so the time taken grows with rows times
                ' columns.
                application.Cells(fila + 1, col) = filadatatable(columna.ColumnName)
            Next
        Next

        'escritura en columnas
        newSheet.Columns.AutoFit()

        Dim fileOk As Boolean = False
        Try ' solo en el caso que no se pueda leer el archivo el proceso se genera
            ' OpenWrite creates the file if it is missing and throws when the path cannot be
            ' written. Such a failure is caught here, and any lasting problem shows up later at
            ' Delete or SaveAs.
            Dim prueba As System.IO.FileStream = System.IO.File.OpenWrite(path)
            prueba.Close()
        Catch exep As Exception
            fileOk = False
        End Try
        ' cuando exite el archivo se borra primero
        If System.IO.File.Exists(path) Then
            ' Deleting any existing file, including the empty one the probe may have just created,
            ' lets SaveAs write a new file at path.
            System.IO.File.Delete(path)
        End If

        ' xlExcel8 writes the binary Excel 97-2003 format, whatever extension path carries.
        newWorkBook.SaveAs(path, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel8, Type.Missing, Type.Missing, Type.Missing, Type.Missing, 1, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing)
        ' Only the workbook is closed here; the Excel application keeps running, and it becomes
        ' visible only when ver is True.
        newWorkBook.Close()

        'mostrar archivo 
        If ver Then
            application.Workbooks.Open(path, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                 Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing)
            application.Visible = True
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Nested inside the class, so outside code refers to it as clsDataManager.providerType. The
    ''' value chooses the ADO.NET classes and which identity query runs after inserts.
    ''' </summary>
    Public Enum providerType
        SqlClient
        OleDb
        Oracle
    End Enum

End Class
End Namespace
