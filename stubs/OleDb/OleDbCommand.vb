' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' The command translates its text (OleDbSql) and binds its parameters by position to the ? marks;
' parameter names are ignored, as OLE DB ignores them.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits DbCommand

        Private _commandText As String = ""
        Private _connection As OleDbConnection
        Private ReadOnly _parameters As New OleDbParameterCollection()
        Private _commandType As CommandType = CommandType.Text
        Private _timeout As Integer = 30
        Private _updatedRowSource As UpdateRowSource = UpdateRowSource.None

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _commandText = cmdText
            _connection = connection
        End Sub

        Public Overrides Property CommandText() As String
            Get
                Return _commandText
            End Get
            Set(ByVal value As String)
                _commandText = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandType() As CommandType
            Get
                Return _commandType
            End Get
            Set(ByVal value As CommandType)
                _commandType = value
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return _timeout
            End Get
            Set(ByVal value As Integer)
                _timeout = value
            End Set
        End Property

        Public Shadows Property Connection() As OleDbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As OleDbConnection)
                _connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
            Set(ByVal value As DbConnection)
                _connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return _parameters
            End Get
        End Property

        ''' <summary>
        ''' The transaction is never kept: the getter always gives Nothing and the setter drops its
        ''' value, unlike System.Data.OleDb, where the command holds the transaction it is given.
        ''' </summary>
        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return Nothing
            End Get
            Set(ByVal value As DbTransaction)
            End Set
        End Property

        ''' <summary>
        ''' This is always True and the setter does nothing, whereas the real command stores the
        ''' value it is given.
        ''' </summary>
        Public Overrides Property DesignTimeVisible() As Boolean
            Get
                Return True
            End Get
            Set(ByVal value As Boolean)
            End Set
        End Property

        Public Overrides Property UpdatedRowSource() As UpdateRowSource
            Get
                Return _updatedRowSource
            End Get
            Set(ByVal value As UpdateRowSource)
                _updatedRowSource = value
            End Set
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing in this stub, while the real command asks the provider to
        ''' cancel a running command or to prepare the statement.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim cmd As SqliteCommand = Prepared("ExecuteReader")
            Try
                Return New OleDbDataReader(cmd, _connection, behavior)
            Catch ex As Exception
                Throw OleDbException.FromSqlite(ex, _connection)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        ' Nothing when there is no row, DBNull for a NULL value.
        Public Overrides Function ExecuteScalar() As Object
            CheckOpen("ExecuteScalar")
            Using rd As OleDbDataReader = ExecuteReader()
                If rd.Read() Then Return rd.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            ' Text in the ALTER TABLE ... ALTER COLUMN form is carried out by copying the table
            ' into a new one and reports 0, whereas the real command hands all text to the
            ' provider unchanged.
            Dim alter() As String = OleDbSql.AlterColumn(_commandText)
            If alter IsNot Nothing AndAlso _connection IsNot Nothing AndAlso _connection.State = ConnectionState.Open Then
                Try
                    RebuildTable(alter(0), alter(1), alter(2))
                Catch ex As Exception
                    Throw OleDbException.FromSqlite(ex, _connection)
                End Try
                Return 0
            End If
            Dim cmd As SqliteCommand = Prepared("ExecuteNonQuery")
            Try
                Return cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw OleDbException.FromSqlite(ex, _connection)
            Finally
                cmd.Dispose()
            End Try
        End Function

        Private Sub CheckOpen(ByVal method As String)
            If _connection Is Nothing Then Throw New InvalidOperationException(method & ": Connection property has not been initialized.")
            If _connection.State <> ConnectionState.Open Then Throw New InvalidOperationException(method & " requires an open and available Connection. The connection's current state is Closed.")
        End Sub

        Private Function Prepared(ByVal method As String) As SqliteCommand
            CheckOpen(method)
            ' The real command passes CommandText to the provider as written; here it is first
            ' rewritten for SQLite by OleDbSql.Translate.
            Dim sql As String = OleDbSql.Translate(_commandText, _connection.IsSqlServer)
            Dim count As Integer = OleDbSql.CountParameters(sql)
            If count > _parameters.Count Then Throw New OleDbException("No value given for one or more required parameters.", -2147217904)
            Dim cmd As SqliteCommand = _connection.Sqlite.CreateCommand()
            cmd.CommandText = sql
            cmd.CommandTimeout = _timeout
            For i As Integer = 0 To count - 1
                Dim p As New SqliteParameter()
                p.Value = StoredValue(_parameters(i))
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        ' Values as the storage conventions keep them: yes/no as -1/0, dates as text.
        Private Shared Function StoredValue(ByVal p As OleDbParameter) As Object
            Dim v As Object = p.Value
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is DateTime Then Return CDate(v).ToString(OleDbSql.DateFormat, CultureInfo.InvariantCulture)
            If TypeOf v Is [Enum] Then Return Convert.ToInt64(v)
            If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
            If TypeOf v Is Char Then Return v.ToString()
            Dim d As DateTime
            If p.OleDbType = OleDbType.Date AndAlso TypeOf v Is String AndAlso DateTime.TryParse(CStr(v), d) Then Return d.ToString(OleDbSql.DateFormat, CultureInfo.InvariantCulture)
            Return v
        End Function

        ' ALTER TABLE t ALTER COLUMN c type: the table is made again with the column's new type,
        ' keeping its rows and indexes.
        Private Sub RebuildTable(ByVal table As String, ByVal column As String, ByVal newType As String)
            Dim db As SqliteConnection = _connection.Sqlite
            Dim createSql As String = Nothing
            Dim indexes As New List(Of String)
            Using cmd As SqliteCommand = db.CreateCommand()
                cmd.CommandText = "SELECT type, name, sql, tbl_name FROM sqlite_master WHERE tbl_name = @t COLLATE NOCASE AND sql IS NOT NULL"
                cmd.Parameters.Add(New SqliteParameter("@t", table))
                Using rd As SqliteDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        If rd.GetString(0) = "table" Then
                            createSql = rd.GetString(2)
                            table = rd.GetString(3)
                        ElseIf rd.GetString(0) = "index" Then
                            indexes.Add(rd.GetString(2))
                        End If
                    End While
                End Using
            End Using
            If createSql Is Nothing Then Throw New OleDbException("The Microsoft Jet database engine cannot find the input table or query '" & table & "'.  Make sure it exists and that its name is spelled correctly.", -2147217865)
            Dim open As Integer = createSql.IndexOf("("c)
            Dim defs As List(Of String) = OleDbSql.SplitTopLevel(createSql.Substring(open + 1, createSql.LastIndexOf(")"c) - open - 1))
            Dim names As New List(Of String)
            Dim found As Boolean = False
            For i As Integer = 0 To defs.Count - 1
                Dim name As String = OleDbSql.Unquote(Regex.Match(defs(i), "^(\[[^\]]+\]|`[^`]+`|""[^""]+""|\w+)").Value)
                Dim first As String = name.ToUpperInvariant()
                If first = "CONSTRAINT" OrElse first = "PRIMARY" OrElse first = "UNIQUE" OrElse first = "FOREIGN" OrElse first = "CHECK" Then Continue For
                names.Add("[" & name & "]")
                If String.Equals(name, column, StringComparison.OrdinalIgnoreCase) Then
                    defs(i) = "[" & name & "] " & newType
                    found = True
                End If
            Next
            If Not found Then Throw New OleDbException("No value given for one or more required parameters.", -2147217904)
            Dim cols As String = String.Join(", ", names.ToArray())
            Dim steps As New List(Of String)
            steps.Add("BEGIN")
            steps.Add("CREATE TABLE [" & table & "__alter] (" & String.Join(", ", defs.ToArray()) & ")")
            steps.Add("INSERT INTO [" & table & "__alter] (" & cols & ") SELECT " & cols & " FROM [" & table & "]")
            steps.Add("DROP TABLE [" & table & "]")
            steps.Add("ALTER TABLE [" & table & "__alter] RENAME TO [" & table & "]")
            steps.AddRange(indexes)
            steps.Add("COMMIT")
            Using cmd As SqliteCommand = db.CreateCommand()
                Try
                    For Each s As String In steps
                        cmd.CommandText = s
                        cmd.ExecuteNonQuery()
                    Next
                Catch
                    cmd.CommandText = "ROLLBACK"
                    cmd.ExecuteNonQuery()
                    Throw
                End Try
            End Using
        End Sub

    End Class

    Public Class OleDbParameter
        Inherits DbParameter

        Private _name As String = ""
        Private _value As Object
        Private _type As OleDbType = OleDbType.VarWChar
        Private _size As Integer
        Private _sourceColumn As String = ""
        Private _direction As ParameterDirection = ParameterDirection.Input
        Private _nullable As Boolean
        Private _sourceVersion As DataRowVersion = DataRowVersion.Current
        Private _nullMapping As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            _name = name
            _value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal srcColumn As String)
            _name = name
            _type = dataType
            _size = size
            _sourceColumn = srcColumn
        End Sub

        ''' <summary>
        ''' Precision and scale are accepted but not kept, unlike the real parameter, which stores
        ''' them in its Precision and Scale properties.
        ''' </summary>
        Public Sub New(ByVal parameterName As String, ByVal dbType As OleDbType, ByVal size As Integer, ByVal direction As ParameterDirection, ByVal isNullable As Boolean, ByVal precision As Byte, ByVal scale As Byte, ByVal srcColumn As String, ByVal srcVersion As DataRowVersion, ByVal value As Object)
            _name = parameterName
            _type = dbType
            _size = size
            _direction = direction
            _nullable = isNullable
            _sourceColumn = srcColumn
            _sourceVersion = srcVersion
            _value = value
        End Sub

        Public Property OleDbType() As OleDbType
            Get
                Return _type
            End Get
            Set(ByVal value As OleDbType)
                _type = value
            End Set
        End Property

        ''' <summary>
        ''' Only four OleDbTypes map to their own DbType and every other type reads as String, and
        ''' setting DbType is ignored; the real parameter maps the full range, and setting DbType
        ''' there changes OleDbType.
        ''' </summary>
        Public Overrides Property DbType() As DbType
            Get
                Select Case _type
                    Case OleDbType.SmallInt : Return DbType.Int16
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.Date : Return DbType.DateTime
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case Else : Return DbType.String
                End Select
            End Get
            Set(ByVal value As DbType)
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _type = OleDbType.VarWChar
        End Sub

        Public Overrides Property Direction() As ParameterDirection
            Get
                Return _direction
            End Get
            Set(ByVal value As ParameterDirection)
                _direction = value
            End Set
        End Property

        Public Overrides Property IsNullable() As Boolean
            Get
                Return _nullable
            End Get
            Set(ByVal value As Boolean)
                _nullable = value
            End Set
        End Property

        Public Overrides Property ParameterName() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property

        Public Overrides Property Size() As Integer
            Get
                Return _size
            End Get
            Set(ByVal value As Integer)
                _size = value
            End Set
        End Property

        Public Overrides Property SourceColumn() As String
            Get
                Return _sourceColumn
            End Get
            Set(ByVal value As String)
                _sourceColumn = If(value, "")
            End Set
        End Property

        Public Overrides Property SourceColumnNullMapping() As Boolean
            Get
                Return _nullMapping
            End Get
            Set(ByVal value As Boolean)
                _nullMapping = value
            End Set
        End Property

        Public Overrides Property SourceVersion() As DataRowVersion
            Get
                Return _sourceVersion
            End Get
            Set(ByVal value As DataRowVersion)
                _sourceVersion = value
            End Set
        End Property

        Public Overrides Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
            End Set
        End Property
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _items As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            _items.Add(p)
            Return p
        End Function

        Public Overloads Sub AddRange(ByVal values() As OleDbParameter)
            _items.AddRange(values)
        End Sub

        Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
        End Property

        Public Overrides Function Add(ByVal value As Object) As Integer
            _items.Add(CType(value, OleDbParameter))
            Return _items.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            _items.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return _items.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_items, Collections.ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count() As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As Collections.IEnumerator
            Return _items.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _items(index)
        End Function

        ''' <summary>
        ''' A name not in the collection gives index -1 and so an ArgumentOutOfRangeException from
        ''' the list, where the real collection throws IndexOutOfRangeException.
        ''' </summary>
        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return _items(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _items.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return _items.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _items.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides ReadOnly Property IsFixedSize() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsSynchronized() As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub Remove(ByVal value As Object)
            _items.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            _items.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            _items.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _items(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            _items(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot() As Object
            Get
                Return _items
            End Get
        End Property
    End Class

End Namespace
