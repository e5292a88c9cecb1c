' Part of SqlServerStandIn, the stand-in for SQL Server that speaks TDS over loopback and hands
' statements to SQLite: the translation of the T-SQL that GalnoTix and its schema use.
'   - statements split at ';' and GO lines; comments dropped
'   - SELECT [DISTINCT] TOP n / TOP (n) / TOP (@p) ...   ->  SELECT ... LIMIT n / @p
'   - @@IDENTITY, SCOPE_IDENTITY()                       ->  last_insert_rowid()
'   - GETDATE()                                          ->  local time as 'yyyy-MM-dd HH:mm:ss.fff'
'   - @Name                                              ->  @name (names are matched without case)
'   - N'text'                                            ->  'text'
'   - in CREATE TABLE: <type> IDENTITY(s,i) PRIMARY KEY  ->  INTEGER PRIMARY KEY AUTOINCREMENT
'                      nvarchar(n)/varchar/nchar/char/ntext/text -> the same, COLLATE NOCASE,
'                      so that =, LIKE and ORDER BY ignore case as SQL Server's default
'                      collation does; (max) is dropped: a type without length is max.
' Other types (int, bit, datetime, float) are kept as declared: SQLite keeps the name, which
' SqliteRunner reads back to choose the TDS type of a column.
Imports System.Text
Imports System.Text.RegularExpressions

Module TSql
    Private Const IC As RegexOptions = RegexOptions.IgnoreCase

    ' Splits a batch or script into statements, outside quotes, brackets and comments.
    Function Split(script As String) As List(Of String)
        Dim statements As New List(Of String)
        Dim current As New StringBuilder()
        Dim flush = Sub()
                        Dim s = current.ToString().Trim()
                        If s <> "" Then statements.Add(s)
                        current.Clear()
                    End Sub
        Dim i = 0
        While i < script.Length
            Dim c = script(i)
            Dim nextC = If(i + 1 < script.Length, script(i + 1), ChrW(0))
            If (i = 0 OrElse script(i - 1) = vbLf) AndAlso IsGoLine(script, i) Then
                flush()
                Dim lineEnd = script.IndexOf(vbLf, i)
                i = If(lineEnd < 0, script.Length, lineEnd + 1)
            ElseIf c = "'"c OrElse c = """"c OrElse c = "["c Then
                Dim close = If(c = "["c, "]"c, c)
                Dim j = i + 1
                While j < script.Length
                    If script(j) = close Then
                        If j + 1 < script.Length AndAlso script(j + 1) = close Then j += 1 Else Exit While
                    End If
                    j += 1
                End While
                j = Math.Min(j + 1, script.Length)
                current.Append(script, i, j - i)
                i = j
            ElseIf c = "-"c AndAlso nextC = "-"c Then
                Dim lineEnd = script.IndexOf(vbLf, i)
                i = If(lineEnd < 0, script.Length, lineEnd)
                current.Append(" "c)
            ElseIf c = "/"c AndAlso nextC = "*"c Then
                Dim commentEnd = script.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(commentEnd < 0, script.Length, commentEnd + 2)
                current.Append(" "c)
            ElseIf c = ";"c Then
                flush()
                i += 1
            Else
                current.Append(c)
                i += 1
            End If
        End While
        flush()
        Return statements
    End Function

    Private Function IsGoLine(script As String, start As Integer) As Boolean
        Dim lineEnd = script.IndexOf(vbLf, start)
        Dim line = If(lineEnd < 0, script.Substring(start), script.Substring(start, lineEnd - start))
        Return line.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase)
    End Function

    ' Translates one statement (as Split gives it) from T-SQL to SQLite.
    Function Translate(statement As String) As String
        Dim isCreateTable = Regex.IsMatch(statement, "^\s*CREATE\s+TABLE\b", IC)
        ' Parts alternate: code, string literal, code, ...; only code is rewritten.
        Dim parts = Regex.Split(statement, "('(?:[^']|'')*')")
        Dim sql As New StringBuilder()
        For k = 0 To parts.Length - 1
            If k Mod 2 = 1 Then
                sql.Append(parts(k))
                Continue For
            End If
            Dim code = parts(k)
            If k + 1 < parts.Length Then code = Regex.Replace(code, "(?<![\w@#$])N$", "", IC)
            code = Regex.Replace(code, "@@IDENTITY\b|\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", IC)
            code = Regex.Replace(code, "\bGETDATE\s*\(\s*\)", "(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))", IC)
            code = Regex.Replace(code, "@\w+", Function(m) m.Value.ToLowerInvariant())
            If isCreateTable Then
                code = Regex.Replace(code, "\b\w+\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)\s*(NOT\s+NULL\s+)?PRIMARY\s+KEY",
                                     "INTEGER PRIMARY KEY AUTOINCREMENT", IC)
                code = Regex.Replace(code, "\s*\(\s*max\s*\)", "", IC)
                code = Regex.Replace(code, "\b(n?varchar|n?char|n?text)\b(\s*\(\s*\d+\s*\))?", "$1$2 COLLATE NOCASE", IC)
            End If
            sql.Append(code)
        Next
        Dim result = sql.ToString()
        Dim top = Regex.Match(result, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s*(?:\(\s*(?<n>@\w+|\d+)\s*\)|(?<n>\d+))\s", IC)
        If top.Success Then
            result = "SELECT " & top.Groups(1).Value & result.Substring(top.Length) & " LIMIT " & top.Groups("n").Value
        End If
        Return result
    End Function
End Module
