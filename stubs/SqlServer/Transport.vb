' Stands in for Microsoft SQL Server: the packet layer of TDS and the session multiplexing (SMUX, MS-MC-SMP)
' that SqlClient puts around it when a connection string asks for MultipleActiveResultSets.
' A frame starting with 0x53 is SMUX; anything else is a plain TDS packet.
Imports System.Net.Sockets

''' <summary>One whole TDS message: the SMUX session it came on (-1: none), its packet type, the status of its first packet, its bytes.</summary>
Public Class TdsMessage
    Public Session As Integer = -1
    Public Type As Byte
    Public Status As Byte
    Public Data As Byte()
End Class

Public Class Transport
    Private Class Session
        Public Pending As New MemoryStream()   ' bytes of TDS packets not yet complete
        Public Message As New MemoryStream()   ' payload of the message being assembled
        Public Type As Byte, Status As Byte, Started As Boolean
        Public Received As UInteger             ' DATA frames received: the client may send 4 more
        Public Sent As UInteger
    End Class

    Private ReadOnly net As Stream
    Private ReadOnly sessions As New Dictionary(Of Integer, Session)
    Private ReadOnly plain As New Session()
    Private ReadOnly ready As New Queue(Of TdsMessage)
    Public PacketSize As Integer = 4096

    Public Sub New(ByVal s As Stream)
        net = s
    End Sub

    Private Function ReadExact(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = net.Read(b, got, n - got)
            If r <= 0 Then Throw New EndOfStreamException()
            got += r
        End While
        Return b
    End Function

    ''' <summary>Next complete message from the client; Nothing when the connection is closed.</summary>
    Public Function Receive() As TdsMessage
        Try
            While ready.Count = 0
                Dim first = ReadExact(1)(0)
                If first = &H53 Then
                    Dim h = ReadExact(15)
                    Dim flags = h(0), id = CInt(BitConverter.ToUInt16(h, 1))
                    Dim len = CInt(BitConverter.ToUInt32(h, 3)) - 16
                    Dim body = If(len > 0, ReadExact(len), New Byte() {})
                    Select Case flags
                        Case 1                                                   ' SYN
                            sessions(id) = New Session()
                            If Engine.Verbose Then Console.WriteLine("smux session " & id)
                        Case 4 : sessions.Remove(id)                             ' FIN
                        Case 8                                                   ' DATA
                            Dim s As Session = Nothing
                            If Not sessions.TryGetValue(id, s) Then Continue While
                            s.Received += 1UI
                            If Not Feed(s, id, body) Then Frame(id, s, 2, Nothing)   ' ACK: widen the window
                    End Select
                Else
                    Dim h = ReadExact(7)
                    Dim len = (CInt(h(1)) << 8 Or h(2)) - 8
                    Dim pkt(len + 7) As Byte
                    pkt(0) = first : Array.Copy(h, 0, pkt, 1, 7)
                    Array.Copy(ReadExact(len), 0, pkt, 8, len)
                    Feed(plain, -1, pkt)
                End If
            End While
            Return ready.Dequeue()
        Catch ex As IOException
            Return Nothing
        Catch ex As SocketException
            Return Nothing
        End Try
    End Function

    ' Adds bytes to a session; returns True when a whole message became ready.
    Private Function Feed(ByVal s As Session, ByVal id As Integer, ByVal bytes As Byte()) As Boolean
        Dim done = False
        s.Pending.Write(bytes, 0, bytes.Length)
        Dim buf = s.Pending.ToArray(), pos = 0
        While buf.Length - pos >= 8
            Dim len = CInt(buf(pos + 2)) << 8 Or buf(pos + 3)
            If len < 8 OrElse buf.Length - pos < len Then Exit While
            If Not s.Started Then s.Type = buf(pos) : s.Status = buf(pos + 1) : s.Started = True
            s.Message.Write(buf, pos + 8, len - 8)
            If (buf(pos + 1) And 1) <> 0 OrElse buf(pos) = 6 Then
                ready.Enqueue(New TdsMessage With {.Session = id, .Type = s.Type, .Status = s.Status, .Data = s.Message.ToArray()})
                s.Message = New MemoryStream() : s.Started = False : done = True
            End If
            pos += len
        End While
        s.Pending = New MemoryStream()
        s.Pending.Write(buf, pos, buf.Length - pos)
        Return done
    End Function

    ' Writes one SMUX frame (flags 2 = ACK, 8 = DATA) carrying the client's new send window.
    Private Sub Frame(ByVal id As Integer, ByVal s As Session, ByVal flags As Byte, ByVal body As Byte())
        Dim n = If(body Is Nothing, 0, body.Length)
        Dim h(15) As Byte
        h(0) = &H53 : h(1) = flags
        BitConverter.GetBytes(CUShort(id)).CopyTo(h, 2)
        BitConverter.GetBytes(CUInt(16 + n)).CopyTo(h, 4)
        BitConverter.GetBytes(If(flags = 8, s.Sent, If(s.Sent = 0UI, 0UI, s.Sent - 1UI))).CopyTo(h, 8)
        BitConverter.GetBytes(s.Received + 4UI).CopyTo(h, 12)
        If flags = 8 Then s.Sent += 1UI
        net.Write(h, 0, 16)
        If n > 0 Then net.Write(body, 0, n)
    End Sub

    ''' <summary>Sends a message split into packets of the negotiated size, on the session it answers.</summary>
    Public Sub Send(ByVal session As Integer, ByVal type As Byte, ByVal data As Byte())
        Dim max = PacketSize - 8, pos = 0, id As Byte = 1
        Dim s As Session = Nothing
        If session >= 0 AndAlso Not sessions.TryGetValue(session, s) Then Return
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim pkt(n + 7) As Byte
            pkt(0) = type
            pkt(1) = If(pos + n >= data.Length, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(6) = id : id = CByte((id + 1) And &HFF)
            Array.Copy(data, pos, pkt, 8, n)
            If s Is Nothing Then net.Write(pkt, 0, pkt.Length) Else Frame(session, s, 8, pkt)
            pos += n
        Loop While pos < data.Length
        net.Flush()
    End Sub
End Class
