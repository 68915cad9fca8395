' Stand-in for System.Data.OleDb (Jet 4.0 and SQL Server through SQLOLEDB), handing on to SQLite.
' This part holds the enumeration, the schema names and the exception the code uses.
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    ' The parameter types that the designer-made parameters name.
    Public Enum OleDbType
        SmallInt = 2
        [Integer] = 3
        [Date] = 7
        [Boolean] = 11
        WChar = 130
        VarWChar = 202
        LongVarWChar = 203
    End Enum

    ' The schema sets asked for through OleDbConnection.GetOleDbSchemaTable.
    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Catalogs As New Guid("a3c4bd1e-6f0e-4c53-9d3e-2f4c3b8f0a01")
        Public Shared ReadOnly Tables As New Guid("a3c4bd1e-6f0e-4c53-9d3e-2f4c3b8f0a02")
    End Class

    ' Carries the wording and error code the code tests (ex.Message, ex.ErrorCode).
    Public Class OleDbException
        Inherits DbException

        Friend Sub New(ByVal message As String, ByVal errorCode As Integer)
            MyBase.New(message, errorCode)
        End Sub

        ' Jet's and SQL Server's wording for the SQLite errors the code decides by.
        Friend Shared Function FromSqlite(ByVal ex As Exception, ByVal connection As OleDbConnection) As Exception
            If Not TypeOf ex Is Mono.Data.Sqlite.SqliteException Then Return ex
            ' Mono's message is "SQLite error" and SQLite's own text on the next line.
            Dim lines() As String = ex.Message.Replace(vbCr, "").Split(ControlChars.Lf)
            Dim text As String = lines(lines.Length - 1).Trim()
            Dim sqlServer As Boolean = connection IsNot Nothing AndAlso connection.IsSqlServer
            Dim m As Match = Regex.Match(text, "no such table: (\S+)")
            If m.Success Then
                Dim name As String = m.Groups(1).Value
                If name.StartsWith("main.") Then name = name.Substring(5)
                If sqlServer Then Return New OleDbException("Invalid object name '" & name & "'.", -2147217865)
                Return New OleDbException("The Microsoft Jet database engine cannot find the input table or query '" & name & "'.  Make sure it exists and that its name is spelled correctly.", -2147217865)
            End If
            m = Regex.Match(text, "no such column: (\S+)")
            If m.Success Then
                If sqlServer Then Return New OleDbException("Invalid column name '" & m.Groups(1).Value & "'.", -2147217900)
                Return New OleDbException("No value given for one or more required parameters.", -2147217904)
            End If
            If text.Contains("file is not a database") AndAlso connection IsNot Nothing Then
                Return New OleDbException("Unrecognized database format '" & connection.DataSource & "'.", -2147467259)
            End If
            If text.Contains("syntax error") Then Return New OleDbException(text, -2147217900)
            Return New OleDbException(text, -2147467259)
        End Function
    End Class

End Namespace
