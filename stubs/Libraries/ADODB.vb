' Stand-in for the ADODB COM library (ActiveX Data Objects). The code runs DDL through
' ADODB.Command; the command hands on to the OleDb replacement (stubs/OleDb) on its connection string.
Imports System.Data
Imports System.Data.OleDb

Namespace ADODB

    Public Class Command
        ' The connection string, as taken from ADOX.Catalog.ActiveConnection.
        Public Property ActiveConnection As Object
        Public Property CommandText As String = ""

        Public Sub Execute()
            Using cn As New OleDbConnection(CStr(ActiveConnection))
                cn.Open()
                Dim cmd As New OleDbCommand(CommandText, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
