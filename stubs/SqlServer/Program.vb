' Stand-in for Microsoft SQL Server, which can't be had here; it is not the real server.
' It speaks just enough TDS (no encryption) for System.Data.SqlClient on 127.0.0.1 and hands every
' request to PostgreSQL through Npgsql: SQL batches as text after a few T-SQL rewrites, RPC calls as
' the PostgreSQL function of that name (its OUT columns are the output parameters, an OUT refcursor
' is a result set). It invents no value and no row; PostgreSQL errors go back as TDS errors.
' Usage: SqlServer <port> <Npgsql connection string>
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' Main takes the port from args(0) and the Npgsql connection string from args(1), listens on
''' loopback only, and gives each accepted client its own Session on a background thread.
''' Session.Run reads one whole TDS message at a time and dispatches on its packet type. Each
''' handler writes tokens into outp, which Send then splits into response packets. The reading
''' helpers advance pos through req, so they must be called in wire order. A failing handler's
''' partial output is thrown away and replaced by one ERROR token and a DONE_ERROR. An IOException
''' ends the session, and its transaction and PostgreSQL connection are then disposed.
''' </summary>
Module Program
    Public PgConnectionString As String

    Sub Main(args As String())
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        PgConnectionString = args(1)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SqlServer stand-in on 127.0.0.1:" & args(0))
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Call New Session(client).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>One client connection, with its own PostgreSQL connection.</summary>
Class Session
    Private Const DONE_MORE = 1, DONE_ERROR = 2, DONE_COUNT = &H10
    Private ReadOnly Shared Latin As Encoding = Encoding.GetEncoding(1252)
    ' SQL_Latin1_General_CP1_CI_AS: varchar parameters come in code page 1252.
    Private ReadOnly Shared Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly pg As New NpgsqlConnection(PgConnectionString)
    Private tx As NpgsqlTransaction
    Private outp As New MemoryStream
    Private req As Byte(), pos As Integer

    Sub New(c As TcpClient)
        client = c
        stream = c.GetStream()
    End Sub

    Sub Run()
        Try
            Dim type As Byte
            Do
                req = ReadMessage(type)
                If req Is Nothing Then Exit Do
                pos = 0
                Try
                    Select Case type
                        Case &H12 : PreLogin()
                        Case &H10 : Login()
                        Case &H1 : SkipHeaders() : Batch(Encoding.Unicode.GetString(req, pos, req.Length - pos), Nothing, &HFD)
                        Case &H3 : SkipHeaders() : Rpc()
                        Case &HE : SkipHeaders() : Transaction()
                        Case &H6 : Done(&HFD, &H20, 0, 0)
                    End Select
                Catch ex As Exception When Not TypeOf ex Is IOException
                    outp = New MemoryStream
                    ErrorToken(ex.Message) : Done(&HFD, DONE_ERROR, 0, 0)
                End Try
                Send()
            Loop
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        Finally
            If tx IsNot Nothing Then tx.Dispose()
            pg.Dispose()
            client.Close()
        End Try
    End Sub

#Region "Packets"
    Private Function ReadExact(buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim r = stream.Read(buf, got, n - got)
            If r = 0 Then Return False
            got += r
        End While
        Return True
    End Function

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim data As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExact(header, 8) Then Return Nothing
            type = header(0)
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExact(body, body.Length) Then Return Nothing
            data.Write(body, 0, body.Length)
            If (header(1) And 1) = 1 Then Return data.ToArray()
        Loop
    End Function

    ''' <summary>Sends what was written to outp as packets of type 4 (tabular result).</summary>
    Private Sub Send()
        Dim data = outp.ToArray()
        outp = New MemoryStream
        Dim offset = 0, id As Byte = 1
        Do
            Dim n = Math.Min(4088, data.Length - offset)
            Dim last = offset + n >= data.Length
            ' Every response packet carries at most 4088 bytes of data plus the 8-byte header,
            ' whatever packet size the client asked for at login, unlike SQL Server, which splits
            ' at the negotiated size.
            Dim header As Byte() = {4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, id, 0}
            stream.Write(header, 0, 8)
            stream.Write(data, offset, n)
            offset += n : id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub
#End Region

