' Part of SqlServerStandIn, the stand-in for SQL Server that speaks TDS over loopback and hands
' statements to SQLite: the TDS tokens of a reply, in order, before they are cut into packets.
' Token layouts follow MS-TDS for TDS 7.4 (all integers little-endian).
Imports System.IO
Imports System.Text

Class TokenWriter
    Private ReadOnly buffer As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(buffer)

    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, ignore case/kana/width, sort id 52 (code page 1252).
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Const DoneFinal As Integer = 0, DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10, DoneAttention As Integer = &H20

    Function ToArray() As Byte()
        Return buffer.ToArray()
    End Function

    Private Sub U8(value As Integer)
        w.Write(CByte(value))
    End Sub

    Private Sub U16(value As Integer)
        w.Write(CUShort(value))
    End Sub

    Private Sub Chars(s As String)
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub BVarChar(s As String)
        U8(s.Length)
        Chars(s)
    End Sub

    ' ENVCHANGE with string values (1 database, 4 packet size).
    Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        U8(&HE3)
        U16(3 + 2 * (newValue.Length + oldValue.Length))
        U8(type)
        BVarChar(newValue)
        BVarChar(oldValue)
    End Sub

    ' ENVCHANGE 7: the collation SqlClient uses for the character parameters it sends.
    Sub EnvChangeCollation()
        U8(&HE3)
        U16(8)
        U8(7)
        U8(5)
        w.Write(Collation)
        U8(0)
    End Sub

    Sub LoginAck()
        Const name As String = "Microsoft SQL Server"
        U8(&HAD)
        U16(1 + 4 + 1 + 2 * name.Length + 4)
        U8(1)                                ' interface: T-SQL
        w.Write(New Byte() {&H74, 0, 0, 4})  ' TDS 7.4, high byte first
        BVarChar(name)
        w.Write(New Byte() {15, 0, 7, 208})  ' server version 15.0.2000
    End Sub

    ' ERROR token; class 16 makes SqlClient throw a SqlException.
    Sub ErrorToken(number As Integer, message As String)
        If message.Length > 4000 Then message = message.Substring(0, 4000)
        U8(&HAA)
        U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 1 + 4)
        w.Write(number)
        U8(1)             ' state
        U8(16)            ' class
        U16(message.Length)
        Chars(message)
        U8(0)             ' server name: SqlClient then uses its own
        U8(0)             ' procedure name
        w.Write(1)        ' line number
    End Sub

    ' DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF).
    Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        U8(token)
        U16(status)
        U16(curCmd)
        w.Write(count)
    End Sub

    Sub ReturnStatus(value As Integer)
        U8(&H79)
        w.Write(value)
    End Sub

    Sub ColMetadata(columns As List(Of Column))
        U8(&H81)
        U16(columns.Count)
        For Each c In columns
            w.Write(0UI)      ' user type
            U16(1)            ' flags: nullable
            Select Case c.Kind
                Case SqlKind.Int : U8(&H26) : U8(4)
                Case SqlKind.BigInt : U8(&H26) : U8(8)
                Case SqlKind.Bit : U8(&H68) : U8(1)
                Case SqlKind.Float : U8(&H6D) : U8(8)
                Case SqlKind.DateTime : U8(&H6F) : U8(8)
                Case SqlKind.NVarChar : U8(&HE7) : U16(If(c.IsMax, &HFFFF, 8000)) : w.Write(Collation)
                Case SqlKind.VarBinary : U8(&HA5) : U16(If(c.IsMax, &HFFFF, 8000))
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    Sub Row(columns As List(Of Column), values As Object())
        U8(&HD1)
        For i = 0 To columns.Count - 1
            Dim v = values(i)
            Dim c = columns(i)
            If v Is Nothing AndAlso c.Kind <> SqlKind.NVarChar AndAlso c.Kind <> SqlKind.VarBinary Then
                U8(0)   ' NULL of a nullable fixed-size type
                Continue For
            End If
            Select Case c.Kind
                Case SqlKind.Int : U8(4) : w.Write(CInt(v))
                Case SqlKind.BigInt : U8(8) : w.Write(CLng(v))
                Case SqlKind.Bit : U8(1) : U8(If(CBool(v), 1, 0))
                Case SqlKind.Float : U8(8) : w.Write(CDbl(v))
                Case SqlKind.DateTime
                    ' days since 1900-01-01, then 1/300 seconds since midnight
                    Dim d = CDate(v)
                    Dim days = (d.Date - New Date(1900, 1, 1)).Days
                    Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                    If ticks >= 300L * 86400 Then days += 1 : ticks -= 300L * 86400
                    U8(8) : w.Write(days) : w.Write(CInt(ticks))
                Case SqlKind.NVarChar : VarData(If(v Is Nothing, Nothing, Encoding.Unicode.GetBytes(CStr(v))), c.IsMax)
                Case SqlKind.VarBinary : VarData(CType(v, Byte()), c.IsMax)
            End Select
        Next
    End Sub

    ' A variable-length value: 2-byte length, or for (max) columns PLP chunks.
    Private Sub VarData(data As Byte(), isMax As Boolean)
        If Not isMax Then
            U16(If(data Is Nothing, &HFFFF, data.Length))
        ElseIf data Is Nothing Then
            w.Write(ULong.MaxValue)
            Return
        Else
            w.Write(CULng(data.Length))
            If data.Length > 0 Then w.Write(CUInt(data.Length))
        End If
        If data IsNot Nothing Then w.Write(data)
        If isMax Then w.Write(0UI)  ' PLP terminator
    End Sub

    ' The tokens of one statement's result.
    Sub Result(r As StatementResult, doneToken As Integer, more As Boolean)
        Dim status = If(more, DoneMore, DoneFinal)
        If r.Columns IsNot Nothing Then
            ColMetadata(r.Columns)
            For Each values In r.Rows
                Row(r.Columns, values)
            Next
            Done(doneToken, status Or DoneCount, &HC1, r.Rows.Count)
            Return
        End If
        Dim curCmd = Array.IndexOf({"SELECT", "", "INSERT", "DELETE", "UPDATE"}, r.Verb)
        If curCmd >= 2 Then
            Done(doneToken, status Or DoneCount, &HC1 + curCmd, Math.Max(r.Affected, 0))
        Else
            Done(doneToken, status, 0, 0)
        End If
    End Sub
End Class
