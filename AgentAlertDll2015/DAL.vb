Imports System.Data.OleDb

''' <summary>
''' The alert library's own connections: cnGlobal to the billing database
''' (clsBQAlert.pConnectString) and cnAGGlobal to the alert database (clsBQAlert.pConnectStringAG).
''' The module is Public only so that Agent2015 can name it in an Imports; its members are Friend,
''' so Agent2015 keeps its own connections and data routines.
''' </summary>
Public Module DAL

    Friend cnGlobal As New OleDbConnection
    Friend cnAGGlobal As New OleDbConnection

    ''' <summary>Opens (True) or closes (False) the billing database connection.</summary>
    Friend Sub gp_cnGlobal(ByVal pOpen As Boolean)
        If pOpen Then
            If cnGlobal.State <> ConnectionState.Open Then
                cnGlobal.ConnectionString = clsBQAlert.pConnectString
                cnGlobal.Open()
            End If
        ElseIf cnGlobal.State <> ConnectionState.Closed Then
            cnGlobal.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens (True) or closes (False) the alert database connection. A missing alert database file
    ''' is created first, with its tables.
    ''' </summary>
    Friend Sub gp_cnAGGlobal(ByVal pOpen As Boolean)
        If pOpen Then
            If cnAGGlobal.State <> ConnectionState.Open Then
                cnAGGlobal.ConnectionString = clsBQAlert.pConnectStringAG
                Dim lbNew As Boolean = cnAGGlobal.DataSource <> "" AndAlso Not IO.File.Exists(cnAGGlobal.DataSource)
                If lbNew Then
                    Dim lCatalog As New ADOX.Catalog
                    lCatalog.Create(clsBQAlert.pConnectStringAG)
                End If
                cnAGGlobal.Open()
                If lbNew Then fp_CreateAlertTables()
            End If
        ElseIf cnAGGlobal.State <> ConnectionState.Closed Then
            cnAGGlobal.Close()
        End If
    End Sub

    ''' <summary>
    ''' Creates the two tables of a new alert database: AlertDetails (the saved alerts, with the
    ''' columns of the alert window's adapter) and AlertBaseTable (the alert types, loaded from
    ''' AlertBaseTable.xml by the alert window). The window's "last loaded" stamp is cleared, so it
    ''' loads the types into the new database.
    ''' </summary>
    Private Sub fp_CreateAlertTables()
        Dim lsDetails As String = "CREATE TABLE AlertDetails (" & _
            "AlertDetailsID COUNTER PRIMARY KEY, AlertName VARCHAR(255), AlertID SMALLINT, " & _
            "CompValue VARCHAR(50), CompFieldOperator VARCHAR(5), " & _
            "HasEmailAddressAlert SMALLINT, EmailAddresses VARCHAR(255), " & _
            "HasCGAlert SMALLINT, CGID VARCHAR(50), HasEGAlert SMALLINT, EGID VARCHAR(50), " & _
            "HasVGAlert SMALLINT, VGID VARCHAR(50), HasOtherEmailAlert SMALLINT, OtherEmailAddresses VARCHAR(255), " & _
            "EmailSubject VARCHAR(255), EmailMessageBody MEMO, HasOnScreenAlert SMALLINT, " & _
            "DateOn SMALLINT, DateAnd SMALLINT, DateFrom DATETIME, DateTo DATETIME, " & _
            "FilterOn1 SMALLINT, FilterAnd1 SMALLINT, Filter1a VARCHAR(50), Filter1b VARCHAR(50), " & _
            "FilterOn2 SMALLINT, FilterAnd2 SMALLINT, Filter2a VARCHAR(50), Filter2b VARCHAR(50), " & _
            "FilterOn3 SMALLINT, FilterAnd3 SMALLINT, Filter3a VARCHAR(50), Filter3b VARCHAR(50), " & _
            "FilterOn4 SMALLINT, FilterAnd4 SMALLINT, Filter4a VARCHAR(50), Filter4b VARCHAR(50), " & _
            "MaxMessages SMALLINT, LastModified DATETIME, Active SMALLINT, LastAlertSentOn DATETIME, " & _
            "SendCount INTEGER, IgnoreLastScanDate SMALLINT)"
        Dim lsBase As String = "CREATE TABLE AlertBaseTable (" & _
            "AlertID SMALLINT PRIMARY KEY, AlertDescription VARCHAR(100), AlertPosition SMALLINT, " & _
            "UsesCompField SMALLINT, CompFieldType VARCHAR(20), CompFieldName VARCHAR(100), " & _
            "DateFieldName VARCHAR(100), DateFieldLabel VARCHAR(50), " & _
            "Filter1FieldName VARCHAR(100), Filter1FieldLabel VARCHAR(50), Filter2FieldName VARCHAR(100), Filter2FieldLabel VARCHAR(50), " & _
            "Filter3FieldName VARCHAR(100), Filter3FieldLabel VARCHAR(50), Filter4FieldName VARCHAR(100), Filter4FieldLabel VARCHAR(50), " & _
            "AlertSQL MEMO)"
        For Each lsSQL As String In New String() {lsDetails, lsBase}
            Using lCmd As New OleDbCommand(lsSQL, cnAGGlobal)
                lCmd.ExecuteNonQuery()
            End Using
        Next
        gf_SaveRegSetting("AL2015", "GENERAL", "XMLLastUpdated", "01/01/2009")
    End Sub

    ''' <summary>Runs a query and returns its rows; Nothing when it fails.</summary>
    Friend Function gf_GetDataTable(ByVal pSQL As String, ByVal pConn As OleDbConnection) As DataTable
        Try
            Dim lDataTable As New DataTable
            Using lAdapter As New OleDbDataAdapter(pSQL, pConn)
                lAdapter.Fill(lDataTable)
            End Using
            Return lDataTable
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "gf_GetDataTable", False)
            Return Nothing
        End Try
    End Function

End Module
