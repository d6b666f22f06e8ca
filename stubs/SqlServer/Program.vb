' Stands in for Microsoft SQL Server, which does not run here: a small TDS 7.4 server (the protocol SqlClient
' speaks) that keeps each database in a SQLite file and carries out the T-SQL the project sends.
'   mono SqlServer.exe <port> <datafolder> [-v]
' listens on 127.0.0.1:<port>; -v (or SQLSERVER_STANDIN_LOG=1) prints every statement and what SQLite runs.
' Handles PRELOGIN (no encryption), LOGIN7 (no password check), SQL batches, RPC (sp_executesql and procedures
' by name), transaction requests and attention, with or without MARS (see Transport.vb).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program

    Public Function Main(ByVal args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer.exe <port> <datafolder> [-v]")
            Return 2
        End If
        Engine.Verbose = args.Contains("-v") OrElse Environment.GetEnvironmentVariable("SQLSERVER_STANDIN_LOG") = "1"
        Engine.Init(args(1))
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0))
        Console.Out.Flush()
        Do
            Dim client = listener.AcceptTcpClient()
            Dim th As New Thread(Sub() Call New Connection(client).Run())
            th.IsBackground = True
            th.Start()
        Loop
    End Function
End Module

''' <summary>One client connection: the login, then requests until it closes.</summary>
Public Class Connection
    Private ReadOnly client As TcpClient
    Private net As Transport
    Private ReadOnly eng As New Engine()
    Private newSize As Integer

    Public Sub New(ByVal c As TcpClient)
        client = c
    End Sub

    Public Sub Run()
        Try
            client.NoDelay = True
            net = New Transport(client.GetStream())
            Do
                Dim m = net.Receive()
                If m Is Nothing Then Exit Do
                If Engine.Verbose Then Console.WriteLine("message " & m.Type & " status " & m.Status & " session " & m.Session & " bytes " & m.Data.Length)
                Dim w As New TdsWriter()
                Try
                    If (m.Status And &H18) <> 0 AndAlso m.Type <> &H6 Then eng.Reset((m.Status And &H10) <> 0)
                    Select Case m.Type
                        Case &H12 : net.Send(m.Session, &H4, PreLogin(m.Data)) : Continue Do
                        Case &H10 : Login(m.Data, w)
                        Case &H1
                            Dim r As New TdsReader(m.Data)
                            r.SkipAllHeaders()
                            eng.RunBatch(r.Ucs2((m.Data.Length - r.Pos) \ 2), Nothing, w, False)
                        Case &H3 : Rpc(m.Data, w)
                        Case &HE : TransactionRequest(m.Data, w)
                        Case &H6 : w.Done(&HFD, &H20, 0, 0)
                        Case Else : Throw New SqlError(4002, "The incoming tabular data stream (TDS) protocol stream is incorrect.")
                    End Select
                Catch ex As Exception
                    Dim e = Engine.AsSqlError(ex)
                    If Engine.Verbose OrElse Not TypeOf ex Is SqlError Then Console.WriteLine("error " & e.Number & ": " & e.Message & If(TypeOf ex Is SqlError, "", vbLf & ex.ToString()))
                    w.Message(True, e.Number, e.Severity, e.Message)
                    w.Done(If(m.Type = &H3, &HFE, &HFD), 2, 0, 0)
                End Try
                net.Send(m.Session, &H4, w.ToArray())
                If newSize > 0 Then net.PacketSize = newSize : newSize = 0
            Loop
        Catch ex As Exception
            Console.WriteLine("connection ended: " & ex.Message)
        Finally
            eng.Close()
            client.Close()
        End Try
    End Sub

    ' PRELOGIN answer: version 11.0.2100, no encryption, instance ok, MARS as the client asked.
    Private Function PreLogin(ByVal d As Byte()) As Byte()
        Dim mars As Byte = 0, i = 0
        While i < d.Length AndAlso d(i) <> &HFF
            If d(i) = 4 Then mars = d((CInt(d(i + 1)) << 8) Or d(i + 2))
            i += 5
        End While
        Dim opts = {New Byte() {0, 11, 0, 8, &H34, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, mars}}
        Dim w As New TdsWriter(), offset = opts.Length * 5 + 1
        For Each o In opts
            w.B(o(0)) : w.B(offset >> 8) : w.B(offset) : w.B(0) : w.B(o.Length - 1)
            offset += o.Length - 1
        Next
        w.B(&HFF)
        For Each o In opts : w.Bytes(o.Skip(1).ToArray()) : Next
        Return w.ToArray()
    End Function

    ' LOGIN7: takes the packet size and Initial Catalog; no password is checked.
    Private Sub Login(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim r As New TdsReader(d)
        Dim size = BitConverter.ToInt32(d, 8)
        r.Pos = BitConverter.ToUInt16(d, 68)
        Dim db = r.Ucs2(BitConverter.ToUInt16(d, 70))
        If db = "" Then db = "master"
        Try
            eng.Use(db)
        Catch ex As SqlError
            Throw New SqlError(4060, "Cannot open database """ & db & """ requested by the login. The login failed.", 11)
        End Try
        eng.LoginDatabase = eng.Database
        If size < 512 OrElse size > 32767 Then size = 4096
        w.EnvChange(1, eng.Database, "master")
        w.EnvChangeBin(7, SqlType.Collation, {})
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, CStr(size), "4096")
        w.LoginAck("Microsoft SQL Server")
        w.Done(&HFD, 0, 0, 0)
        newSize = size
    End Sub

    ' RPC: sp_executesql (by id 10 or by name) or a procedure by name, with typed parameters.
    Private Sub Rpc(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim r As New TdsReader(d)
        r.SkipAllHeaders()
        While Not r.AtEnd
            Dim n = r.U16(), proc As String
            If n = &HFFFF Then
                Dim id = r.U16()
                proc = If(id = 10, "sp_executesql", If(id = 13, "sp_prepexec", "procedure " & id))
            Else
                proc = r.Ucs2(n)
            End If
            r.U16()                                                   ' option flags
            Dim args As New List(Of KeyValuePair(Of String, Object))
            While Not r.AtEnd AndAlso r.D(r.Pos) <> &H80 AndAlso r.D(r.Pos) <> &HFF
                Dim name = r.Ucs2(r.B())
                r.B()                                                 ' status flags
                args.Add(New KeyValuePair(Of String, Object)(If(name = "", Nothing, name), r.TypedValue()))
            End While
            If Engine.Verbose Then Console.WriteLine("rpc " & proc)
            eng.CallProc(proc, args, w)
            w.B(&H79) : w.I32(0)                                      ' RETURNSTATUS
            w.Done(&HFE, If(r.AtEnd, 0, 1), 0, 0)
            If Not r.AtEnd Then r.B()                                 ' batch separator
        End While
    End Sub

    ' Transaction manager request: begin (5), commit (7), rollback (8), save (9).
    Private Sub TransactionRequest(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim r As New TdsReader(d)
        r.SkipAllHeaders()
        Select Case r.U16()
            Case 5 : eng.BeginTran(w)
            Case 7
                eng.CommitTran(w)
                If Not r.AtEnd AndAlso (r.Pos + 1 + r.D(r.Pos) * 2 < d.Length) AndAlso (d(r.Pos + 1 + r.D(r.Pos) * 2) And 1) <> 0 Then eng.BeginTran(w)
            Case 8
                eng.RollbackTran(w)
                If Not r.AtEnd AndAlso (r.Pos + 1 + r.D(r.Pos) * 2 < d.Length) AndAlso (d(r.Pos + 1 + r.D(r.Pos) * 2) And 1) <> 0 Then eng.BeginTran(w)
        End Select
        w.Done(&HFD, 0, 0, 0)
    End Sub
End Class