#Region "Writing"
    Private Sub W8(v As Integer)
        outp.WriteByte(CByte(v And &HFF))
    End Sub
    Private Sub W16(v As Integer)
        W8(v) : W8(v >> 8)
    End Sub
    Private Sub W32(v As Long)
        W16(CInt(v And &HFFFF)) : W16(CInt((v >> 16) And &HFFFF))
    End Sub
    Private Sub W64(v As Long)
        W32(v And &HFFFFFFFFL) : W32((v >> 32) And &HFFFFFFFFL)
    End Sub
    Private Sub WBytes(b As Byte())
        outp.Write(b, 0, b.Length)
    End Sub
    Private Sub BVarchar(s As String)
        W8(s.Length) : WBytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub Done(token As Integer, status As Integer, curcmd As Integer, count As Long)
        W8(token) : W16(status) : W16(curcmd) : W64(count)
    End Sub

    Private Sub ErrorToken(message As String)
        Dim msg = Encoding.Unicode.GetBytes(message)
        W8(&HAA) : W16(4 + 1 + 1 + 2 + msg.Length + 1 + 1 + 4)
        W32(50000) : W8(1) : W8(16)
        W16(message.Length) : WBytes(msg)
        BVarchar("") : BVarchar("") : W32(1)
    End Sub

    ''' <summary>The TDS type that a value of this .NET type is sent as.</summary>
    Private Sub TypeInfo(t As Type, Optional scale As Integer = 10)
        ' Short and Byte columns are described and sent as 4-byte integers, unlike SQL Server,
        ' which describes smallint and tinyint with their own lengths of 2 and 1.
        If t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then
            W8(&H26) : W8(4)
        ElseIf t Is GetType(Long) Then
            W8(&H26) : W8(8)
        ElseIf t Is GetType(Boolean) Then
            W8(&H68) : W8(1)
        ElseIf t Is GetType(Double) OrElse t Is GetType(Single) Then
            W8(&H6D) : W8(8)
        ElseIf t Is GetType(Decimal) Then
            ' Decimal columns always claim precision 38, with the scale taken from PostgreSQL or
            ' 10 when it gives none, unlike SQL Server, which reports the column's declared
            ' precision.
            W8(&H6A) : W8(17) : W8(38) : W8(scale)
        ElseIf t Is GetType(DateTime) Then
            W8(&H6F) : W8(8)
        ElseIf t Is GetType(Byte()) Then
            W8(&HA5) : W16(&HFFFF)
        Else
            W8(&HE7) : W16(&HFFFF) : WBytes(Collation)
        End If
    End Sub

    Private Sub Value(t As Type, v As Object, Optional scale As Integer = 10)
        If t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then
            If v Is Nothing Then W8(0) Else W8(4) : W32(CInt(v))
        ElseIf t Is GetType(Long) Then
            If v Is Nothing Then W8(0) Else W8(8) : W64(CLng(v))
        ElseIf t Is GetType(Boolean) Then
            If v Is Nothing Then W8(0) Else W8(1) : W8(If(CBool(v), 1, 0))
        ElseIf t Is GetType(Double) OrElse t Is GetType(Single) Then
            If v Is Nothing Then W8(0) Else W8(8) : W64(BitConverter.DoubleToInt64Bits(CDbl(v)))
        ElseIf t Is GetType(Decimal) Then
            If v Is Nothing Then W8(0) : Return
            Dim d = Math.Round(CDec(v), scale)
            Dim mag = BigInteger.Abs(New BigInteger(d * CDec(Math.Pow(10, scale))))
            Dim b(15) As Byte
            Array.Copy(mag.ToByteArray(), b, Math.Min(16, mag.ToByteArray().Length))
            W8(17) : W8(If(d < 0, 0, 1)) : WBytes(b)
        ElseIf t Is GetType(DateTime) Then
            If v Is Nothing Then W8(0) : Return
            Dim dt = CDate(v)
            W8(8) : W32((dt.Date - New DateTime(1900, 1, 1)).Days)
            W32(Math.Min(25919999L, CLng(Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3))))
        Else
            Dim b As Byte() = If(v Is Nothing, Nothing, If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))))
            If b Is Nothing Then W64(-1) : Return
            W64(b.Length)
            If b.Length > 0 Then W32(b.Length) : WBytes(b)
            W32(0)
        End If
    End Sub

    Private Shared Function FieldType(r As NpgsqlDataReader, i As Integer) As Type
        If r.GetDataTypeName(i) = "refcursor" Then Return GetType(String)
        Return r.GetFieldType(i)
    End Function

    ''' <summary>COLMETADATA, the rows and a DONE (or DONEINPROC) token with DONE_MORE.</summary>
    Private Sub ResultSet(r As NpgsqlDataReader, doneToken As Integer)
        Dim types = Enumerable.Range(0, r.FieldCount).Select(Function(i) FieldType(r, i)).ToArray()
        Dim scales = r.GetColumnSchema().Select(Function(c) If(c.NumericScale, 10)).ToArray()
        W8(&H81) : W16(types.Length)
        For i = 0 To types.Length - 1
            W32(0) : W16(1) : TypeInfo(types(i), scales(i)) : BVarchar(r.GetName(i))
        Next
        Dim rows = 0L
        While r.Read()
            W8(&HD1)
            For i = 0 To types.Length - 1
                Value(types(i), If(r.IsDBNull(i), Nothing, r.GetValue(i)), scales(i))
            Next
            rows += 1
        End While
        Done(doneToken, DONE_MORE Or DONE_COUNT, &HC1, rows)
    End Sub
