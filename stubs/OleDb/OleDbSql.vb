' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' This part turns the Jet and T-SQL text that the code sends into SQLite's dialect.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class OleDbSql

        Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private Const NamePattern As String = "(\[[^\]]+\]|`[^`]+`|""[^""]+""|\w+)"
        Private Shared ReadOnly QuotedDate As New Regex("^\d{1,2}[/.-]\d{1,2}[/.-]\d{4}(\s+\d{1,2}:\d{2}(:\d{2})?(\s*[AaPp][Mm])?)?$|^\d{4}-\d{2}-\d{2}([ T]\d{2}:\d{2}(:\d{2})?)?$")
        Private Shared ReadOnly AlterColumnRx As New Regex("^\s*ALTER\s+TABLE\s+" & NamePattern & "\s+ALTER\s+(COLUMN\s+)?" & NamePattern & "\s+(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly AddColumnRx As New Regex("^\s*ALTER\s+TABLE\s+" & NamePattern & "\s+ADD\s+(COLUMN\s+)?" & NamePattern & "\s+(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly CreateTableRx As New Regex("^\s*CREATE\s+TABLE\s+" & NamePattern & "\s*\((.*)\)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly TypeRx As New Regex("^\s*(\w+)(\s*\(\s*\d+\s*(,\s*\d+\s*)?\))?(.*)$", RegexOptions.Singleline)

        ' Translates one command text. sqlServer selects T-SQL's reading of quoted dates (month first).
        Friend Shared Function Translate(ByVal sql As String, ByVal sqlServer As Boolean) As String
            Dim t As List(Of String) = Tokens(sql)
            Dim result As String = Render(t, 0, t.Count, sqlServer)
            Dim m As Match = CreateTableRx.Match(result)
            If m.Success Then Return CreateTable(m)
            m = AddColumnRx.Match(result)
            If m.Success AndAlso Not m.Groups(3).Value.Equals("CONSTRAINT", StringComparison.OrdinalIgnoreCase) Then
                Return "ALTER TABLE " & m.Groups(1).Value & " ADD COLUMN " & m.Groups(3).Value & " " & ColumnType(m.Groups(4).Value, True)
            End If
            Return result
        End Function

        ' ALTER TABLE t ALTER [COLUMN] c type: SQLite has no such statement, the table is rebuilt.
        ' Returns table, column and the new SQLite column text, or Nothing for any other statement.
        Friend Shared Function AlterColumn(ByVal sql As String) As String()
            Dim m As Match = AlterColumnRx.Match(sql)
            If Not m.Success Then Return Nothing
            Return New String() {Unquote(m.Groups(1).Value), Unquote(m.Groups(3).Value), ColumnType(m.Groups(4).Value, False)}
        End Function

        ' The number of ? placeholders, which bind by position.
        Friend Shared Function CountParameters(ByVal sql As String) As Integer
            Dim n As Integer = 0
            For Each tok As String In Tokens(sql)
                If tok = "?" Then n += 1
            Next
            Return n
        End Function

        ' True when the text selects from one table without grouping, DISTINCT, UNION or JOIN, so
        ' that the table's key describes the rows.
        Friend Shared Function IsSingleTableSelect(ByVal sql As String) As Boolean
            Dim depth As Integer = 0
            Dim inFrom As Boolean = False
            For Each tok As String In Tokens(sql)
                Dim u As String = tok.ToUpperInvariant()
                If tok = "(" Then depth += 1
                If tok = ")" Then depth -= 1
                If u = "GROUP" OrElse u = "DISTINCT" OrElse u = "UNION" OrElse u = "JOIN" Then Return False
                If depth = 0 AndAlso u = "FROM" Then inFrom = True
                If depth = 0 AndAlso (u = "WHERE" OrElse u = "ORDER") Then inFrom = False
                If inFrom AndAlso depth = 0 AndAlso tok = "," Then Return False
            Next
            Return True
        End Function

        Friend Shared Function Unquote(ByVal name As String) As String
            name = name.Trim()
            If name.Length >= 2 AndAlso "[`""".IndexOf(name(0)) >= 0 Then Return name.Substring(1, name.Length - 2)
            Return name
        End Function

        Friend Shared Function SplitTopLevel(ByVal text As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim sb As New StringBuilder
            Dim depth As Integer = 0
            For Each tok As String In Tokens(text)
                If tok = "(" Then depth += 1
                If tok = ")" Then depth -= 1
                If tok = "," AndAlso depth = 0 Then
                    parts.Add(sb.ToString().Trim())
                    sb.Length = 0
                Else
                    sb.Append(tok)
                End If
            Next
            If sb.ToString().Trim() <> "" Then parts.Add(sb.ToString().Trim())
            Return parts
        End Function

        Private Shared Function Tokens(ByVal sql As String) As List(Of String)
            Dim list As New List(Of String)
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim j As Integer = i + 1
                If c = "'"c Then
                    While j < sql.Length
                        If sql(j) = "'"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then
                                j += 1
                            Else
                                Exit While
                            End If
                        End If
                        j += 1
                    End While
                    j = Math.Min(j + 1, sql.Length)
                ElseIf c = "["c OrElse c = "`"c OrElse c = """"c OrElse c = "#"c Then
                    Dim close As Char = If(c = "["c, "]"c, c)
                    Dim k As Integer = sql.IndexOf(close, i + 1)
                    If k > 0 AndAlso (c <> "#"c OrElse IsUsDate(sql.Substring(i + 1, k - i - 1))) Then j = k + 1
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                ElseIf Char.IsWhiteSpace(c) Then
                    While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    End While
                End If
                list.Add(sql.Substring(i, j - i))
                i = j
            End While
            Return list
        End Function

        Private Shared Function IsUsDate(ByVal s As String) As Boolean
            Dim d As DateTime
            Return DateTime.TryParse(s, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, d)
        End Function

        Private Shared Function Render(ByVal t As List(Of String), ByVal a As Integer, ByVal b As Integer, ByVal sqlServer As Boolean) As String
            Dim sb As New StringBuilder
            Dim i As Integer = a
            While i < b
                Dim tok As String = t(i)
                Dim u As String = tok.ToUpperInvariant()
                If tok.Length > 1 AndAlso tok(0) = "#"c Then
                    Dim d As DateTime = DateTime.Parse(tok.Substring(1, tok.Length - 2), CultureInfo.GetCultureInfo("en-US"))
                    sb.Append("'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'")
                ElseIf tok(0) = "'"c Then
                    sb.Append(QuotedLiteral(tok, sqlServer))
                ElseIf u = "TRUE" Then
                    sb.Append("-1")
                ElseIf u = "FALSE" Then
                    sb.Append("0")
                ElseIf u = "IIF" OrElse u = "SWITCH" OrElse u = "ISNULL" OrElse u = "INSTR" OrElse u = "LEFT" OrElse u = "MONTH" OrElse u = "YEAR" Then
                    Dim open As Integer = i + 1
                    While open < b AndAlso t(open).Trim() = ""
                        open += 1
                    End While
                    If open < b AndAlso t(open) = "(" Then
                        Dim args As New List(Of String)
                        Dim depth As Integer = 0
                        Dim start As Integer = open + 1
                        Dim k As Integer = open
                        Do
                            If t(k) = "(" Then depth += 1
                            If t(k) = ")" Then depth -= 1
                            If (t(k) = "," AndAlso depth = 1) OrElse depth = 0 Then
                                args.Add(Render(t, start, k, sqlServer))
                                start = k + 1
                            End If
                            If depth = 0 Then Exit Do
                            k += 1
                        Loop
                        sb.Append(FunctionCall(u, args, tok))
                        i = k + 1
                        Continue While
                    End If
                    sb.Append(tok)
                Else
                    sb.Append(tok)
                End If
                i += 1
            End While
            Return sb.ToString()
        End Function

        Private Shared Function FunctionCall(ByVal name As String, ByVal a As List(Of String), ByVal original As String) As String
            Select Case name
                Case "IIF"
                    If a.Count = 3 Then Return "(CASE WHEN (" & a(0) & ") THEN (" & a(1) & ") ELSE (" & a(2) & ") END)"
                Case "SWITCH"
                    Dim sb As New StringBuilder("(CASE")
                    For k As Integer = 0 To a.Count - 2 Step 2
                        sb.Append(" WHEN (" & a(k) & ") THEN (" & a(k + 1) & ")")
                    Next
                    Return sb.Append(" END)").ToString()
                Case "ISNULL"
                    If a.Count = 1 Then Return "(-((" & a(0) & ") IS NULL))"
                Case "INSTR"
                    ' Jet compares text without regard to case here too.
                    If a.Count = 2 Then Return "INSTR(LOWER(" & a(0) & "),LOWER(" & a(1) & "))"
                Case "LEFT"
                    If a.Count = 2 Then Return "SUBSTR(" & a(0) & ",1," & a(1) & ")"
                Case "MONTH"
                    If a.Count = 1 Then Return "CAST(STRFTIME('%m'," & a(0) & ") AS INTEGER)"
                Case "YEAR"
                    If a.Count = 1 Then Return "CAST(STRFTIME('%Y'," & a(0) & ") AS INTEGER)"
            End Select
            ' Jet evaluates its own functions, such as Nz or Mid, itself. Here only the seven
            ' names above are rewritten, and any other call reaches SQLite unchanged, where it
            ' works only if SQLite has a function of that name.
            Return original & "(" & String.Join(",", a.ToArray()) & ")"
        End Function

        ' A quoted text that reads as a date is written in the stored date form, since both
        ' engines compare such text with date columns as a date: SQL Server month first, Jet in
        ' the order of the regional settings.
        Private Shared Function QuotedLiteral(ByVal tok As String, ByVal sqlServer As Boolean) As String
            If tok.Length < 2 OrElse tok(tok.Length - 1) <> "'"c Then Return tok
            Dim text As String = tok.Substring(1, tok.Length - 2).Trim()
            If Not QuotedDate.IsMatch(text) Then Return tok
            Dim d As DateTime
            Dim culture As CultureInfo = If(sqlServer, CultureInfo.GetCultureInfo("en-US"), CultureInfo.CurrentCulture)
            If Not DateTime.TryParse(text.Replace("."c, "/"c), culture, DateTimeStyles.None, d) AndAlso
               Not DateTime.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return tok
            Return "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
        End Function

        Private Shared Function CreateTable(ByVal m As Match) As String
            Dim defs As List(Of String) = SplitTopLevel(m.Groups(2).Value)
            Dim counters As New List(Of String)
            Dim cols As New List(Of String)
            For Each def As String In defs
                Dim first As String = def.Split(" "c, "("c)(0).ToUpperInvariant()
                If first = "CONSTRAINT" OrElse first = "PRIMARY" OrElse first = "UNIQUE" OrElse first = "FOREIGN" OrElse first = "CHECK" Then
                    cols.Add(def)
                Else
                    Dim nm As Match = Regex.Match(def, "^\s*" & NamePattern & "(.*)$", RegexOptions.Singleline)
                    Dim typ As String = ColumnType(nm.Groups(2).Value, False)
                    If typ.Contains("AUTOINCREMENT") Then counters.Add(Unquote(nm.Groups(1).Value).ToUpperInvariant())
                    cols.Add(nm.Groups(1).Value & " " & typ)
                End If
            Next
            ' A separate primary key on the counter column is already part of the column.
            cols.RemoveAll(Function(c) Regex.IsMatch(c, "^(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY\s*\(\s*" & NamePattern & "\s*\)$", RegexOptions.IgnoreCase) AndAlso
                               counters.Contains(Unquote(Regex.Match(c, "\(\s*" & NamePattern & "\s*\)").Groups(1).Value).ToUpperInvariant()))
            Return "CREATE TABLE " & m.Groups(1).Value & " (" & String.Join(", ", cols.ToArray()) & ")"
        End Function

        ' Jet's type and column constraints in SQLite's words. Text is declared COLLATE NOCASE,
        ' as Jet compares text without regard to case. forAdd: SQLite adds no NOT NULL column
        ' without a default.
        Friend Shared Function ColumnType(ByVal text As String, ByVal forAdd As Boolean) As String
            Dim m As Match = TypeRx.Match(text)
            If Not m.Success Then Return text
            Dim size As String = m.Groups(2).Value.Trim()
            Dim rest As String = m.Groups(4).Value
            Dim typ As String
            Dim isText As Boolean = False
            Select Case m.Groups(1).Value.ToUpperInvariant()
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "CHARACTER", "STRING", "ALPHANUMERIC"
                    ' SQLite does not enforce the declared size, so text longer than it is stored
                    ' whole. Jet refuses a value longer than the field size.
                    typ = "VARCHAR" & If(size = "", "(255)", size)
                    isText = True
                Case "MEMO", "LONGTEXT", "LONGCHAR", "NOTE", "NTEXT"
                    typ = "TEXT"
                    isText = True
                Case "YESNO", "BIT", "LOGICAL", "LOGICAL1", "BOOLEAN"
                    typ = "BIT"
                Case "COUNTER", "AUTOINCREMENT", "IDENTITY"
                    ' Every counter becomes SQLite's integer primary key, so a table can hold a
                    ' counter only as its key. Jet allows an AutoNumber column alongside a
                    ' different primary key.
                    typ = "INTEGER PRIMARY KEY AUTOINCREMENT"
                    rest = Regex.Replace(rest, "(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY|NOT\s+NULL", "", RegexOptions.IgnoreCase)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATETIME"
                    typ = "DATETIME"
                Case "CURRENCY", "MONEY"
                    typ = "CURRENCY"
                Case "DOUBLE", "FLOAT", "FLOAT8", "NUMBER", "REAL", "SINGLE", "FLOAT4", "IEEEDOUBLE", "IEEESINGLE"
                    typ = "DOUBLE"
                Case "LONG", "INTEGER", "INT", "INTEGER4"
                    typ = "INTEGER"
                Case "SMALLINT", "SHORT", "INTEGER2"
                    typ = "SMALLINT"
                Case "BYTE", "TINYINT", "INTEGER1"
                    typ = "TINYINT"
                Case Else
                    typ = m.Groups(1).Value.ToUpperInvariant() & size
            End Select
            If isText Then typ &= " COLLATE NOCASE"
            If forAdd AndAlso Regex.IsMatch(rest, "NOT\s+NULL", RegexOptions.IgnoreCase) AndAlso Not Regex.IsMatch(rest, "DEFAULT", RegexOptions.IgnoreCase) Then
                rest &= If(isText, " DEFAULT ''", " DEFAULT 0")
            End If
            Return (typ & " " & rest.Trim()).Trim()
        End Function

    End Class

End Namespace
