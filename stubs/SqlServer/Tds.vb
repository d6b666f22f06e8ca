' Stands in for Microsoft SQL Server: the TDS 7.4 data stream. SqlType maps a declared T-SQL type to the TDS type
' sent for it and encodes values; TdsWriter builds the tokens of a reply; TdsReader reads requests and RPC parameters.
Imports System.Globalization

''' <summary>A declared T-SQL type: base name (lower case), length (-1 for max), precision and scale.</summary>
Public Class SqlType
    Public Name As String
    Public Length As Integer
    Public Precision As Integer
    Public Scale As Integer

    Public Shared ReadOnly Ansi As Encoding = Encoding.GetEncoding(1252)
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}   ' SQL_Latin1_General_CP1_CI_AS
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub New(ByVal n As String, Optional ByVal len As Integer = 0, Optional ByVal prec As Integer = 0, Optional ByVal sc As Integer = 0)
        Name = n : Length = len : Precision = prec : Scale = sc
    End Sub

    ''' <summary>Parses "varchar(50)", "[decimal](18, 2)", "nvarchar(max)", and the stored form "t_varchar(50)".</summary>
    Public Shared Function Parse(ByVal text As String) As SqlType
        Dim s = text.Replace("[", "").Replace("]", "").Trim().ToLowerInvariant()
        If s.StartsWith("t_") Then s = s.Substring(2)
        If s = "integer" Then Return New SqlType("int")     ' an identity column kept as SQLite's rowid
        Dim args As String() = {}
        Dim p = s.IndexOf("("c)
        If p >= 0 Then
            args = s.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c).Select(Function(a) a.Trim()).ToArray()
            s = s.Substring(0, p).Trim()
        End If
        Dim num = Function(i As Integer, d As Integer) As Integer
                      If i >= args.Length Then Return d
                      If args(i) = "max" Then Return -1
                      Dim v As Integer
                      Return If(Integer.TryParse(args(i), v), v, d)
                  End Function
        Select Case s
            Case "double precision", "double" : Return New SqlType("float")
            Case "float" : Return New SqlType(If(num(0, 53) <= 24, "real", "float"))
            Case "sysname" : Return New SqlType("nvarchar", 128)
            Case "rowversion", "timestamp" : Return New SqlType("binary", 8)
            Case "decimal", "numeric" : Return New SqlType(s, 0, num(0, 18), num(1, 0))
            Case "datetime2", "time", "datetimeoffset" : Return New SqlType(s, 0, 0, num(0, 7))
            Case "char", "varchar", "nchar", "nvarchar", "binary", "varbinary" : Return New SqlType(s, num(0, 1))
            Case "text", "ntext", "image", "xml" : Return New SqlType(s, -1)
            Case "" : Return New SqlType("int")
        End Select
        Return New SqlType(s)
    End Function

    Public Overrides Function ToString() As String
        If Precision > 0 Then Return Name & "(" & Precision & "," & Scale & ")"
        If Name = "datetime2" OrElse Name = "time" OrElse Name = "datetimeoffset" Then Return Name & "(" & Scale & ")"
        If Length <> 0 AndAlso Not IsLong Then Return Name & "(" & If(Length < 0, "max", CStr(Length)) & ")"
        Return Name
    End Function

    ''' <summary>The column type kept in SQLite: "t_" and the T-SQL type, so that SQLite's affinity follows it and results can be typed back.</summary>
    Public Function StoredName() As String
        Return "t_" & ToString().Replace("(max)", "(-1)")
    End Function

    Public ReadOnly Property IsLong As Boolean
        Get
            Return Name = "text" OrElse Name = "ntext" OrElse Name = "image" OrElse Name = "xml"
        End Get
    End Property

    Public ReadOnly Property IsText As Boolean
        Get
            Return Name.Contains("char") OrElse Name = "text" OrElse Name = "ntext" OrElse Name = "xml" OrElse Name = "uniqueidentifier"
        End Get
    End Property

    ''' <summary>The TDS type sent for this T-SQL type.</summary>
    Public ReadOnly Property TdsType As Byte
        Get
            Select Case Name
                Case "bit" : Return &H68
                Case "tinyint", "smallint", "int", "bigint" : Return &H26
                Case "real", "float" : Return &H6D
                Case "decimal" : Return &H6A
                Case "numeric" : Return &H6C
                Case "money", "smallmoney" : Return &H6E
                Case "datetime", "smalldatetime" : Return &H6F
                Case "date" : Return &H28
                Case "time" : Return &H29
                ' datetimeoffset goes out with the same type as datetime2 and loses its offset.
                ' SQL Server sends it as datetimeoffset, with the offset in minutes after the date
                ' and time.
                Case "datetime2", "datetimeoffset" : Return &H2A
                Case "uniqueidentifier" : Return &H24
                Case "char" : Return If(Length > 0 AndAlso Length <= 8000, CByte(&HAF), CByte(&HA7))
                ' text goes out with the varchar(max) type. Below, image goes out as
                ' varbinary(max), and ntext and xml fall to nvarchar(max). SQL Server sends text,
                ' ntext, image and xml each as its own TDS type.
                Case "varchar", "text" : Return &HA7
                Case "nchar" : Return If(Length > 0 AndAlso Length <= 4000, CByte(&HEF), CByte(&HE7))
                Case "binary" : Return If(Length > 0 AndAlso Length <= 8000, CByte(&HAD), CByte(&HA5))
                Case "varbinary", "image" : Return &HA5
            End Select
            Return &HE7
        End Get
    End Property

    Private ReadOnly Property FixedLen As Integer
        Get
            Select Case Name
                Case "bit", "tinyint" : Return 1
                Case "smallint" : Return 2
                Case "int", "real", "smallmoney", "smalldatetime" : Return 4
                Case "uniqueidentifier" : Return 16
            End Select
            Return 8
        End Get
    End Property

    ' Byte length in COLMETADATA of string/binary types; -1 when sent as max (PLP).
    Private ReadOnly Property MaxBytes As Integer
        Get
            Dim unicode = TdsType = &HE7 OrElse TdsType = &HEF
            If Length <= 0 OrElse IsLong OrElse Name = "sql_variant" Then Return -1
            Dim b = If(unicode, Length * 2, Length)
            Return If(b > 8000, -1, b)
        End Get
    End Property

    Public Sub WriteTypeInfo(ByVal w As TdsWriter)
        Dim t = TdsType
        w.B(t)
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : w.B(FixedLen)
            ' The decimal length is always 17 bytes whatever the precision, and WriteValue always
            ' writes 17 bytes too. SQL Server sends 5, 9, 13 or 17 bytes for precision 1-9, 10-19,
            ' 20-28 or 29-38.
            Case &H6A, &H6C : w.B(17) : w.B(Math.Min(38, Math.Max(1, Precision))) : w.B(Scale)
            ' The scale sent is always 7, and WriteValue writes times in 100 ns ticks to match,
            ' whatever Scale holds. SQL Server sends the declared scale, so a datetime2(3) column
            ' reaches clients here as datetime2(7).
            Case &H29, &H2A : w.B(7)
            Case &H28
            Case Else
                Dim m = MaxBytes
                w.U16(If(m < 0, &HFFFF, m))
                If t <> &HA5 AndAlso t <> &HAD Then w.Bytes(Collation)
        End Select
    End Sub

    Public Sub WriteValue(ByVal w As TdsWriter, ByVal v As Object)
        Dim t = TdsType
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H6A, &H6C, &H28, &H29, &H2A
                If isNull Then w.B(0) : Return
        End Select
        Select Case t
            Case &H26
                Dim l = ToLong(v), n = FixedLen
                w.B(n) : w.Bytes(BitConverter.GetBytes(l).Take(n).ToArray())
            Case &H68 : w.B(1) : w.B(If(ToLong(v) <> 0, 1, 0))
            Case &H6D
                If FixedLen = 4 Then w.B(4) : w.Bytes(BitConverter.GetBytes(CSng(ToDouble(v)))) Else w.B(8) : w.Bytes(BitConverter.GetBytes(ToDouble(v)))
            Case &H6A, &H6C
                Dim d = Math.Round(ToDecimal(v), Math.Min(Scale, 28), MidpointRounding.AwayFromZero)
                Dim scaled = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, Scale)))
                Dim bits = Decimal.GetBits(scaled)
                w.B(17) : w.B(If(d < 0, 0, 1))
                w.I32(bits(0)) : w.I32(bits(1)) : w.I32(bits(2)) : w.I32(0)
            Case &H6E
                Dim m = CLng(Math.Round(ToDecimal(v) * 10000D))
                If FixedLen = 4 Then
                    w.B(4) : w.I32(CInt(m))
                Else
                    Dim b = BitConverter.GetBytes(m)
                    w.B(8) : w.Bytes(b.Skip(4).Take(4).ToArray()) : w.Bytes(b.Take(4).ToArray())
                End If
            Case &H6F
                Dim d = ToDate(v)
                Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                If FixedLen = 4 Then
                    w.B(4) : w.U16(days) : w.U16(CInt(d.TimeOfDay.TotalMinutes))
                Else
                    Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                    If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                    w.B(8) : w.I32(days) : w.I32(CInt(ticks))
                End If
            Case &H28 : w.B(3) : w.Bytes(BitConverter.GetBytes((ToDate(v).Date - DateTime.MinValue).Days).Take(3).ToArray())
            Case &H29 : w.B(5) : w.Bytes(BitConverter.GetBytes(ToDate(v).TimeOfDay.Ticks).Take(5).ToArray())
            Case &H2A
                Dim d = ToDate(v)
                w.B(8) : w.Bytes(BitConverter.GetBytes(d.TimeOfDay.Ticks).Take(5).ToArray())
                w.Bytes(BitConverter.GetBytes((d.Date - DateTime.MinValue).Days).Take(3).ToArray())
            Case &H24
                Dim g = If(TypeOf v Is Byte(), New Guid(CType(v, Byte())), Guid.Parse(CStr(v)))
                w.B(16) : w.Bytes(g.ToByteArray())
            Case Else
                Dim b As Byte() = Nothing
                If Not isNull Then
                    If TypeOf v Is Byte() Then
                        b = CType(v, Byte())
                    Else
                        Dim s = ToText(v)
                        If (t = &HAF OrElse t = &HEF) AndAlso s.Length < Length Then s = s.PadRight(Length)
                        b = If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetBytes(s), Ansi.GetBytes(s))
                    End If
                End If
                If MaxBytes < 0 Then
                    If b Is Nothing Then w.I64(-1) : Return
                    w.I64(b.Length)
                    If b.Length > 0 Then w.I32(b.Length) : w.Bytes(b)
                    w.I32(0)
                Else
                    If b Is Nothing Then w.U16(&HFFFF) : Return
                    w.U16(b.Length) : w.Bytes(b)
                End If
        End Select
    End Sub

    ''' <summary>Widens a string or binary column when a value is longer than declared (SQLite does not check lengths).</summary>
    Public Function Fit(ByVal v As Object) As SqlType
        If MaxBytes < 0 OrElse v Is Nothing OrElse TypeOf v Is DBNull Then Return Me
        Dim n = If(TypeOf v Is Byte(), CType(v, Byte()).Length, ToText(v).Length)
        If n <= Length Then Return Me
        Return New SqlType(If(Name.StartsWith("n"), "nvarchar", If(Name.Contains("bin"), "varbinary", "varchar")), If(n > 4000, -1, n))
    End Function

    ''' <summary>The type of an unnamed expression, from the values SQLite gave back.</summary>
    Public Shared Function Infer(ByVal values As IEnumerable(Of Object)) As SqlType
        Dim kind As String = Nothing, maxLen = 1
        For Each v In values
            If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
            Dim k As String
            If TypeOf v Is Long OrElse TypeOf v Is Integer Then
                Dim l = CLng(v)
                k = If(l > Integer.MaxValue OrElse l < Integer.MinValue, "bigint", "int")
            ElseIf TypeOf v Is Double Then
                k = "float"
            ElseIf TypeOf v Is Byte() Then
                k = "varbinary"
            Else
                k = "nvarchar" : maxLen = Math.Max(maxLen, ToText(v).Length)
            End If
            If kind Is Nothing OrElse kind = "int" OrElse (kind = "bigint" AndAlso k = "float") Then kind = If(kind = "bigint" AndAlso k = "int", kind, k)
        Next
        Select Case kind
            Case Nothing : Return New SqlType("int")
            Case "nvarchar" : Return New SqlType("nvarchar", If(maxLen > 4000, -1, Math.Max(maxLen, 1)))
            Case "varbinary" : Return New SqlType("varbinary", -1)
        End Select
        Return New SqlType(kind)
    End Function

    ' ---- conversions of SQLite's values ----
    Public Shared Function ToText(ByVal v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        If TypeOf v Is Byte() Then Return Encoding.UTF8.GetString(CType(v, Byte()))
        Return Convert.ToString(v, Inv)
    End Function

    Public Shared Function ToLong(ByVal v As Object) As Long
        If TypeOf v Is String Then
            Dim s = CStr(v).Trim(), d As Decimal
            If s.Equals("true", StringComparison.OrdinalIgnoreCase) Then Return 1
            If s.Equals("false", StringComparison.OrdinalIgnoreCase) Then Return 0
            If Decimal.TryParse(s, NumberStyles.Float, Inv, d) Then Return CLng(Decimal.Truncate(d))
            Throw New SqlError(245, "Conversion failed when converting the varchar value '" & s & "' to data type int.")
        End If
        If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
        Return Convert.ToInt64(v, Inv)
    End Function

    Public Shared Function ToDouble(ByVal v As Object) As Double
        If TypeOf v Is String Then Return Double.Parse(CStr(v).Replace(","c, "."c), Inv)
        Return Convert.ToDouble(v, Inv)
    End Function

    Public Shared Function ToDecimal(ByVal v As Object) As Decimal
        If TypeOf v Is String Then Return Decimal.Parse(CStr(v).Trim().Replace(","c, "."c), NumberStyles.Float, Inv)
        Return Convert.ToDecimal(v, Inv)
    End Function

    Private Shared ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss.FFF", "yyyy-MM-dd HH:mm"}

    Public Shared Function ToDate(ByVal v As Object) As DateTime
        If TypeOf v Is DateTime Then Return CDate(v)
        Dim s = ToText(v).Trim(), d As DateTime
        If DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        If DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    ' ISO 8601 yyyy-mm-ddThh:mi[:ss[.mmm]]; unseparated yyyymmdd; numeric with the year first; numeric day first. Then the time.
    Private Shared ReadOnly DateForms As New Text.RegularExpressions.Regex("^(?:(?<y>\d{4})-(?<m>\d\d)-(?<d>\d\d)T(?=\d)|(?:(?<y>\d{4})(?<m>\d\d)(?<d>\d\d)|" &
        "(?<y>\d{4})(?<s>[-/.])(?<b>\d{1,2})\k<s>(?<c>\d{1,2})|(?<d>\d{1,2})(?<s>[-/.])(?<m>\d{1,2})\k<s>(?<y>\d{4}|\d\d))(?:\s+(?=\d)|$))" &
        "(?:(?<H>\d{1,2}):(?<M>\d\d)(?::(?<S>\d\d)(?:\.(?<f>\d{1,3}))?)?)?$")

    ''' <summary>A character string converted to a date, datetime or smalldatetime as SQL Server converts it under
    ''' DATEFORMAT dmy (a Spanish login): ISO 8601 and yyyymmdd whatever the setting, numeric dates day first, and with
    ''' the year first as ydm for datetime and smalldatetime (ymd for date). Blank is 1900-01-01 but for date.</summary>
    Public Shared Function ReadDate(ByVal text As String, ByVal type As String) As DateTime
        If text.Trim() = "" AndAlso type <> "date" Then Return New DateTime(1900, 1, 1)
        Dim g = DateForms.Match(text.Trim()).Groups
        Dim n = Function(k As String) If(g(k).Success, Integer.Parse(g(k).Value, Inv), 0)
        Dim y = n("y"), mo = n("m"), d = n("d")
        If g("b").Success Then
            If type = "date" Then mo = n("b") : d = n("c") Else mo = n("c") : d = n("b")
        End If
        If g("y").Length = 2 Then y += If(y <= 49, 2000, 1900)   ' two digit year cutoff 2049
        Try
            If g(0).Success Then Return New DateTime(y, mo, d, n("H"), n("M"), n("S")).AddMilliseconds(If(g("f").Success, n("f") * 10 ^ (3 - g("f").Length), 0))
        Catch ex As ArgumentOutOfRangeException
        End Try
        Throw New SqlError(241, "Conversion failed when converting date and/or time from character string.")
    End Function

    ''' <summary>The text kept in SQLite for a date and time.</summary>
    Public Shared Function DateText(ByVal d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function
End Class

''' <summary>A column of a result set.</summary>
Public Class Column
    Public Name As String
    Public Type As SqlType
    Public Nullable As Boolean = True
End Class

''' <summary>An error to send back as an ERROR token (class 16 unless said).</summary>
Public Class SqlError
    Inherits Exception
    Public Number As Integer, Severity As Byte = 16
    Public Sub New(ByVal num As Integer, ByVal msg As String, Optional ByVal sev As Byte = 16)
        MyBase.New(msg)
        Number = num : Severity = sev
    End Sub
End Class

''' <summary>Builds the token stream of a reply.</summary>
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream()
    Public Const ServerName As String = "127.0.0.1"

    Public Sub B(ByVal v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(ByVal v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Public Sub I32(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(ByVal v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Bytes(ByVal b As Byte())
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarchar(ByVal s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarchar(ByVal s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal newV As String, ByVal oldV As String)
        B(&HE3) : U16(3 + 2 * (newV.Length + oldV.Length)) : B(type) : BVarchar(newV) : BVarchar(oldV)
    End Sub
    Public Sub EnvChangeBin(ByVal type As Integer, ByVal newV As Byte(), ByVal oldV As Byte())
        B(&HE3) : U16(3 + newV.Length + oldV.Length) : B(type)
        B(newV.Length) : Bytes(newV) : B(oldV.Length) : Bytes(oldV)
    End Sub

    Public Sub LoginAck(ByVal prog As String)
        B(&HAD) : U16(10 + 2 * prog.Length) : B(1)
        Bytes({&H74, 0, 0, 4}) : BVarchar(prog) : Bytes({11, 0, &H8, &H34})
    End Sub

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF). Status: 1 more, 2 error, 0x10 count, 0x20 attention.</summary>
    Public Sub Done(ByVal token As Integer, ByVal status As Integer, ByVal curCmd As Integer, ByVal count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub Message(ByVal isError As Boolean, ByVal number As Integer, ByVal severity As Integer, ByVal text As String)
        Dim body As New TdsWriter()
        body.I32(number) : body.B(1) : body.B(severity) : body.UsVarchar(text)
        ' The server name is fixed, the procedure name is empty, and the state and line number are
        ' always 1. SQL Server reports its own server name, the procedure, the state of the error
        ' and the line of the failing statement.
        body.BVarchar(ServerName) : body.BVarchar("") : body.I32(1)
        B(If(isError, &HAA, &HAB)) : U16(CInt(body.Buf.Length)) : Bytes(body.Buf.ToArray())
    End Sub

    Public Sub ColMetadata(ByVal cols As IList(Of Column))
        B(&H81) : U16(cols.Count)
        For Each c In cols
            I32(0) : U16(If(c.Nullable, 9, 8))
            c.Type.WriteTypeInfo(Me)
            BVarchar(c.Name)
        Next
    End Sub

    ''' <summary>A ROW token. A value that can't be sent leaves nothing of the row behind, so that the error sent
    ''' instead ends the statement and the connection carries on.</summary>
    Public Sub Row(ByVal cols As IList(Of Column), ByVal values As Object())
        Dim start = Buf.Length
        Try
            B(&HD1)
            For i = 0 To cols.Count - 1
                cols(i).Type.WriteValue(Me, values(i))
            Next
        Catch
            Buf.SetLength(start)
            Throw
        End Try
    End Sub

    Public Function ToArray() As Byte()
        Return Buf.ToArray()
    End Function
End Class

''' <summary>Reads a request: little-endian numbers, UCS-2 text, TYPE_INFO and the values of RPC parameters.</summary>
Public Class TdsReader
    Public ReadOnly D As Byte()
    Public Pos As Integer

    Public Sub New(ByVal data As Byte())
        D = data
    End Sub

    Public Function B() As Byte
        Pos += 1 : Return D(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(D, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(D, Pos - 4)
    End Function
    Public Function Take(ByVal n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(D, Pos, r, 0, n) : Pos += n
        Return r
    End Function
    Public Function Ucs2(ByVal chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(D, Pos - chars * 2, chars * 2)
    End Function
    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= D.Length
        End Get
    End Property

    ''' <summary>Skips ALL_HEADERS (transaction descriptor and the like) at the start of a batch, RPC or TM request.</summary>
    Public Sub SkipAllHeaders()
        If D.Length >= 4 Then
            Dim total = BitConverter.ToInt32(D, 0)
            If total >= 4 AndAlso total <= D.Length Then Pos = total
        End If
    End Sub

    ' Reads a PLP value (max types); Nothing for NULL.
    Private Function Plp() As Byte()
        Dim total = BitConverter.ToInt64(D, Pos) : Pos += 8
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(D, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>Reads TYPE_INFO then the value of one RPC parameter, as a .NET value (DBNull for NULL).</summary>
    Public Function TypedValue() As Object
        Dim t = B()
        Dim maxLen = 0, prec = 0, scale = 0, unicode = False, isChar = False
        Select Case t
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F, &H1F   ' fixed length
                Dim n = FixedLength(t)
                If n = 0 Then Return DBNull.Value
                Return Fixed(t, Take(n))
            Case &H24, &H26, &H68, &H6D, &H6E, &H6F : maxLen = B()
            Case &H6A, &H6C, &H37, &H3F : maxLen = B() : prec = B() : scale = B()
            Case &H29, &H2A, &H2B : scale = B()
            Case &H28
            Case &HA5, &HAD : maxLen = U16()
            Case &HA7, &HAF, &HE7, &HEF : maxLen = U16() : Take(5) : isChar = True : unicode = t >= &HE7
            Case &H23, &H63, &H22
                maxLen = I32() : If t <> &H22 Then Take(5) : isChar = True : unicode = t = &H63
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim raw = Take(n)
                If Not isChar Then Return raw
                Return If(unicode, Encoding.Unicode.GetString(raw), SqlType.Ansi.GetString(raw))
            Case &HF1 : B() : Dim x = Plp() : Return If(x Is Nothing, CObj(DBNull.Value), Encoding.Unicode.GetString(x))
            Case Else : Throw New SqlError(8009, "The incoming RPC parameter type 0x" & t.ToString("X2") & " is not supported here.")
        End Select
        Select Case t
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim raw As Byte()
                If maxLen = &HFFFF Then
                    raw = Plp()
                Else
                    Dim n = U16()
                    raw = If(n = &HFFFF, Nothing, Take(n))
                End If
                If raw Is Nothing Then Return DBNull.Value
                If Not isChar Then Return raw
                Return If(unicode, Encoding.Unicode.GetString(raw), SqlType.Ansi.GetString(raw))
        End Select
        Dim len = B()
        If len = 0 Then Return DBNull.Value
        Dim v = Take(len)
        Select Case t
            Case &H26 : Return If(len = 1, CLng(v(0)), If(len = 2, CLng(BitConverter.ToInt16(v, 0)), If(len = 4, CLng(BitConverter.ToInt32(v, 0)), BitConverter.ToInt64(v, 0))))
            Case &H68 : Return v(0) <> 0
            Case &H6D : Return If(len = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
            Case &H6E, &H6F : Return Fixed(If(t = &H6E, If(len = 4, &H7A, &H3C), If(len = 4, &H3A, &H3D)), v)
            Case &H24 : Return New Guid(v)
            Case &H6A, &H6C, &H37, &H3F
                Dim mag As Decimal = 0
                For i = len - 1 To 1 Step -1
                    mag = mag * 256D + v(i)
                Next
                mag /= CDec(Math.Pow(10, scale))
                Return If(v(0) = 0, -mag, mag)
            Case &H28 : Return DateTime.MinValue.AddDays(Int3(v, 0))
            Case &H29, &H2A, &H2B
                Dim tl = len - If(t = &H29, 0, 3) - If(t = &H2B, 2, 0)
                Dim ticks As Long = 0
                For i = tl - 1 To 0 Step -1
                    ticks = ticks * 256 + v(i)
                Next
                ticks *= CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return New TimeSpan(ticks)
                Dim d = DateTime.MinValue.AddDays(Int3(v, tl)).AddTicks(ticks)
                ' A datetimeoffset parameter comes back as a plain DateTime holding the clock time
                ' at its offset, and the offset itself is dropped. SQL Server keeps the offset as
                ' part of the value.
                If t = &H2B Then Return New DateTimeOffset(d, TimeSpan.Zero).ToOffset(TimeSpan.FromMinutes(BitConverter.ToInt16(v, len - 2))).DateTime
                Return d
        End Select
        Return DBNull.Value
    End Function

    Private Shared Function Int3(ByVal v As Byte(), ByVal at As Integer) As Integer
        Return v(at) Or (CInt(v(at + 1)) << 8) Or (CInt(v(at + 2)) << 16)
    End Function

    Private Shared Function FixedLength(ByVal t As Byte) As Integer
        Select Case t
            Case &H1F : Return 0
            Case &H30, &H32 : Return 1
            Case &H34 : Return 2
            Case &H38, &H3A, &H3B, &H7A : Return 4
        End Select
        Return 8
    End Function

    Private Shared Function Fixed(ByVal t As Integer, ByVal v As Byte()) As Object
        Select Case t
            Case &H30 : Return CLng(v(0))
            Case &H32 : Return v(0) <> 0
            Case &H34 : Return CLng(BitConverter.ToInt16(v, 0))
            Case &H38 : Return CLng(BitConverter.ToInt32(v, 0))
            Case &H7F : Return BitConverter.ToInt64(v, 0)
            Case &H3B : Return CDbl(BitConverter.ToSingle(v, 0))
            Case &H3E : Return BitConverter.ToDouble(v, 0)
            Case &H7A : Return BitConverter.ToInt32(v, 0) / 10000D
            Case &H3C : Return ((CLng(BitConverter.ToInt32(v, 0)) << 32) Or BitConverter.ToUInt32(v, 4)) / 10000D
            Case &H3A : Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(v, 0)).AddMinutes(BitConverter.ToUInt16(v, 2))
            Case &H3D
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) * 10 / 3.0))
        End Select
        Return DBNull.Value
    End Function
End Class
