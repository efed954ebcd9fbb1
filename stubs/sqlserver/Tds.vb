' Stand-in for SQL Server: the TDS side (packets, PRELOGIN, LOGIN7, batches, RPC, transaction requests, tokens).
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class TdsServer
    Private ReadOnly _engine As Engine
    Private ReadOnly _port As Integer

    Public Sub New(engine As Engine, port As Integer)
        _engine = engine
        _port = port
    End Sub

    Public Sub Run()
        ' Binds only to the loopback address, whereas SQL Server can accept connections from other
        ' hosts.
        Dim listener As New TcpListener(IPAddress.Loopback, _port)
        listener.Start()
        Console.WriteLine("sqlserver stand-in listening on 127.0.0.1:" & _port)
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Call New TdsConnection(_engine, client).Serve())
            t.IsBackground = True
            t.Start()
        Loop
    End Sub
End Class

''' <summary>One client connection: reads request messages and writes token streams back.</summary>
Public Class TdsConnection
    Private Const PktSqlBatch As Byte = 1, PktRpc As Byte = 3, PktReply As Byte = 4, PktAttention As Byte = 6, PktBulk As Byte = 7
    Private Const PktTm As Byte = 14, PktLogin7 As Byte = 16, PktPrelogin As Byte = 18
    ''' <summary>
    ''' One fixed collation is reported for every database and column, whereas SQL Server reports
    ''' each one's own collation.
    ''' </summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly _engine As Engine
    Private ReadOnly _client As TcpClient
    Private _stream As NetworkStream
    Private _packetSize As Integer = 4096
    Private _session As Session
    Private _resetRequested As Boolean

    Public Sub New(engine As Engine, client As TcpClient)
        _engine = engine
        _client = client
    End Sub

    Public Sub Serve()
        Try
            _client.NoDelay = True
            _stream = _client.GetStream()
            Do
                Dim type As Byte
                Dim msg = ReadMessage(type)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case PktPrelogin : SendPrelogin()
                    Case PktLogin7 : HandleLogin(msg)
                    Case PktSqlBatch, PktRpc, PktTm, PktBulk : HandleRequest(type, msg)
                    Case PktAttention
                        Dim w As New TokenWriter()
                        ' Acknowledges an attention at once without cancelling anything, whereas
                        ' SQL Server stops the running request before it acknowledges.
                        w.Done(&H20, 0, 0, False)
                        Send(w)
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine("connection error: " & ex.ToString())
        Finally
            If _session IsNot Nothing Then _session.Close()
            _client.Close()
        End Try
    End Sub

    Private Function ReadExact(buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = _stream.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadExact(header, 8) Then Return Nothing
            type = header(0)
            If (header(1) And &H8) <> 0 Then _resetRequested = True
            Dim length = (CInt(header(2)) << 8) Or header(3)
            Dim body(length - 9) As Byte
            If length > 8 AndAlso Not ReadExact(body, length - 8) Then Return Nothing
            ms.Write(body, 0, length - 8)
            If (header(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Send(w As TokenWriter)
        Dim data = w.ToArray()
        Dim max = _packetSize - 8, offset = 0, id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - offset)
            Dim last = offset + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = PktReply : pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(6) = id : id = CByte((id + 1) And &HFF)
            Buffer.BlockCopy(data, offset, pkt, 8, n)
            _stream.Write(pkt, 0, pkt.Length)
            offset += n
            If last Then Exit Do
        Loop
    End Sub

    Private Sub SendPrelogin()
        ' Options: VERSION, ENCRYPTION (ENCRYPT_NOT_SUP), INSTOPT, THREADID, MARS, then the terminator.
        Dim opts As Byte()() = {New Byte() {16, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        ' Because encryption is never offered, the login and all later traffic stay unencrypted,
        ' whereas SQL Server can negotiate TLS at this point.
        Dim w As New TokenWriter()
        Dim offset = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            w.U8(CByte(i)) : w.U16BE(offset) : w.U16BE(opts(i).Length)
            offset += opts(i).Length
        Next
        w.U8(&HFF)
        For Each o In opts : w.Bytes(o) : Next
        Send(w)
    End Sub

    Private Sub HandleLogin(msg As Byte())
        ' The user name and password in the login record are never read, so any credentials are
        ' accepted, unlike SQL Server, which authenticates them.
        Dim packetSize = BitConverter.ToInt32(msg, 8)
        Dim database = LoginString(msg, 68)
        Dim w As New TokenWriter()
        Try
            If String.IsNullOrEmpty(database) Then database = "master"
            _session = _engine.OpenSession(database)
        Catch ex As Exception
            w.ErrorToken(4060, 1, 11, "Cannot open database """ & database & """ requested by the login. " & ex.Message)
            w.Done(2, 0, 0, False)
            Send(w)
            Return
        End Try
        If packetSize >= 512 AndAlso packetSize <= 32767 Then _packetSize = packetSize
        w.EnvChange(1, database, "master")
        w.EnvChangeBytes(7, Collation, New Byte() {})
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, _packetSize.ToString(), "4096")
        ' LOGINACK: interface, TDS 7.4, program name and version.
        Dim ack As New TokenWriter()
        ack.U8(1) : ack.Bytes(New Byte() {&H74, 0, 0, 4}) : ack.BVarChar("Microsoft SQL Server") : ack.Bytes(New Byte() {16, 0, 0, 0})
        w.U8(&HAD) : w.U16(ack.Length) : w.Bytes(ack.ToArray())
        w.Done(0, 0, 0, False)
        Send(w)
    End Sub

    Private Shared Function LoginString(msg As Byte(), at As Integer) As String
        Dim ib = BitConverter.ToUInt16(msg, at), cch = BitConverter.ToUInt16(msg, at + 2)
        Return Encoding.Unicode.GetString(msg, ib, cch * 2)
    End Function

    Private Sub HandleRequest(type As Byte, msg As Byte())
        Dim w As New TokenWriter()
        If _session Is Nothing Then Return
        If _resetRequested Then _session.Reset() : _resetRequested = False
        Dim r As New PacketReader(msg)
        ' ALL_HEADERS (TDS 7.2+): a total length that counts itself (bulk load data has none).
        If msg.Length >= 4 AndAlso type <> PktBulk Then
            Dim total = BitConverter.ToInt32(msg, 0)
            If total >= 4 AndAlso total <= msg.Length Then r.Pos = total
        End If
        _session.Output = w
        Try
            Select Case type
                Case PktSqlBatch
                    _session.RunBatch(Encoding.Unicode.GetString(msg, r.Pos, msg.Length - r.Pos))
                Case PktRpc
                    HandleRpc(r)
                Case PktTm
                    HandleTm(r)
                Case PktBulk
                    HandleBulk(r)
            End Select
        Catch ex As Exception
            Console.Error.WriteLine("request error: " & ex.ToString())
            w.ErrorToken(50000, 1, 16, ex.Message)
            w.Done(2, 0, 0, False)
        End Try
        Send(w)
    End Sub

    Private Sub HandleTm(r As PacketReader)
        ' Only begin, commit and rollback are handled, and the isolation level or transaction name
        ' after the request type is ignored, whereas SQL Server also serves savepoint and
        ' distributed-transaction requests.
        Dim req = r.U16()
        Select Case req
            Case 5 : _session.BeginClientTransaction()
            Case 7 : _session.CommitClientTransaction()
            Case 8 : _session.RollbackClientTransaction()
            Case Else : Throw New SqlError("Transaction request " & req & " is not supported.")
        End Select
        _session.Output.Done(0, 0, 0, False)
    End Sub

    ' Bulk load data (after an INSERT BULK batch): COLMETADATA (user type, flags, type info, name per column),
    ' ROW tokens with the values as RPC parameters carry them, DONE.
    Private Sub HandleBulk(r As PacketReader)
        If r.U8() <> &H81 Then Throw New SqlError("Bulk load data must start with COLMETADATA.")
        Dim types As New List(Of SqlType), names As New List(Of String)
        For i = 1 To r.U16()
            r.I32() : r.U16()
            types.Add(r.ReadTypeInfo())
            ' Text, ntext and image columns are refused, whereas SQL Server can bulk load them.
            If types(types.Count - 1).Tds = &H23 OrElse types(types.Count - 1).Tds = &H63 OrElse types(types.Count - 1).Tds = &H22 Then Throw New SqlError("Bulk load of text/image columns is not supported.")
            names.Add(r.UnicodeString(r.U8()))
        Next
        Dim rows As New List(Of Object())
        While r.Pos < r.Length AndAlso r.Peek() = &HD1
            r.U8()
            rows.Add(types.Select(Function(t) r.ReadValue(t)).ToArray())
        End While
        _session.BulkInsert(names, rows)
    End Sub

    Private Sub HandleRpc(r As PacketReader)
        Dim nameLen = r.U16()
        Dim procName As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Only procedure id 10 gets its name, whereas SQL Server also runs the other numbered
            ' system procedures, such as sp_prepare and sp_execute, by id.
            procName = If(id = 10, "sp_executesql", "#proc" & id)
        Else
            procName = r.UnicodeString(nameLen)
        End If
        r.U16() ' option flags
        Dim args As New List(Of RpcParam)
        While r.Pos < r.Length
            Dim p As New RpcParam()
            p.Name = r.UnicodeString(r.U8())
            p.Output = (r.U8() And 1) <> 0
            p.Type = r.ReadTypeInfo()
            p.Value = r.ReadValue(p.Type)
            args.Add(p)
            ' The loop stops at the batch separator, so any later RPCs in the same message never
            ' run, whereas SQL Server runs each of them in turn.
            If r.Pos < r.Length AndAlso (r.Peek() = &H80 OrElse r.Peek() = &HFF) Then Exit While
        End While
        _session.RunRpc(procName, args)
    End Sub
End Class

Public Class RpcParam
    Public Name As String
    Public Output As Boolean
    Public Type As SqlType
    Public Value As Object
End Class

''' <summary>Reads TDS values from a request message.</summary>
Public Class PacketReader
    Private ReadOnly _b As Byte()
    Public Pos As Integer
    Public Sub New(b As Byte())
        _b = b
    End Sub
    Public ReadOnly Property Length As Integer
        Get
            Return _b.Length
        End Get
    End Property
    Public Function Peek() As Byte
        Return _b(Pos)
    End Function
    Public Function U8() As Byte
        Pos += 1 : Return _b(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(_b, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(_b, Pos - 4)
    End Function
    Public Function Take(n As Integer) As Byte()
        Dim a(n - 1) As Byte
        Buffer.BlockCopy(_b, Pos, a, 0, n) : Pos += n
        Return a
    End Function
    Public Function UnicodeString(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(_b, Pos - chars * 2, chars * 2)
    End Function

    Public Function ReadTypeInfo() As SqlType
        Dim t As New SqlType() With {.Tds = U8()}
        Select Case t.Tds
            Case &H26 : t.Length = U8() : t.Name = If(t.Length = 1, "tinyint", If(t.Length = 2, "smallint", If(t.Length = 4, "int", "bigint")))
            Case &H30 : t.Name = "tinyint" : t.Fixed = 1
            Case &H34 : t.Name = "smallint" : t.Fixed = 2
            Case &H38 : t.Name = "int" : t.Fixed = 4
            Case &H7F : t.Name = "bigint" : t.Fixed = 8
            Case &H32 : t.Name = "bit" : t.Fixed = 1
            Case &H3E : t.Name = "float" : t.Fixed = 8
            Case &H3B : t.Name = "real" : t.Fixed = 4
            Case &H3D : t.Name = "datetime" : t.Fixed = 8
            Case &H3A : t.Name = "smalldatetime" : t.Fixed = 4
            Case &H3C : t.Name = "money" : t.Fixed = 8
            Case &H7A : t.Name = "smallmoney" : t.Fixed = 4
            Case &H68 : t.Length = U8() : t.Name = "bit"
            Case &H6D : t.Length = U8() : t.Name = If(t.Length = 4, "real", "float")
            Case &H6F : t.Length = U8() : t.Name = If(t.Length = 4, "smalldatetime", "datetime")
            Case &H6E : t.Length = U8() : t.Name = If(t.Length = 4, "smallmoney", "money")
            Case &H6A, &H6C : t.Length = U8() : t.Precision = U8() : t.Scale = U8() : t.Name = "decimal"
            Case &H24 : t.Length = U8() : t.Name = "uniqueidentifier"
            Case &H28 : t.Name = "date"
            Case &H29, &H2A, &H2B : t.Scale = U8() : t.Name = Select1(t.Tds - &H28, "time", "datetime2", "datetimeoffset")
            ' The five collation bytes are skipped, and char data is later decoded with the one
            ' fixed code page, whereas SQL Server uses the collation that was sent.
            Case &HE7, &HEF, &HA7, &HAF : t.Length = U16() : Take(5)
                t.Name = Select1(Array.IndexOf(New Integer() {&HAF, &HA7, &HEF, &HE7}, CInt(t.Tds)) + 1, "char", "varchar", "nchar", "nvarchar")
            Case &HA5, &HAD : t.Length = U16() : t.Name = "varbinary"
            Case &H23, &H63 : t.Length = I32() : Take(5) : t.Name = If(t.Tds = &H23, "text", "ntext")
            Case &H22 : t.Length = I32() : t.Name = "image"
            ' Types such as xml, sql_variant, user-defined types and table-valued parameters end
            ' up here and are refused, though SQL Server accepts them as parameters.
            Case Else : Throw New SqlError("Parameter type 0x" & t.Tds.ToString("X2") & " is not supported.")
        End Select
        Return t
    End Function

    Private Shared Function Select1(i As Integer, ParamArray names As String()) As String
        Return names(Math.Max(0, Math.Min(names.Length, i) - 1))
    End Function

    Public Function ReadValue(t As SqlType) As Object
        If t.Fixed > 0 Then Return Decode(t, Take(t.Fixed))
        Select Case t.Tds
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                If t.Length = &HFFFF Then Return DecodePlp(t)
                Dim n = U16()
                If n = &HFFFF Then Return Nothing
                Return Decode(t, Take(n))
            Case &H23, &H63, &H22
                Dim n = I32()
                If n < 0 Then Return Nothing
                Return Decode(t, Take(n))
            Case &H28
                Dim n = U8() : If n = 0 Then Return Nothing
                Dim d = Take(3) : Return Values.FormatDate(New DateTime(1, 1, 1).AddDays(d(0) Or (CInt(d(1)) << 8) Or (CInt(d(2)) << 16)))
            Case &H29, &H2A, &H2B
                Dim n = U8() : If n = 0 Then Return Nothing
                Dim d = Take(n)
                Dim tl = If(t.Tds = &H29, n, If(t.Tds = &H2B, n - 5, n - 3))
                Dim ticks As Long = 0
                For i = tl - 1 To 0 Step -1 : ticks = (ticks << 8) Or d(i) : Next
                For i = t.Scale To 6 : ticks *= 10 : Next
                If t.Tds = &H29 Then Return Values.FormatDate(New DateTime(1900, 1, 1).AddTicks(ticks))
                Dim days = d(tl) Or (CInt(d(tl + 1)) << 8) Or (CInt(d(tl + 2)) << 16)
                Return Values.FormatDate(New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks))
            Case Else
                Dim n = U8()
                If n = 0 Then Return Nothing
                Return Decode(t, Take(n))
        End Select
    End Function

    Private Function DecodePlp(t As SqlType) As Object
        Dim total = BitConverter.ToUInt64(Take(8), 0)
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Take(n), 0, n)
        Loop
        Return Decode(t, ms.ToArray())
    End Function

    Private Shared Function Decode(t As SqlType, d As Byte()) As Object
        Select Case t.Name
            Case "tinyint" : Return CLng(d(0))
            Case "smallint" : Return CLng(BitConverter.ToInt16(d, 0))
            Case "int" : Return CLng(BitConverter.ToInt32(d, 0))
            Case "bigint" : Return BitConverter.ToInt64(d, 0)
            Case "bit" : Return CLng(If(d(0) <> 0, 1, 0))
            Case "float" : Return BitConverter.ToDouble(d, 0)
            Case "real" : Return CDbl(BitConverter.ToSingle(d, 0))
            Case "money" : Return CDbl(((CLng(BitConverter.ToInt32(d, 0)) << 32) Or BitConverter.ToUInt32(d, 4)) / 10000D)
            Case "smallmoney" : Return CDbl(BitConverter.ToInt32(d, 0) / 10000D)
            Case "datetime"
                Return Values.FormatDate(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, 4) * 10 / 3.0)))
            Case "smalldatetime"
                Return Values.FormatDate(New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d, 0)).AddMinutes(BitConverter.ToUInt16(d, 2)))
            Case "decimal"
                Dim v As Decimal = New Decimal(BitConverter.ToInt32(d, 1), If(d.Length > 5, BitConverter.ToInt32(d, 5), 0), If(d.Length > 9, BitConverter.ToInt32(d, 9), 0), d(0) = 0, CByte(t.Scale))
                If t.Scale = 0 AndAlso Math.Abs(v) < Long.MaxValue Then Return CLng(v)
                Return CDbl(v)
            Case "uniqueidentifier" : Return New Guid(d).ToString().ToUpperInvariant()
            Case "char", "varchar", "text" : Return Values.Ansi.GetString(d)
            Case "nchar", "nvarchar", "ntext" : Return Encoding.Unicode.GetString(d)
            Case Else : Return d
        End Select
    End Function
