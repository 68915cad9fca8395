' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' The adapter is the framework's DbDataAdapter (Fill, FillSchema and Update open and close a closed
' connection themselves); the command builder makes the insert, update and delete commands from the
' select command's table and key, one per row as Update asks for them.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Friend Builder As OleDbCommandBuilder

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            MyBase.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            MyBase.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand() As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand() As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand() As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand() As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            If value.Command Is Nothing AndAlso Builder IsNot Nothing Then value.Command = Builder.CommandFor(value)
            MyBase.OnRowUpdating(value)
        End Sub

    End Class

    Public Class OleDbCommandBuilder
        Inherits Component

        Private _adapter As OleDbDataAdapter
        Private _table As String
        Private _columns As List(Of String())   ' source column name, base column name, "K" key, "A" autoincrement

        Public Sub New()
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            DataAdapter = adapter
        End Sub

        Public Property DataAdapter() As OleDbDataAdapter
            Get
                Return _adapter
            End Get
            Set(ByVal value As OleDbDataAdapter)
                If _adapter IsNot Nothing Then _adapter.Builder = Nothing
                _adapter = value
                _columns = Nothing
                If _adapter IsNot Nothing Then _adapter.Builder = Me
            End Set
        End Property

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then DataAdapter = Nothing
            MyBase.Dispose(disposing)
        End Sub

        ' The table and key come from the select command's schema, read once.
        Private Sub ReadSchema()
            If _columns IsNot Nothing Then Return
            Dim cmd As OleDbCommand = _adapter.SelectCommand
            Dim wasClosed As Boolean = cmd.Connection.State = ConnectionState.Closed
            If wasClosed Then cmd.Connection.Open()
            Try
                Using rd As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)
                    Dim columns As New List(Of String())
                    For Each row As DataRow In rd.GetSchemaTable().Rows
                        If IsDBNull(row("BaseTableName")) OrElse CStr(row("BaseTableName")) = "" Then Continue For
                        If _table Is Nothing Then _table = CStr(row("BaseTableName"))
                        If Not String.Equals(_table, CStr(row("BaseTableName")), StringComparison.OrdinalIgnoreCase) Then Throw New InvalidOperationException("Dynamic SQL generation is not supported against multiple base tables.")
                        columns.Add(New String() {CStr(row("ColumnName")), CStr(row("BaseColumnName")), If(CBool(row("IsKey")), "K", ""), If(CBool(row("IsAutoIncrement")), "A", "")})
                    Next
                    If _table Is Nothing Then Throw New InvalidOperationException("Dynamic SQL generation is not supported against a SelectCommand that does not return any base table information.")
                    _columns = columns
                End Using
            Finally
                If wasClosed Then cmd.Connection.Close()
            End Try
        End Sub

        ' INSERT names the columns that have a value, the autoincrement key too where the row gives
        ' one; UPDATE and DELETE find the row by its key's original value.
        Friend Function CommandFor(ByVal e As RowUpdatingEventArgs) As OleDbCommand
            ReadSchema()
            Dim row As DataRow = e.Row
            Dim cmd As New OleDbCommand("", _adapter.SelectCommand.Connection)
            Dim names As New List(Of String)
            Dim keys As New List(Of String)
            For Each c As String() In _columns
                Dim column As DataColumn = TableColumn(row, e.TableMapping, c(0))
                If column Is Nothing Then Continue For
                If e.StatementType = StatementType.Insert Then
                    If IsDBNull(row(column, DataRowVersion.Current)) Then Continue For
                    names.Add("[" & c(1) & "]")
                    cmd.Parameters.AddWithValue(c(1), row(column, DataRowVersion.Current))
                ElseIf e.StatementType = StatementType.Update AndAlso c(3) = "" Then
                    names.Add("[" & c(1) & "] = ?")
                    cmd.Parameters.AddWithValue(c(1), row(column, DataRowVersion.Current))
                End If
                If c(2) = "K" Then keys.Add(c(1))
            Next
            Select Case e.StatementType
                Case StatementType.Insert
                    If names.Count = 0 Then
                        cmd.CommandText = "INSERT INTO [" & _table & "] DEFAULT VALUES"
                    Else
                        Dim marks(names.Count - 1) As String
                        For i As Integer = 0 To marks.Length - 1
                            marks(i) = "?"
                        Next
                        cmd.CommandText = "INSERT INTO [" & _table & "] (" & String.Join(", ", names.ToArray()) & ") VALUES (" & String.Join(", ", marks) & ")"
                    End If
                    Return cmd
                Case StatementType.Update
                    cmd.CommandText = "UPDATE [" & _table & "] SET " & String.Join(", ", names.ToArray())
                Case Else
                    cmd.CommandText = "DELETE FROM [" & _table & "]"
            End Select
            If keys.Count = 0 Then Throw New InvalidOperationException("Dynamic SQL generation for the " & e.StatementType.ToString() & "Command is not supported against a SelectCommand that does not return any key column information.")
            ' The WHERE clause matches only the key columns' original values, so UPDATE and DELETE
            ' still hit the row when other columns changed in the database after the fill. The
            ' framework's command builder defaults to ConflictOption.CompareAllSearchableValues,
            ' which also compares the other searchable columns and then makes Update report a
            ' concurrency violation.
            Dim conditions As New List(Of String)
            For Each c As String() In _columns
                If c(2) <> "K" Then Continue For
                Dim column As DataColumn = TableColumn(row, e.TableMapping, c(0))
                conditions.Add("[" & c(1) & "] = ?")
                cmd.Parameters.AddWithValue(c(1), row(column, DataRowVersion.Original))
            Next
            cmd.CommandText &= " WHERE " & String.Join(" AND ", conditions.ToArray())
            Return cmd
        End Function

        Private Shared Function TableColumn(ByVal row As DataRow, ByVal mapping As DataTableMapping, ByVal sourceColumn As String) As DataColumn
            Dim name As String = sourceColumn
            If mapping IsNot Nothing AndAlso mapping.ColumnMappings.Contains(sourceColumn) Then name = mapping.ColumnMappings(sourceColumn).DataSetColumn
            If row.Table.Columns.Contains(name) Then Return row.Table.Columns(name)
            Return Nothing
        End Function

    End Class

End Namespace