#End Region

#Region "Reading"
    Private Function B() As Integer
        pos += 1
        Return req(pos - 1)
    End Function
    Private Function U16() As Integer
        Return B() Or (B() << 8)
    End Function
    Private Function I32() As Integer
        Return U16() Or (U16() << 16)
    End Function
    Private Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(req, pos, r, 0, n)
        pos += n
        Return r
    End Function
    Private Function Uni(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function

    Private Sub SkipHeaders()
        pos = I32()
    End Sub

    ''' <summary>A PLP value (max types): total length, then chunks up to a zero chunk.</summary>
    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(Bytes(8), 0)
        If total = UInt64.MaxValue Then Return Nothing
        Dim data As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Return data.ToArray()
            data.Write(Bytes(n), 0, n)
        Loop
    End Function

    ''' <summary>Reads a parameter's TYPE_INFO and value; Nothing is NULL.</summary>
    Private Function ParamValue() As Object
        Dim t = B()
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' INTN BITN FLTN MONEYN DATETIMN GUID
                B()
                Dim n = B()
                If n = 0 Then Return Nothing
                Dim d = Bytes(n)
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(d(0)), If(n = 2, BitConverter.ToInt16(d, 0), If(n = 4, BitConverter.ToInt32(d, 0), BitConverter.ToInt64(d, 0))))
                    Case &H68 : Return d(0) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(d, 0)), BitConverter.ToDouble(d, 0))
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(d, 0), (CLng(BitConverter.ToInt32(d, 0)) << 32) Or BitConverter.ToUInt32(d, 4)) / 10000D
                    Case &H24 : Return New Guid(d)
                    Case Else
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, 4) / 0.3))
                End Select
            Case &H6A, &H6C ' DECIMALN NUMERICN
                B() : B()
                Dim scale = B(), n = B()
                If n = 0 Then Return Nothing
                Dim sign = B()
                Dim mag = New BigInteger(Bytes(n - 1).Concat({CByte(0)}).ToArray())
                Dim d = CDec(mag) / CDec(Math.Pow(10, scale))
                Return If(sign = 1, d, -d)
            Case &H28, &H2A ' DATEN DATETIME2N
                Dim scale = If(t = &H2A, B(), 0)
                Dim n = B()
                If n = 0 Then Return Nothing
                Dim d = Bytes(n)
                Dim days = d(n - 3) Or (CInt(d(n - 2)) << 8) Or (CInt(d(n - 1)) << 16)
                Dim time = 0L
                For i = n - 4 To 0 Step -1
                    time = (time << 8) Or d(i)
                Next
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(CLng(time * Math.Pow(10, 7 - scale)))
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' n/var/char, var/binary
                Dim max = U16()
                Dim text = t <> &HA5 AndAlso t <> &HAD
                If text Then Bytes(5)
                Dim d As Byte()
                If max = &HFFFF Then
                    d = Plp()
                Else
                    Dim n = U16()
                    d = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If d Is Nothing OrElse Not text Then Return d
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(d), Latin.GetString(d))
            Case &H23, &H63, &H22 ' TEXT NTEXT IMAGE
                I32()
                If t <> &H22 Then Bytes(5)
                Dim n = I32()
                If n = -1 Then Return Nothing
                Dim d = Bytes(n)
                Return If(t = &H22, CObj(d), If(t = &H63, Encoding.Unicode.GetString(d), Latin.GetString(d)))
        End Select
        Throw New NotSupportedException("TDS type 0x" & t.ToString("X2") & " is not supported by the stand-in")
    End Function

    ''' <summary>Every value goes to PostgreSQL as text of unknown type, which PostgreSQL converts
    ''' to the type the statement or function needs, as SQL Server converts implicitly.</summary>
    Private Shared Function PgParameter(name As String, v As Object) As NpgsqlParameter
        Dim text As Object = DBNull.Value
        If TypeOf v Is Byte() Then
            text = "\x" & Convert.ToHexString(CType(v, Byte()))
        ElseIf TypeOf v Is DateTime Then
            text = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff")
        ElseIf v IsNot Nothing Then
            text = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
        End If
        Return New NpgsqlParameter(name, NpgsqlDbType.Unknown) With {.Value = text}
    End Function