End Class

''' <summary>Builds a TDS token stream.</summary>
Public Class TokenWriter
    Private ReadOnly _ms As New MemoryStream()
    Public ReadOnly Property Length As Integer
        Get
            Return CInt(_ms.Length)
        End Get
    End Property
    Public Function ToArray() As Byte()
        Return _ms.ToArray()
    End Function
    Public Sub U8(v As Byte)
        _ms.WriteByte(v)
    End Sub
    Public Sub U16(v As Integer)
        _ms.WriteByte(CByte(v And &HFF)) : _ms.WriteByte(CByte((v >> 8) And &HFF))
    End Sub
    Public Sub U16BE(v As Integer)
        _ms.WriteByte(CByte((v >> 8) And &HFF)) : _ms.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Bytes(b As Byte())
        _ms.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarChar(s As String)
        U8(CByte(s.Length)) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        U8(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
        U8(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub
    Public Sub EnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        U8(&HE3) : U16(3 + newValue.Length + oldValue.Length)
        U8(type) : U8(CByte(newValue.Length)) : Bytes(newValue) : U8(CByte(oldValue.Length)) : Bytes(oldValue)
    End Sub

    Public Sub Done(status As Integer, curCmd As Integer, count As Long, inProc As Boolean, Optional token As Byte = 0)
        U8(If(token <> 0, token, If(inProc, CByte(&HFF), CByte(&HFD))))
        U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ErrorToken(number As Integer, state As Byte, cls As Byte, message As String, Optional proc As String = "", Optional line As Integer = 1)
        Dim body As New TokenWriter()
        body.I32(number) : body.U8(state) : body.U8(cls) : body.USVarChar(message)
        ' The server name in every message is this fixed text, not the instance name that SQL
        ' Server sends.
        body.BVarChar("SQLSTANDIN") : body.BVarChar(proc) : body.I32(line)
        U8(&HAA) : U16(body.Length) : Bytes(body.ToArray())
    End Sub

    Public Sub Info(message As String)
        Dim body As New TokenWriter()
        body.I32(0) : body.U8(1) : body.U8(0) : body.USVarChar(message)
        body.BVarChar("SQLSTANDIN") : body.BVarChar("") : body.I32(1)
        U8(&HAB) : U16(body.Length) : Bytes(body.ToArray())
    End Sub

    Public Sub ReturnStatus(v As Integer)
        U8(&H79) : I32(v)
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, t As SqlType, v As Object)
        U8(&HAC) : U16(ordinal) : BVarChar(name) : U8(1) : I32(0) : U16(1)
        TypeInfo(t) : Value(t, v)
    End Sub

    Public Sub ColMetadata(cols As List(Of ResultColumn))
        U8(&H81) : U16(cols.Count)
        For Each c In cols
            I32(0) : U16(&H9) ' nullable, updateable unknown
            TypeInfo(c.Type)
            ' The table name sent for text and image columns is always the fixed "t", not the
            ' source table that SQL Server reports.
            If c.Type.WireTds = &H63 OrElse c.Type.WireTds = &H22 Then U8(1) : USVarChar("t")
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(cols As List(Of ResultColumn), values As Object())
        U8(&HD1)
        For i = 0 To cols.Count - 1
            Value(cols(i).Type, values(i))
        Next
    End Sub

    ''' <summary>TYPE_INFO for the nullable wire form of a type.</summary>
    Public Sub TypeInfo(t As SqlType)
        Dim tds = t.WireTds
        U8(tds)
        Select Case tds
            Case &H26, &H68, &H6D, &H6F, &H6E : U8(CByte(t.WireLength))
            Case &H6A : U8(17) : U8(CByte(t.Precision)) : U8(CByte(t.Scale))
            Case &HE7 : U16(t.WireLength) : Bytes(TdsConnection.Collation)
            Case &HA5 : U16(8000)
            Case &H63 : I32(&H7FFFFFFF) : Bytes(TdsConnection.Collation)
            Case &H22 : I32(&H7FFFFFFF)
        End Select
    End Sub

    Public Sub Value(t As SqlType, v As Object)
        Dim tds = t.WireTds
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            Select Case tds
                Case &HE7, &HA5 : U16(&HFFFF)
                Case &H63, &H22 : U8(0)
                Case Else : U8(0)
            End Select
            Return
        End If
        Select Case tds
            Case &H26
                Dim n = Values.ToLong(v)
                U8(CByte(t.WireLength))
                Select Case t.WireLength
                    Case 1 : U8(CByte(n And &HFF))
                    Case 2 : U16(CInt(n And &HFFFF))
                    Case 4 : I32(CInt(n))
                    Case Else : I64(n)
                End Select
            Case &H68 : U8(1) : U8(If(Values.ToLong(v) <> 0, CByte(1), CByte(0)))
            Case &H6D
                U8(CByte(t.WireLength))
                If t.WireLength = 4 Then Bytes(BitConverter.GetBytes(CSng(Values.ToDouble(v)))) Else Bytes(BitConverter.GetBytes(Values.ToDouble(v)))
            Case &H6E
                Dim m = CLng(Math.Round(Values.ToDecimal(v) * 10000D))
                If t.WireLength = 4 Then
                    U8(4) : I32(CInt(m))
                Else
                    U8(8) : I32(CInt(m >> 32)) : Bytes(BitConverter.GetBytes(CUInt(m And &HFFFFFFFFL)))
                End If
            Case &H6A
                Dim d = Math.Round(Values.ToDecimal(v), Math.Min(t.Scale, 28))
                Dim scaled = Decimal.Truncate(Math.Abs(d) * CDec(Math.Pow(10, t.Scale)))
                Dim bits = Decimal.GetBits(scaled)
                U8(17) : U8(If(d < 0, CByte(0), CByte(1)))
                I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
            Case &H6F
                Dim dt = Values.ToDate(v)
                If t.WireLength = 4 Then
                    U8(4) : U16(CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays)) : U16(CInt(dt.TimeOfDay.TotalMinutes))
                Else
                    U8(8) : I32(CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays))
                    I32(CInt(Math.Round(dt.TimeOfDay.Ticks / 10000.0 * 0.3)))
                End If
            Case &HE7
                Dim s = Values.ToText(v)
                If t.PadTo > 0 AndAlso s.Length < t.PadTo Then s = s.PadRight(t.PadTo)
                Dim b = Encoding.Unicode.GetBytes(s)
                U16(b.Length) : Bytes(b)
            Case &H63
                Dim b = Encoding.Unicode.GetBytes(Values.ToText(v))
                U8(16) : Bytes(New Byte(15) {}) : Bytes(New Byte(7) {}) : I32(b.Length) : Bytes(b)
            Case &HA5
                Dim b = Values.ToBytes(v) : U16(b.Length) : Bytes(b)
            Case &H22
                Dim b = Values.ToBytes(v)
                U8(16) : Bytes(New Byte(15) {}) : Bytes(New Byte(7) {}) : I32(b.Length) : Bytes(b)
        End Select
    End Sub
