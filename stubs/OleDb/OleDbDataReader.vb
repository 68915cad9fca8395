' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' The reader gives values as Jet does: DateTime for date columns (stored as 'yyyy-MM-dd HH:mm:ss'),
' Boolean for yes/no columns (stored -1/0), numbers as numbers; and the schema that DataTable.Load,
' FillSchema and the command builder read (column size, keys, autoincrement, base table and column).
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _reader As SqliteDataReader
        Private ReadOnly _command As SqliteCommand
        Private ReadOnly _connection As OleDbConnection
        Private ReadOnly _behavior As CommandBehavior
        Private ReadOnly _sql As String
        Private ReadOnly _types() As Type
        Private _closed As Boolean

        Friend Sub New(ByVal command As SqliteCommand, ByVal connection As OleDbConnection, ByVal behavior As CommandBehavior)
            _command = command
            ' The SQLite command runs with its own default behavior, and this reader uses the
            ' stored flags only for CloseConnection. So SchemaOnly or SingleRow does not keep the
            ' statement from running and producing its rows here. OleDbCommand, by contrast,
            ' returns column information without executing a SELECT when SchemaOnly is given.
            _reader = command.ExecuteReader()
            _connection = connection
            _behavior = behavior
            _sql = command.CommandText
            ReDim _types(_reader.FieldCount - 1)
            For i As Integer = 0 To _reader.FieldCount - 1
                _types(i) = DeclaredType(_reader.GetDataTypeName(i))
            Next
        End Sub

        ' The .NET type for a declared column type; Nothing for an expression (no declared type).
        Private Shared Function DeclaredType(ByVal declared As String) As Type
            Dim t As String = Regex.Match(If(declared, ""), "^\w*").Value.ToUpperInvariant()
            Select Case t
                Case "" : Return Nothing
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATETIME" : Return GetType(DateTime)
                Case "BIT", "YESNO", "BOOL", "BOOLEAN", "LOGICAL" : Return GetType(Boolean)
                Case "SMALLINT", "SHORT", "INT2", "INTEGER2" : Return GetType(Short)
                Case "TINYINT", "BYTE" : Return GetType(Byte)
                Case "BIGINT", "INT8" : Return GetType(Long)
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "INT4", "INTEGER4", "MEDIUMINT" : Return GetType(Integer)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC", "SMALLMONEY" : Return GetType(Decimal)
                Case "DOUBLE", "FLOAT", "REAL", "SINGLE", "NUMBER" : Return GetType(Double)
                Case "BLOB", "BINARY", "VARBINARY", "IMAGE", "LONGBINARY" : Return GetType(Byte())
            End Select
            Return GetType(String)
        End Function

        Public Overrides Function Read() As Boolean
            Try
                Return _reader.Read()
            Catch ex As Exception
                Throw OleDbException.FromSqlite(ex, _connection)
            End Try
        End Function

        Public Overrides Sub Close()
            If _closed Then Return
            _closed = True
            _reader.Close()
            _command.Dispose()
            If (_behavior And CommandBehavior.CloseConnection) <> 0 AndAlso _connection IsNot Nothing Then _connection.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides ReadOnly Property IsClosed() As Boolean
            Get
                Return _closed
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows() As Boolean
            Get
                Return _reader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount() As Integer
            Get
                Return _types.Length
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected() As Integer
            Get
                Return _reader.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth() As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Function NextResult() As Boolean
            Return _reader.NextResult()
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _reader.GetName(ordinal)
        End Function

        ' Column names are matched without regard to case.
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            ' Only a case-insensitive search is made, so if two columns differ only in case, this
            ' returns the first of them. OleDbDataReader looks for an exact-case match first and
            ' ignores case only when that fails.
            For i As Integer = 0 To _types.Length - 1
                If String.Equals(_reader.GetName(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return If(_types(ordinal), GetType(Object))
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return _reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _reader.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            If _reader.IsDBNull(ordinal) Then Return DBNull.Value
            Dim target As Type = _types(ordinal)
            If target Is GetType(DateTime) Then Return DateValue(ordinal)
            Dim v As Object = Stored(ordinal)
            If target Is Nothing Then
                ' An expression: whole numbers as Integer, stored dates as DateTime.
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                If TypeOf v Is String AndAlso Regex.IsMatch(CStr(v), "^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$") Then Return DateTime.ParseExact(CStr(v), OleDbSql.DateFormat, CultureInfo.InvariantCulture)
                Return v
            End If
            If target.IsInstanceOfType(v) Then Return v
            If target Is GetType(Boolean) Then
                If TypeOf v Is String Then
                    Dim s As String = CStr(v).Trim().ToUpperInvariant()
                    Return s = "TRUE" OrElse s = "YES" OrElse (s <> "" AndAlso s <> "0" AndAlso s <> "FALSE" AndAlso s <> "NO")
                End If
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0
            End If
            Try
                Return Convert.ChangeType(v, target, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return v
            End Try
        End Function

        ' The value as SQLite holds it; Mono's own conversion is used where it can read it.
        Private Function Stored(ByVal ordinal As Integer) As Object
            Try
                Return _reader.GetValue(ordinal)
            Catch ex As Exception
            End Try
            Try
                Return _reader.GetString(ordinal)
            Catch ex As Exception
            End Try
            Try
                Return _reader.GetDouble(ordinal)
            Catch ex As Exception
            End Try
            Return _reader.GetInt64(ordinal)
        End Function

        ' Dates are stored as text; a number is taken as an OLE Automation date, as Jet keeps them.
        Private Function DateValue(ByVal ordinal As Integer) As Object
            Dim text As String = Nothing
            Try
                text = _reader.GetString(ordinal)
            Catch ex As Exception
                Return DateTime.FromOADate(_reader.GetDouble(ordinal))
            End Try
            Dim d As DateTime
            If DateTime.TryParseExact(text, New String() {OleDbSql.DateFormat, "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm"}, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            Dim n As Double
            If Double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return DateTime.FromOADate(n)
            Return text
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, _types.Length)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        ''' <summary>
        ''' These typed getters convert whatever GetValue returns with VB conversions, so GetInt32
        ''' on a Double or on a numeric string succeeds. OleDbDataReader's typed getters do no
        ''' conversion and throw InvalidCastException when the value is not already of the requested
        ''' type.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return CBool(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return CByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return CStr(GetValue(ordinal))(0)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return CDate(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return CDec(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return CDbl(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return CSng(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return CShort(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return CInt(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return CLng(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return New DbEnumerator(Me, (_behavior And CommandBehavior.CloseConnection) <> 0)
        End Function

        ' SQLite's schema with Jet's types, and key facts where the rows come from one table.
        Public Overrides Function GetSchemaTable() As DataTable
            Dim schema As DataTable = _reader.GetSchemaTable()
            Dim oneTable As Boolean = OleDbSql.IsSingleTableSelect(_sql)
            Dim table As String = Nothing
            For Each row As DataRow In schema.Rows
                Dim baseTable As String = If(Convert.IsDBNull(row("BaseTableName")), "", CStr(row("BaseTableName")))
                If baseTable = "" Then
                    oneTable = False
                ElseIf table Is Nothing Then
                    table = baseTable
                ElseIf Not String.Equals(table, baseTable, StringComparison.OrdinalIgnoreCase) Then
                    oneTable = False
                End If
            Next
            Dim info As Dictionary(Of String, Object()) = If(table IsNot Nothing, TableInfo(table), New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase))
            Dim keyCount As Integer = 0
            Dim keysPresent As Integer = 0
            For Each entry As Object() In info.Values
                If CBool(entry(1)) Then keyCount += 1
            Next
            For Each row As DataRow In schema.Rows
                Dim entry As Object() = Nothing
                If Not Convert.IsDBNull(row("BaseColumnName")) AndAlso info.TryGetValue(CStr(row("BaseColumnName")), entry) AndAlso CBool(entry(1)) Then keysPresent += 1
            Next
            Dim keyed As Boolean = oneTable AndAlso keyCount > 0 AndAlso keysPresent = keyCount
            For i As Integer = 0 To schema.Rows.Count - 1
                Dim row As DataRow = schema.Rows(i)
                row("DataType") = GetFieldType(i)
                Dim entry As Object() = Nothing
                Dim known As Boolean = Not Convert.IsDBNull(row("BaseColumnName")) AndAlso Not Convert.IsDBNull(row("BaseTableName")) AndAlso
                                       String.Equals(CStr(row("BaseTableName")), table, StringComparison.OrdinalIgnoreCase) AndAlso
                                       info.TryGetValue(CStr(row("BaseColumnName")), entry)
                row("IsKey") = keyed AndAlso known AndAlso CBool(entry(1))
                row("IsUnique") = keyed AndAlso known AndAlso CBool(entry(1)) AndAlso keyCount = 1
                row("IsAutoIncrement") = known AndAlso CBool(entry(2))
                row("AllowDBNull") = Not known OrElse Not CBool(entry(0))
                row("IsLong") = GetFieldType(i) Is GetType(String) AndAlso Not Convert.IsDBNull(row("ColumnSize")) AndAlso CInt(row("ColumnSize")) > 8000
            Next
            Return schema
        End Function

        ' Per column of the table: NOT NULL, part of the primary key, autoincrement.
        Private Function TableInfo(ByVal table As String) As Dictionary(Of String, Object())
            Dim info As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            Dim autoIncrement As Boolean = False
            Using cmd As SqliteCommand = _connection.Sqlite.CreateCommand()
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @t COLLATE NOCASE"
                cmd.Parameters.Add(New SqliteParameter("@t", table))
                Dim createSql As Object = cmd.ExecuteScalar()
                autoIncrement = createSql IsNot Nothing AndAlso Not Convert.IsDBNull(createSql) AndAlso CStr(createSql).ToUpperInvariant().Contains("AUTOINCREMENT")
                cmd.Parameters.Clear()
                cmd.CommandText = "PRAGMA table_info([" & table & "])"
                Using rd As SqliteDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        Dim pk As Boolean = Convert.ToInt64(rd.GetValue(5)) > 0
                        info(rd.GetString(1)) = New Object() {Convert.ToInt64(rd.GetValue(3)) <> 0 OrElse pk, pk, pk AndAlso autoIncrement AndAlso rd.GetString(2).ToUpperInvariant() = "INTEGER"}
                    End While
                End Using
            End Using
            Return info
        End Function

    End Class

End Namespace