#End Region

#Region "Requests"
    Private Sub PreLogin()
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, MARS, then the terminator.
        Dim options As Integer()() = {New Integer() {0, 6}, New Integer() {1, 1}, New Integer() {2, 1}, New Integer() {4, 1}}
        Dim offset = options.Length * 5 + 1
        For Each o In options
            W8(o(0)) : W8(offset >> 8) : W8(offset) : W8(0) : W8(o(1))
            offset += o(1)
        Next
        W8(&HFF)
        WBytes({15, 0, 7, 208, 0, 0}) : W8(2) : W8(0) : W8(0)
    End Sub

    ''' <summary>Any user and password are accepted; the database is the stand-in's own.</summary>
    Private Sub Login()
        If pg.State <> Data.ConnectionState.Open Then pg.Open()
        ' Only the collation is announced as an environment change, unlike SQL Server, which also
        ' reports database, language and packet size at login.
        W8(&HE3) : W16(8) : W8(7) : W8(5) : WBytes(Collation) : W8(0)
        Dim name = "Microsoft SQL Server"
        W8(&HAD) : W16(1 + 4 + 1 + name.Length * 2 + 4) : W8(1)
        WBytes({&H74, 0, 0, 4}) : BVarchar(name) : WBytes({15, 0, 7, 208})
        Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Begin, commit and roll back a transaction of the client.</summary>
    Private Sub Transaction()
        Dim request = U16()
        Try
            If request = 5 Then
                tx = pg.BeginTransaction()
                ' The transaction descriptor is always 1, unlike SQL Server, which hands out
                ' distinct descriptors. Request types other than 5, 7 and 8 change nothing and get
                ' only a DONE.
                W8(&HE3) : W16(11) : W8(8) : W8(8) : W64(1) : W8(0)
            ElseIf request = 7 OrElse request = 8 Then
                If request = 7 Then tx.Commit() Else tx.Rollback()
                tx.Dispose() : tx = Nothing
                W8(&HE3) : W16(11) : W8(If(request = 7, 9, 10)) : W8(0) : W8(8) : W64(1)
            End If
            Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            ErrorToken(ex.Message) : Done(&HFD, DONE_ERROR, 0, 0)
        End Try
    End Sub

    ''' <summary>The T-SQL spellings that the program's own SQL uses and PostgreSQL does not.</summary>
    Private Shared Function Rewrite(sql As String) As String
        sql = Regex.Replace(sql, "\bdbo\.", "", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "convert\(\s*datetime\s*,\s*('[^']*')\s*,\s*104\s*\)", "to_timestamp($1, 'DD.MM.YYYY HH24:MI:SS')::timestamp", RegexOptions.IgnoreCase)
        Return Regex.Replace(sql, "\[([^\]]*)\]", "$1")
    End Function

    Private Sub Batch(sql As String, params As List(Of NpgsqlParameter), doneToken As Integer)
        Try
            Using cmd As New NpgsqlCommand(Rewrite(sql), pg, tx)
                If params IsNot Nothing Then cmd.Parameters.AddRange(params.ToArray())
                Using r = cmd.ExecuteReader()
                    Do
                        If r.FieldCount > 0 Then ResultSet(r, If(doneToken = &HFE, &HFF, &HFD))
                    Loop While r.NextResult()
                    Done(doneToken, If(r.RecordsAffected >= 0, DONE_COUNT, 0), 0, Math.Max(0, r.RecordsAffected))
                End Using
            End Using
        Catch ex As Exception
            ErrorToken(ex.Message) : Done(doneToken, DONE_ERROR, 0, 0)
        End Try
    End Sub

    Private Sub Rpc()
        Dim nameLength = U16()
        Dim name = If(nameLength = &HFFFF, "#" & U16(), Uni(nameLength))
        U16()
        Dim names As New List(Of String), values As New List(Of Object), output As New List(Of Boolean)
        ' Parameters are read only up to a batch separator, so in a request holding several RPC
        ' calls only the first is run, unlike SQL Server, which runs each one.
        While pos < req.Length AndAlso req(pos) <> &H80 AndAlso req(pos) <> &HFF
            names.Add(Uni(B()))
            output.Add((B() And 1) = 1)
            values.Add(ParamValue())
        End While

        If name = "#10" OrElse name.ToLowerInvariant() = "sp_executesql" Then
            Batch(CStr(values(0)), Enumerable.Range(2, names.Count - 2).Select(Function(i) PgParameter(names(i).TrimStart("@"c), values(i))).ToList(), &HFE)
            Return
        End If

        Dim fn = Rewrite(name).ToLowerInvariant()
        Dim own = tx Is Nothing
        Dim t = If(tx, pg.BeginTransaction())
        Try
            Dim inputs = FunctionInputs(fn, t)
            Dim args As New List(Of String), row As New Dictionary(Of String, Object), rowType As New Dictionary(Of String, Type)
            Dim cursors As New List(Of String)
            Using cmd As New NpgsqlCommand("", pg, t)
                For i = 0 To names.Count - 1
                    Dim arg = names(i).TrimStart("@"c).ToLowerInvariant()
                    If output(i) AndAlso Not inputs.Contains(arg) Then Continue For
                    args.Add(arg & " => @p" & i)
                    cmd.Parameters.Add(PgParameter("p" & i, values(i)))
                Next
                cmd.CommandText = "select * from " & fn & "(" & String.Join(", ", args) & ")"
                Using r = cmd.ExecuteReader()
                    If r.Read() Then
                        For i = 0 To r.FieldCount - 1
                            If r.GetDataTypeName(i) = "refcursor" Then
                                If Not r.IsDBNull(i) Then cursors.Add(r.GetString(i))
                            Else
                                row(r.GetName(i)) = If(r.IsDBNull(i), Nothing, r.GetValue(i))
                                rowType(r.GetName(i)) = r.GetFieldType(i)
                            End If
                        Next
                    End If
                End Using
            End Using
            For Each c In cursors
                Using fetch As New NpgsqlCommand("fetch all from """ & c.Replace("""", """""") & """", pg, t)
                    Using r = fetch.ExecuteReader()
                        ResultSet(r, &HFF)
                    End Using
                End Using
            Next
            If own Then t.Commit()
            For i = 0 To names.Count - 1
                Dim column = names(i).TrimStart("@"c).ToLowerInvariant()
                If Not output(i) OrElse Not row.ContainsKey(column) Then Continue For
                W8(&HAC) : W16(i) : BVarchar(names(i)) : W8(1) : W32(0) : W16(1)
                TypeInfo(rowType(column)) : Value(rowType(column), row(column))
            Next
            ' The return status is always 0, unlike SQL Server, which returns the procedure's
            ' RETURN value.
            W8(&H79) : W32(0)
            Done(&HFE, 0, &HE0, 0)
        Catch ex As Exception
            If own Then t.Rollback()
            ErrorToken(ex.Message) : Done(&HFE, DONE_ERROR, &HE0, 0)
        Finally
            If own Then t.Dispose()
        End Try
    End Sub

    ''' <summary>The names of the IN and INOUT arguments of the PostgreSQL function.</summary>
    Private Function FunctionInputs(fn As String, t As NpgsqlTransaction) As HashSet(Of String)
        Dim result As New HashSet(Of String)
        Using cmd As New NpgsqlCommand("select proargnames, coalesce(proargmodes::text[], array_fill('i'::text, array[cardinality(proargnames)])) from pg_proc where proname = @n", pg, t)
            cmd.Parameters.AddWithValue("n", fn)
            Using r = cmd.ExecuteReader()
                If r.Read() AndAlso Not r.IsDBNull(0) Then
                    Dim argNames = CType(r.GetValue(0), String()), modes = CType(r.GetValue(1), String())
                    For i = 0 To argNames.Length - 1
                        If modes(i) = "i" OrElse modes(i) = "b" Then result.Add(argNames(i))
                    Next
                End If
            End Using
        End Using
        Return result
    End Function
#End Region

End Class