End Class

''' <summary>A SQL Server type, as declared or as sent on the wire.</summary>
Public Class SqlType
    Public Name As String = "int"
    Public Length As Integer
    Public Precision As Integer = 18
    Public Scale As Integer
    Public Tds As Byte
    Public Fixed As Integer
    Public PadTo As Integer
    Public IsMax As Boolean

    Public Shared Function Parse(decl As String) As SqlType
        If String.IsNullOrWhiteSpace(decl) Then Return Nothing
        Dim s = decl.Trim().ToLowerInvariant().Replace("[", "").Replace("]", "")
        Dim t As New SqlType()
        Dim p = s.IndexOf("("c)
        Dim args As String() = {}
        If p >= 0 Then
            args = s.Substring(p + 1).TrimEnd(")"c, " "c).Split(","c)
            s = s.Substring(0, p).Trim()
        End If
        If s.StartsWith("dbo.") Then s = s.Substring(4)
        Select Case s
            Case "integer" : s = "int"
            Case "numeric", "dec" : s = "decimal"
            Case "double precision" : s = "float"
            Case "sysname" : s = "nvarchar" : args = {"128"}
            ' datetime2, date and datetimeoffset become plain datetime and lose their wider range,
            ' finer precision and offset, which SQL Server keeps as separate types.
            Case "datetime2", "date", "datetimeoffset" : s = "datetime"
            Case "character" : s = "char"
        End Select
        t.Name = s
        If args.Length > 0 Then
            If args(0).Trim() = "max" OrElse args(0).Trim() = "-1" Then
                t.IsMax = True
            Else
                Dim n As Integer
                Integer.TryParse(args(0).Trim(), n)
                If s = "decimal" Then t.Precision = n Else t.Length = n
                If args.Length > 1 Then Integer.TryParse(args(1).Trim(), t.Scale)
            End If
        ElseIf s = "decimal" Then
            t.Precision = 18 : t.Scale = 0
        ElseIf s = "char" OrElse s = "varchar" OrElse s = "nchar" OrElse s = "nvarchar" Then
            ' varchar and nvarchar without a length always get 30 and char and nchar get 1,
            ' whereas SQL Server gives 1 in declarations and 30 only in CAST and CONVERT.
            t.Length = If(s.EndsWith("char") AndAlso s.Contains("var"), 30, 1)
        End If
        Return t
    End Function

    Public ReadOnly Property IsText As Boolean
        Get
            Return Name.Contains("char") OrElse Name = "text" OrElse Name = "ntext" OrElse Name = "uniqueidentifier" OrElse Name = "xml"
        End Get
    End Property
    Public ReadOnly Property IsDate As Boolean
        Get
            Return Name.Contains("date") OrElse Name = "time"
        End Get
    End Property
    Public ReadOnly Property IsInteger As Boolean
        Get
            Return Name = "int" OrElse Name = "bigint" OrElse Name = "smallint" OrElse Name = "tinyint" OrElse Name = "bit"
        End Get
    End Property
    Public ReadOnly Property IsNumeric As Boolean
        Get
            Return IsInteger OrElse Name = "decimal" OrElse Name.Contains("money") OrElse Name = "float" OrElse Name = "real"
        End Get
    End Property

    Public ReadOnly Property WireTds As Byte
        Get
            Select Case Name
                Case "int", "bigint", "smallint", "tinyint" : Return &H26
                Case "bit" : Return &H68
                Case "float", "real" : Return &H6D
                Case "money", "smallmoney" : Return &H6E
                Case "decimal" : Return &H6A
                Case "datetime", "smalldatetime", "time" : Return &H6F
                Case "text", "ntext", "xml" : Return &H63
                ' varbinary(max) goes out as image rather than in the partially length-prefixed
                ' form that SQL Server uses.
                Case "varbinary", "binary", "timestamp", "rowversion" : Return If(IsMax, CByte(&H22), CByte(&HA5))
                Case "image" : Return &H22
                ' char, varchar, nchar, nvarchar, uniqueidentifier and any other unlisted type go
                ' out as nvarchar, or as ntext for max or beyond 4000, whereas SQL Server keeps
                ' each type's own wire form and sends max types in partially length-prefixed form.
                Case Else : Return If(IsMax OrElse Length > 4000, CByte(&H63), CByte(&HE7))
            End Select
        End Get
    End Property

    Public ReadOnly Property WireLength As Integer
        Get
            Select Case Name
                Case "tinyint", "bit" : Return 1
                Case "smallint" : Return 2
                Case "int", "real", "smallmoney", "smalldatetime" : Return 4
                Case "bigint", "float", "money", "datetime", "time" : Return 8
                Case Else : Return Math.Max(2, Math.Min(8000, If(Length <= 0, 4000, Length) * 2))
            End Select
        End Get
    End Property

    Public Function Clone() As SqlType
        Return DirectCast(MemberwiseClone(), SqlType)
    End Function

    Public Overrides Function ToString() As String
        If Name = "decimal" Then Return "decimal(" & Precision & "," & Scale & ")"
        If Name.Contains("char") OrElse Name.Contains("binary") Then Return Name & "(" & If(IsMax, "-1", CStr(Math.Max(1, Length))) & ")"
        Return Name
    End Function
End Class
