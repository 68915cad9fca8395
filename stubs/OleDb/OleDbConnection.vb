' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' Provider=Microsoft.Jet.OLEDB.4.0;Data Source=FILE opens FILE as an SQLite database.
' Provider=SQLOLEDB;Data Source=SERVER;Initial Catalog=NAME opens NAME.db in the catalog folder
' named by AGENT_SQLSERVER_DIR (default <LocalApplicationData>/Agent2015/SqlServer).
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String = ""
        Private _state As ConnectionState = ConnectionState.Closed
        Private _dataSource As String = ""
        Private _catalog As String = ""
        Friend Sqlite As SqliteConnection
        Friend IsSqlServer As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                If _state = ConnectionState.Open Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                _connectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                Return _state
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return Settings("Data Source")
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return If(IsSqlServer, _catalog, _dataSource)
            End Get
        End Property

        ' SQL Server's form of version (the code compares it as text with "07" and "08"); the build
        ' part is SQLite's version.
        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                If _state <> ConnectionState.Open Then Throw New InvalidOperationException("Invalid operation. The connection is closed.")
                If Not IsSqlServer Then Return "04.00.0000"
                Return "09.00." & Sqlite.ServerVersion.Replace(".", "").PadLeft(4, "0"c)
            End Get
        End Property

        Public Overrides Sub Open()
            If _state = ConnectionState.Open Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim provider As String = Settings("Provider").ToUpperInvariant()
            Dim file As String
            If provider.StartsWith("MICROSOFT.JET") Then
                IsSqlServer = False
                _dataSource = Settings("Data Source")
                file = LocalPath(_dataSource)
                If Not IO.File.Exists(file) Then
                    Dim folder As String = Path.GetDirectoryName(file)
                    If folder <> "" AndAlso Not Directory.Exists(folder) Then
                        Throw New OleDbException("'" & _dataSource & "' is not a valid path.  Make sure that the path name is spelled correctly and that you are connected to the server on which the file resides.", -2147467259)
                    End If
                    Throw New OleDbException("Could not find file '" & _dataSource & "'.", -2147467259)
                End If
            ElseIf provider = "SQLOLEDB" Then
                IsSqlServer = True
                If Not Directory.Exists(CatalogFolder()) Then Throw New OleDbException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.", -2147467259)
                _catalog = Settings("Initial Catalog")
                If _catalog = "" Then
                    ' An empty Initial Catalog opens a new, empty in-memory database, whereas SQL
                    ' Server logs in to the login's default database.
                    file = ":memory:"
                Else
                    file = CatalogFile(_catalog)
                    If file Is Nothing Then Throw New OleDbException("Cannot open database """ & _catalog & """ requested by the login. The login failed.", -2147467259)
                End If
            Else
                Throw New InvalidOperationException("The '" & Settings("Provider") & "' provider is not registered on the local machine.")
            End If
            Sqlite = OpenFile(file)
            _state = ConnectionState.Open
        End Sub

        Public Overrides Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Close()
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
            _state = ConnectionState.Closed
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Switching database always throws in this stub, while the real connection changes its
        ''' current database.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' BeginTransaction always throws NotSupportedException here, where the real connection
        ''' starts a transaction.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException()
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function

        ' Catalogs: the catalog folder's databases (CATALOG_NAME). Tables: restrictions are
        ' catalog, schema, table name and table type; on SQL Server the catalog names another file.
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions() As Object) As DataTable
            If _state <> ConnectionState.Open Then Throw New InvalidOperationException("Invalid operation. The connection is closed.")
            Dim r(3) As String
            If restrictions IsNot Nothing Then
                For i As Integer = 0 To Math.Min(restrictions.Length, 4) - 1
                    If restrictions(i) IsNot Nothing AndAlso Not IsDBNull(restrictions(i)) Then r(i) = CStr(restrictions(i))
                Next
            End If
            If schema = OleDbSchemaGuid.Catalogs Then
                Dim dt As New DataTable("Catalogs")
                dt.Columns.Add("CATALOG_NAME", GetType(String))
                If IsSqlServer Then
                    Dim names As New List(Of String)
                    For Each f As String In Directory.GetFiles(CatalogFolder(), "*.db")
                        names.Add(Path.GetFileNameWithoutExtension(f))
                    Next
                    names.Sort(StringComparer.OrdinalIgnoreCase)
                    For Each name As String In names
                        If r(0) Is Nothing OrElse String.Equals(r(0), name, StringComparison.OrdinalIgnoreCase) Then dt.Rows.Add(name)
                    Next
                End If
                Return dt
            End If
            If schema = OleDbSchemaGuid.Tables Then Return TablesTable(r(0), r(2), r(3))
            ' Only the Catalogs and Tables schemas are answered, and any other schema Guid throws,
            ' where the real provider answers many more.
            Throw New ArgumentException("The schema is not supported.")
        End Function

        ''' <summary>
        ''' Only the Tables collection is served, where the real connection also gives
        ''' MetaDataCollections and other collections.
        ''' </summary>
        Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
            If String.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase) Then Return TablesTable(Nothing, Nothing, Nothing)
            Throw New ArgumentException("The requested collection (" & collectionName & ") is not defined.")
        End Function

        Private Function TablesTable(ByVal catalog As String, ByVal table As String, ByVal tableType As String) As DataTable
            ' The rowset has just these four columns, while the real Tables rowset also carries
            ' columns such as TABLE_GUID, DESCRIPTION, DATE_CREATED and DATE_MODIFIED.
            Dim dt As New DataTable("Tables")
            dt.Columns.Add("TABLE_CATALOG", GetType(String))
            dt.Columns.Add("TABLE_SCHEMA", GetType(String))
            dt.Columns.Add("TABLE_NAME", GetType(String))
            dt.Columns.Add("TABLE_TYPE", GetType(String))
            Dim db As SqliteConnection = Sqlite
            If IsSqlServer AndAlso catalog IsNot Nothing AndAlso Not String.Equals(catalog, _catalog, StringComparison.OrdinalIgnoreCase) Then
                Dim file As String = CatalogFile(catalog)
                If file Is Nothing Then Return dt
                db = OpenFile(file)
            End If
            Try
                Using cmd As SqliteCommand = db.CreateCommand()
                    cmd.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table','view') ORDER BY name"
                    Using rd As SqliteDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Dim name As String = rd.GetString(0)
                            Dim kind As String = If(rd.GetString(1) = "view", "VIEW", If(name.StartsWith("sqlite_"), "SYSTEM TABLE", "TABLE"))
                            If (table Is Nothing OrElse String.Equals(table, name, StringComparison.OrdinalIgnoreCase)) AndAlso
                               (tableType Is Nothing OrElse String.Equals(tableType, kind, StringComparison.OrdinalIgnoreCase)) Then
                                dt.Rows.Add(If(IsSqlServer, CObj(If(catalog, _catalog)), DBNull.Value), DBNull.Value, name, kind)
                            End If
                        End While
                    End Using
                End Using
            Finally
                If db IsNot Sqlite Then db.Close()
            End Try
            Return dt
        End Function

        ' One value of the connection string; keys are matched without regard to case or spaces.
        Private Function Settings(ByVal key As String) As String
            For Each part As String In SplitSettings(_connectionString)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Dim value As String = part.Substring(eq + 1).Trim()
                    If value.Length >= 2 AndAlso (value(0) = """"c OrElse value(0) = "'"c) AndAlso value(value.Length - 1) = value(0) Then value = value.Substring(1, value.Length - 2)
                    Return value
                End If
            Next
            Return ""
        End Function

        Private Shared Function SplitSettings(ByVal text As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim start As Integer = 0
            Dim quote As Char = Nothing
            For i As Integer = 0 To text.Length - 1
                If quote <> Nothing Then
                    If text(i) = quote Then quote = Nothing
                ElseIf text(i) = """"c OrElse text(i) = "'"c Then
                    quote = text(i)
                ElseIf text(i) = ";"c Then
                    parts.Add(text.Substring(start, i - start))
                    start = i + 1
                End If
            Next
            parts.Add(text.Substring(start))
            Return parts
        End Function

        ' The program and the service may have one file open at once: SQLite waits for the other.
        Private Shared Function OpenFile(ByVal file As String) As SqliteConnection
            Dim cn As New SqliteConnection("Data Source=" & file)
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "PRAGMA busy_timeout = 30000"
                cmd.ExecuteNonQuery()
            End Using
            Return cn
        End Function

        Friend Shared Function CatalogFolder() As String
            Dim folder As String = Environment.GetEnvironmentVariable("AGENT_SQLSERVER_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Agent2015"), "SqlServer")
            Return folder
        End Function

        Private Shared Function CatalogFile(ByVal catalog As String) As String
            If Not Directory.Exists(CatalogFolder()) Then Return Nothing
            For Each f As String In Directory.GetFiles(CatalogFolder(), "*.db")
                If String.Equals(Path.GetFileNameWithoutExtension(f), catalog, StringComparison.OrdinalIgnoreCase) Then Return f
            Next
            Return Nothing
        End Function

        ' The code's Windows paths as a local path: backslashes become slashes, a drive letter is
        ' dropped and each part is matched without regard to case, as MONO_IOMAP=all does for
        ' System.IO (SQLite opens the file itself).
        Friend Shared Function LocalPath(ByVal windowsPath As String) As String
            Dim p As String = windowsPath.Replace("\"c, "/"c)
            If p.Length >= 2 AndAlso p(1) = ":"c Then p = p.Substring(2)
            If p = "" OrElse IO.File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim current As String = If(p.StartsWith("/"), "/", Directory.GetCurrentDirectory())
            Dim parts() As String = p.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            For i As Integer = 0 To parts.Length - 1
                Dim found As String = Nothing
                If Directory.Exists(current) Then
                    For Each entry As String In Directory.GetFileSystemEntries(current)
                        If String.Equals(Path.GetFileName(entry), parts(i), StringComparison.OrdinalIgnoreCase) Then found = entry
                    Next
                End If
                If found Is Nothing Then Return Path.Combine(current, String.Join("/", parts, i, parts.Length - i))
                current = found
            Next
            Return current
        End Function

    End Class

End Namespace
