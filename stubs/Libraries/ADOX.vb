' Stand-in for the ADOX COM library (ADO Extensions for DDL). A catalog holds the connection
' string that ADODB commands run on, and Create makes a new empty database file through the
' OleDb replacement (stubs/OleDb), where a database is an SQLite file.
Imports System.Data.OleDb
Imports System.IO

Namespace ADOX

    Public Class Catalog
        Private _connection As Object

        ' Setting it opens the database once, so a missing file fails here as it does with Jet.
        Public Property ActiveConnection As Object
            Get
                Return _connection
            End Get
            Set(ByVal value As Object)
                If value IsNot Nothing Then
                    Using cn As New OleDbConnection(CStr(value))
                        cn.Open()
                    End Using
                End If
                _connection = value
            End Set
        End Property

        Public Function Create(ByVal connectString As String) As Object
            Dim cn As New OleDbConnection(connectString)
            Dim file As String = OleDbConnection.LocalPath(cn.DataSource)
            If IO.File.Exists(file) Then Throw New OleDbException("Database already exists.", -2147217897)
            ' An empty file is an empty SQLite database.
            IO.File.WriteAllBytes(file, New Byte() {})
            ActiveConnection = connectString
            Return ActiveConnection
        End Function
    End Class

End Namespace
