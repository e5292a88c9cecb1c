' Part of SqlServerStandIn, the stand-in for SQL Server that speaks TDS over loopback and hands
' statements to SQLite: one client connection, from PRELOGIN to its last request.
' Handled messages: PRELOGIN (answered: encryption not supported), LOGIN7 (any user and password),
' SQL batch, RPC of sp_executesql (ProcID 10 or by name) and attention. A message may come in
' several packets; replies are cut into packets of the negotiated packet size.
Imports System.IO
Imports System.Numerics
Imports System.Text

Class TdsSession
    Private ReadOnly net As Stream
    Private ReadOnly db As Microsoft.Data.Sqlite.SqliteConnection
    Private packetSize As Integer = 4096

    Sub New(net As Stream, db As Microsoft.Data.Sqlite.SqliteConnection)
        Me.net = net
        Me.db = db
    End Sub

    Sub Run()
        Do
            Dim type As Byte
            Dim message = ReadMessage(type)
            If message Is Nothing Then Return
            Dim reply As New TokenWriter()
            Dim newPacketSize = packetSize
            Select Case type
                Case &H12 : Send(PreLoginReply()) : Continue Do
                Case &H10 : newPacketSize = Login(message, reply)
                Case &H1 : Batch(message, reply)
                Case &H3 : Rpc(message, reply)
                Case &H6 : reply.Done(&HFD, TokenWriter.DoneAttention, 0, 0)
                Case Else
                    reply.ErrorToken(50000, $"TDS message type 0x{type:X2} is not supported by the stand-in")
                    reply.Done(&HFD, TokenWriter.DoneError, 0, 0)
            End Select
            Send(reply.ToArray())
            packetSize = newPacketSize
        Loop
    End Sub

    ' The payload of one message, joined from its packets (8-byte header each, last one has
    ' status bit 1); Nothing when the client has closed the connection.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadFully(header) Then Return Nothing
            type = header(0)
            Dim payload(((CInt(header(2)) << 8) Or header(3)) - 9) As Byte
            If Not ReadFully(payload) Then Return Nothing
            body.Write(payload, 0, payload.Length)
            If (header(1) And 1) <> 0 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFully(buffer As Byte()) As Boolean
        Try
            net.ReadExactly(buffer, 0, buffer.Length)
            Return True
        Catch ex As EndOfStreamException
            Return False
        End Try
    End Function

    ' Sends a reply (type 4, tabular result) in packets of at most packetSize bytes.
    Private Sub Send(data As Byte())
        Dim offset = 0, packetId = 1
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - offset)
            Dim packet(n + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(offset + n = data.Length, 1, 0))
            packet(2) = CByte((n + 8) >> 8)
            packet(3) = CByte((n + 8) And &HFF)
            packet(6) = CByte(packetId And &HFF)
            Buffer.BlockCopy(data, offset, packet, 8, n)
            net.Write(packet, 0, packet.Length)
            offset += n
            packetId += 1
        Loop While offset < data.Length
    End Sub

    Private Shared Function PreLoginReply() As Byte()
        Return New Byte() {
            0, 0, 21, 0, 6,       ' VERSION at 21, 6 bytes
            1, 0, 27, 0, 1,       ' ENCRYPTION at 27
            2, 0, 28, 0, 1,       ' INSTOPT at 28
            4, 0, 29, 0, 1,       ' MARS at 29
            &HFF,
            15, 0, 7, 208, 0, 0,  ' version 15.0.2000
            2,                    ' encryption not supported: no TLS
            0,                    ' instance accepted
            0}                    ' no MARS
    End Function

    ' LOGIN7: any user and password; the packet size asked for (offset 8) and the database
    ' (offset/length at 68/70) are echoed. Returns the packet size for the replies after this one.
    Private Function Login(m As Byte(), reply As TokenWriter) As Integer
        Dim asked = BitConverter.ToInt32(m, 8)
        Dim size = If(asked >= 512 AndAlso asked <= 32767, asked, 4096)
        Dim database = Encoding.Unicode.GetString(m, BitConverter.ToUInt16(m, 68), 2 * BitConverter.ToUInt16(m, 70))
        reply.EnvChange(1, If(database = "", "master", database), "master")
        reply.EnvChangeCollation()
        reply.LoginAck()
        reply.EnvChange(4, size.ToString(), packetSize.ToString())
        reply.Done(&HFD, TokenWriter.DoneFinal, 0, 0)
        Return size
    End Function

    ' SQL batch: ALL_HEADERS (its length first), then the text.
    Private Sub Batch(m As Byte(), reply As TokenWriter)
        Dim start = BitConverter.ToInt32(m, 0)
        Execute(Encoding.Unicode.GetString(m, start, m.Length - start), New Dictionary(Of String, Object), reply, False)
    End Sub

    ' RPC: ALL_HEADERS, procedure (name, or 0xFFFF and an id), option flags, then parameters
    ' (name, status, type info, value). sp_executesql: statement, declarations, values.
    Private Sub Rpc(m As Byte(), reply As TokenWriter)
        Dim statement As String
        Dim parameters As New Dictionary(Of String, Object)
        Try
            Dim p As New ParamReader(m, BitConverter.ToInt32(m, 0))
            Dim nameLength = p.U16()
            Dim isExecuteSql = If(nameLength = &HFFFF, p.U16() = 10, p.Text(nameLength).EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase))
            If Not isExecuteSql Then Throw New NotSupportedException("only sp_executesql can be called on the stand-in")
            p.U16()
            Dim values As New List(Of Object)
            While p.Position < m.Length AndAlso m(p.Position) < &H80   ' 0x80 and up would start another RPC
                Dim name = p.Text(p.U8()).ToLowerInvariant()
                p.U8()                                                 ' status flags
                Dim value = p.Value()
                If values.Count >= 2 Then parameters(name) = value
                values.Add(value)
            End While
            statement = CStr(values(0))
        Catch ex As Exception
            reply.ErrorToken(50000, ex.Message)
            reply.Done(&HFE, TokenWriter.DoneError, 0, 0)
            Return
        End Try
        Execute(statement, parameters, reply, True)
    End Sub

    ' Runs each statement; rows and counts go back per statement (DONE in a batch, DONEINPROC
    ' in sp_executesql, which ends with DONEPROC). The first failure ends the request with an
    ' ERROR token.
    Private Sub Execute(sql As String, parameters As Dictionary(Of String, Object), reply As TokenWriter, inProc As Boolean)
        Dim doneToken = If(inProc, &HFF, &HFD)
        Dim statements = TSql.Split(sql)
        Dim failed = False
        For i = 0 To statements.Count - 1
            Dim more = inProc OrElse i < statements.Count - 1
            Try
                reply.Result(SqliteRunner.Run(db, TSql.Translate(statements(i)), parameters), doneToken, more)
            Catch ex As Exception
                reply.ErrorToken(50000, ex.Message)
                reply.Done(doneToken, TokenWriter.DoneError Or If(inProc, TokenWriter.DoneMore, 0), 0, 0)
                failed = True
                Exit For
            End Try
        Next
        If inProc Then
            reply.ReturnStatus(If(failed, 1, 0))
            reply.Done(&HFE, If(failed, TokenWriter.DoneError, TokenWriter.DoneFinal), 0, 0)
        ElseIf statements.Count = 0 Then
            reply.Done(&HFD, TokenWriter.DoneFinal, 0, 0)
        End If
    End Sub
