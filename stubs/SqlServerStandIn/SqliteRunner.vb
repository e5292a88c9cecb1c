' Part of SqlServerStandIn, the stand-in for SQL Server that speaks TDS over loopback and hands
' statements to SQLite: runs one translated statement and types its result for TDS.
' A column's TDS type comes from its declared type in the schema (as SQLite keeps it):
'   *BIGINT* -> bigint; other *INT* -> int; BIT/BOOL -> bit; *DATE*/*TIME* -> datetime;
'   FLOAT/REAL/DOUBLE/DECIMAL/NUMERIC/MONEY -> float; *BINARY*/BLOB/IMAGE -> varbinary;
'   anything else (nvarchar, varchar, text...) -> nvarchar.
' An expression has no declared type, and neither has INTEGER PRIMARY KEY to SQLite; their values
' decide: integers -> int (bigint if one does not fit), reals -> float, blobs -> varbinary,
' text -> datetime when every value looks like 'yyyy-MM-dd HH:mm:ss[.fff]' (as GETDATE() and
' stored datetimes do), else nvarchar. Without values: INTEGER -> int, REAL -> float, else nvarchar.
' Text longer than 4000 characters, or binary longer than 8000 bytes, goes out as (max).
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

Enum SqlKind
    Int
    BigInt
    Bit
    Float
    DateTime
    NVarChar
    VarBinary
End Enum

Class Column
    Public Name As String
    Public Kind As SqlKind
    Public IsMax As Boolean
End Class

Class StatementResult
    Public Verb As String              ' first word of the statement, upper case
    Public Columns As List(Of Column)  ' Nothing when the statement returns no rows
    Public Rows As New List(Of Object())
    Public Affected As Integer
End Class

Module SqliteRunner
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly IsoDate As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d{1,7})?$")

    ' Parameters are keyed by lower-case name with '@'; a value Nothing is NULL.
    Function Run(db As SqliteConnection, sql As String, parameters As Dictionary(Of String, Object)) As StatementResult
        Using cmd = db.CreateCommand()
            cmd.CommandText = sql
            For Each p In parameters
                cmd.Parameters.AddWithValue(p.Key, If(p.Value, DBNull.Value))
            Next
            Using reader = cmd.ExecuteReader()
                Dim result As New StatementResult With {.Verb = Regex.Match(sql, "^\s*(\w*)").Groups(1).Value.ToUpperInvariant()}
                If reader.FieldCount = 0 Then
                    result.Affected = reader.RecordsAffected
                    Return result
                End If
                Dim declared(reader.FieldCount - 1) As String
                For i = 0 To declared.Length - 1
                    declared(i) = DeclaredType(reader, i)
                Next
                Dim raw As New List(Of Object())
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    raw.Add(values)
                End While
                result.Columns = New List(Of Column)
                For i = 0 To declared.Length - 1
                    Dim column = New Column With {.Name = reader.GetName(i), .Kind = KindOf(declared(i), raw, i)}
                    result.Columns.Add(column)
                Next
                For Each values In raw
                    Dim row(values.Length - 1) As Object
                    For i = 0 To values.Length - 1
                        row(i) = ConvertTo(values(i), result.Columns(i).Kind)
                        If TypeOf row(i) Is String Then result.Columns(i).IsMax = result.Columns(i).IsMax OrElse CStr(row(i)).Length > 4000
                        If TypeOf row(i) Is Byte() Then result.Columns(i).IsMax = result.Columns(i).IsMax OrElse CType(row(i), Byte()).Length > 8000
                    Next
                    result.Rows.Add(row)
                Next
                Return result
            End Using
        End Using
    End Function

    ' The declared type, upper case. Microsoft.Data.Sqlite answers INTEGER, REAL, TEXT or BLOB
    ' from the value when there is none (an expression); KindOf treats those names so.
    Private Function DeclaredType(reader As SqliteDataReader, i As Integer) As String
        Try
            Return If(reader.GetDataTypeName(i), "").ToUpperInvariant()
        Catch ex As InvalidOperationException
            Return ""
        End Try
    End Function

    Private Function KindOf(declared As String, rows As List(Of Object()), i As Integer) As SqlKind
        Dim byValue = declared = "" OrElse declared = "INTEGER" OrElse declared = "REAL" OrElse declared = "TEXT" OrElse declared = "BLOB"
        If Not byValue Then
            If declared.Contains("BIGINT") Then Return SqlKind.BigInt
            If declared.Contains("INT") Then Return SqlKind.Int
            If declared.StartsWith("BIT") OrElse declared.StartsWith("BOOL") Then Return SqlKind.Bit
            If declared.Contains("DATE") OrElse declared.Contains("TIME") Then Return SqlKind.DateTime
            For Each word In {"FLOA", "REAL", "DOUB", "DEC", "NUMERIC", "MONEY"}
                If declared.Contains(word) Then Return SqlKind.Float
            Next
            If declared.Contains("BINARY") OrElse declared.Contains("BLOB") OrElse declared = "IMAGE" Then Return SqlKind.VarBinary
            Return SqlKind.NVarChar
        End If
        Dim values = rows.Select(Function(r) r(i)).Where(Function(v) v IsNot DBNull.Value).ToList()
        If values.Count = 0 Then Return If(declared = "INTEGER", SqlKind.Int, If(declared = "REAL", SqlKind.Float, SqlKind.NVarChar))
        If values.All(Function(v) TypeOf v Is Long) Then
            Return If(values.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), SqlKind.Int, SqlKind.BigInt)
        End If
        If values.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Double) Then Return SqlKind.Float
        If values.All(Function(v) TypeOf v Is Byte()) Then Return SqlKind.VarBinary
        If values.All(Function(v) TypeOf v Is String AndAlso IsoDate.IsMatch(CStr(v))) Then Return SqlKind.DateTime
        Return SqlKind.NVarChar
    End Function

    ' A stored SQLite value as the .NET value of the column's kind; DBNull becomes Nothing.
    ' A value that does not fit (e.g. text in an int column) throws, and the client gets an error.
    Private Function ConvertTo(value As Object, kind As SqlKind) As Object
        If value Is DBNull.Value Then Return Nothing
        Select Case kind
            Case SqlKind.Int : Return Convert.ToInt32(value, Inv)
            Case SqlKind.BigInt : Return Convert.ToInt64(value, Inv)
            Case SqlKind.Float : Return Convert.ToDouble(value, Inv)
            Case SqlKind.Bit
                Dim s = TryCast(value, String)
                If s IsNot Nothing AndAlso Boolean.TryParse(s.Trim(), Nothing) Then Return Boolean.Parse(s.Trim())
                Return Convert.ToDouble(value, Inv) <> 0
            Case SqlKind.DateTime
                If TypeOf value Is String Then Return Date.Parse(CStr(value), Inv, DateTimeStyles.None)
                Throw New InvalidCastException($"{value} is not a date")
            Case SqlKind.VarBinary
                Return If(TryCast(value, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(value, Inv)))
            Case Else
                Dim bytes = TryCast(value, Byte())
                Return If(bytes IsNot Nothing, Encoding.UTF8.GetString(bytes), Convert.ToString(value, Inv))
        End Select
    End Function

    ' How datetime values (parameters and GETDATE()) are stored: sortable text.
    Function DateText(d As Date) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function
End Module
