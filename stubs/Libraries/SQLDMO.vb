' Stand-in for the SQLDMO COM library (SQL Distributed Management Objects). The code uses it to log
' in to a SQL Server and read its major version; the server here is the OleDb replacement's catalog
' folder (AGENT_SQLSERVER_DIR), reached through an SQLOLEDB connection.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Namespace SQLDMO

    Public Class SQLServer
        Public Property LoginSecure As Boolean
        Private _versionMajor As Integer

        ' 0 until a connect succeeds.
        Public ReadOnly Property VersionMajor As Integer
            Get
                Return _versionMajor
            End Get
        End Property

        Public Sub Connect(ByVal ServerName As Object, Optional ByVal Login As Object = Nothing, Optional ByVal Password As Object = Nothing)
            Dim cn As New OleDbConnection("Provider=SQLOLEDB;Data Source=" & CStr(ServerName) & ";Initial Catalog=;")
            Try
                cn.Open()
            Catch ex As OleDbException
                Throw New COMException(ex.Message, -2147221504)
            End Try
            _versionMajor = CInt(cn.ServerVersion.Split("."c)(0))
            cn.Close()
        End Sub

        Public Sub Close()
            _versionMajor = 0
        End Sub
    End Class

    Public Class SQLServerClass
        Inherits SQLServer
    End Class

End Namespace