End Class

' Reads RPC parameter values, as SqlClient sends them, into SQLite values: Long, Double, String
' (also for datetimes, as 'yyyy-MM-dd HH:mm:ss.fff'), Byte(); Nothing for NULL.
Class ParamReader
    Private ReadOnly m As Byte()
    Public Position As Integer

    Sub New(m As Byte(), position As Integer)
        Me.m = m
        Me.Position = position
    End Sub

    Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(m, Position, b, 0, n)
        Position += n
        Return b
    End Function

    Function U8() As Integer
        Position += 1
        Return m(Position - 1)
    End Function

    Function U16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(m, Position - 2)
    End Function

    Function I32() As Integer
        Position += 4
        Return BitConverter.ToInt32(m, Position - 4)
    End Function

    Function Text(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(2 * chars))
    End Function

    Function Value() As Object
        Dim type = U8()
        Select Case type
            Case &H26, &H68, &H6D, &H6F         ' INTN, BITN, FLTN, DATETIMN: max length, length, value
                U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Select Case type
                    Case &H26 : Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68 : Return CLng(If(b(0) = 0, 0, 1))
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case Else
                        If n = 4 Then   ' smalldatetime: days since 1900-01-01, minutes
                            Return DateText(New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2)))
                        End If          ' datetime: days since 1900-01-01, 1/300 seconds
                        Return DateText(New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddTicks(CLng(BitConverter.ToUInt32(b, 4) * TimeSpan.TicksPerSecond / 300.0)))
                End Select
            Case &H28, &H2A                     ' DATE: length, days; DATETIME2: scale, length, time, days
                Dim scale = If(type = &H2A, U8(), 0)
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim time As Long = 0
                For k = 0 To n - 4
                    time = time Or (CLng(U8()) << (8 * k))
                Next
                Dim days = U8() Or (U8() << 8) Or (U8() << 16)
                Return DateText(New Date(1, 1, 1).AddDays(days).AddTicks(time * CLng(10 ^ (7 - scale))))
            Case &H6A, &H6C                     ' DECIMALN, NUMERICN: max length, precision, scale, length, sign, magnitude
                U8()
                U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim sign = If(U8() = 1, 1, -1)
                Dim magnitude As New BigInteger(Bytes(n - 1), isUnsigned:=True)
                If scale = 0 AndAlso magnitude <= Long.MaxValue Then Return sign * CLng(magnitude)
                Return sign * CDbl(magnitude) / 10 ^ scale
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR, NCHAR, VARCHAR, CHAR, VARBINARY, BINARY
                Dim maxLength = U16()
                If type <> &HA5 AndAlso type <> &HAD Then Bytes(5)   ' collation
                If maxLength = &HFFFF Then Return Decode(type, Plp())
                Dim n = U16()
                Return Decode(type, If(n = &HFFFF, Nothing, Bytes(n)))
            Case &H63, &H23, &H22               ' NTEXT, TEXT, IMAGE: max length, collation, length
                I32()
                If type <> &H22 Then Bytes(5)
                Dim n = I32()
                Return Decode(type, If(n = -1, Nothing, Bytes(n)))
            Case Else
                Throw New NotSupportedException($"parameter type 0x{type:X2} is not supported by the stand-in")
        End Select
    End Function

    ' Partially length-prefixed data: total length (all ones for NULL), chunks, a zero chunk.
    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(Bytes(8), 0)
        If total = ULong.MaxValue Then Return Nothing
        Dim data As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Return data.ToArray()
            data.Write(Bytes(n), 0, n)
        Loop
    End Function

    Private Shared Function Decode(type As Integer, data As Byte()) As Object
        If data Is Nothing Then Return Nothing
        Select Case type
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            Case &HA7, &HAF, &H23 : Return CodePage1252.GetString(data)
            Case Else : Return data
        End Select
    End Function

    Private Shared ReadOnly CodePage1252 As Encoding = GetCodePage1252()

    Private Shared Function GetCodePage1252() As Encoding
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Return Encoding.GetEncoding(1252)
    End Function
End Class
