Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Globalization

''' <summary>
''' The Agent program's globals: the two connections (ConAG to the Agent database, cnGlobal to the
''' billing database), the settings read at start and login, the message tables of the monitoring
''' jobs, and the data and date routines that work on those connections.
''' </summary>
Friend Module GenDeclerations

#Region " Connections and databases "
    ''' <summary>The Agent database (always Jet).</summary>
    Public ConAG As New OleDbConnection
    ''' <summary>The billing database (Jet or SQL Server, see gs_DataProvider).</summary>
    Public cnGlobal As New OleDbConnection

    Public gs_ConnectString As String = ""
    Public gs_ConnectAgent As String = ""
    Public gs_DataProvider As String = "JET"
    Public gs_Provider As String = ""
    Public gs_AgentDir As String = ""
    Public gs_DBAPpwd As String = "admin"
    Public gs_DBDir As String = ""
    Public gs_DBName As String = ""
    Public gs_DBpwd As String = ""
    Public gs_DBPassword As String = ""
    Public gs_DBUserid As String = ""
    Public gs_ServerName As String = ""
    Public gs_InitialCatalog As String = ""
    Public gs_Directory As String = ""
    Public gs_SettingsPath As String = ""
    Public gs_ReportDir As String = ""
    Public gs_ProgfilesCommonPath As String = ""
    Public gsHelpFilePath As String = ""
    Public ls_TempDBDir As String = ""
    Public fs_dbdir As String = ""
    Public fs_ReportWanted As String = ""
    ''' <summary>Billing database picked in the wizard: 0 provider, 1 file or catalog, 2 password,
    ''' 3 server, 4 user, 5 "True" for Windows authentication.</summary>
    Public gs_DBCreds(5) As String
    ''' <summary>The billing database password (encrypted) the wizard stores as PWD when it passes its TCRule step.</summary>
    Public gs_BQPwdToSave As String = ""
    Public gl_ConnectTimeout As Integer
    Public gl_ConnectMode As Integer
    Public gl_CursorLocation As Integer
    Public Num_of_open_Cn As Integer
    Public gi_askforDatafile As Integer
    Public gb_fileOK As Boolean
    ''' <summary>True after the SQL Server dialog (frmOpenDataBase) accepted a database, False after its Cancel.</summary>
    Public gi_ReturnStatus As Boolean
    Public gbSQLConnectStatusDispalyed As Boolean
    Public gb_settings As Boolean
    Public gb_restart As Boolean
#End Region

#Region " User, company and settings "
    Public gs_UserID As String = ""
    Public gs_TempUserID As String = ""
    Public gs_Password As String = ""
    Public gs_TempPassword As String = ""
    Public gs_SecurityOn As Boolean
    Public gi_EvalCopy As Boolean
    Public gi_BQUserCount As Integer
    Public gs_CoName As String = ""
    Public gs_CoCity As String = ""
    Public gs_CoState As String = ""
    Public gs_CoZip As String = ""
    Public gs_CoPhone As String = ""
    Public gs_CoFax As String = ""
    Public gs_WeekDay As String = ""
    Public gs_EmailUsing As String = "SMTP"
    Public gs_DefaultGENVAC As String = ""
    Public gs_DefaultGENSICK As String = ""
    Public gs_DefaultGENHOL As String = ""
    Public gs_DefaultGENCOMP As String = ""
#End Region

#Region " Monitoring, reports and messages "
    Public Daily_AgentMsg As DataTable
    Public Weekly_AgentMsg As DataTable
    Public ExpMonitor_Msg As DataTable
    Public gtb_AgentUser As DataTable
    Public DailyView As Boolean
    Public WeeklyView As Boolean
    Public gb_AgentMsgLoad As Boolean
    Public gb_FrmReports As Boolean
    Public gi_TimerinProgress As Boolean
    ''' <summary>0 while the program runs; set by fp_Exit when the user confirms the exit.</summary>
    Public gi_EndApp As Integer
    ''' <summary>-1 until the first timer run has handled the scheduled reports.</summary>
    Public gi_IsCurrentReport As Integer = -1
    ''' <summary>1 forces the scheduled reports and alerts on the next timer run; 0 and -1 do not.</summary>
    Public ls_ForceAction As Integer
    Public lb_RptErr As Boolean
    Public gs_LastTmrProcCall As String = ""
    Public tmpService As System.ServiceProcess.ServiceController
    ''' <summary>A usage tracker of the original build. Nothing creates it here, so it stays Nothing.</summary>
    Public objBQInstrumentGlobal As Object

    ''' <summary>The start window (frmsplash's shared instance).</summary>
    Public ReadOnly Property objSplash() As frmsplash
        Get
            Return frmsplash.DefInstance
        End Get
    End Property
#End Region

    Public Enum ModuleIDs
        Orders
        Lists
        Reports
        Import
        PO
        Invoke
        Customer_Service
        Labels
        BillingInvoices
        ChequeManager
        CustomerDeposit
        ProcessShippingManifest
        tbShippers
        mnuProducts
        mnuCollectionNotice
        mnuMoveGem
        Manifest
        MasterLabels
        Label_Bluebox
        Label_MultiPC
        Label_Envelopes
        Archive
        Inventory
        DataAnalyzer
        WaybillAttribute
        WaybillCustoms
        Exchange
        ProductionMgt
        ProductionData
        ProductionBins
        Service
        BQExplorer
    End Enum

    Public Enum ReturnCode
        Good = 0
        FailGracefully = 1
    End Enum

#Region " Data routines "
    ''' <summary>
    ''' pOpen True (re)opens cnGlobal on pConnectString, or on gs_ConnectString when it is empty;
    ''' pOpen False closes it.
    ''' </summary>
    Public Sub gp_cnGlobal(ByVal pOpen As Boolean, Optional ByVal pConnectString As String = "")
        If Not pOpen Then
            If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
            Exit Sub
        End If
        Dim ls_Connect As String = If(pConnectString = "", gs_ConnectString, pConnectString)
        If cnGlobal.State <> ConnectionState.Closed Then
            If cnGlobal.ConnectionString = ls_Connect Then Exit Sub
            cnGlobal.Close()
        End If
        cnGlobal.ConnectionString = ls_Connect
        cnGlobal.Open()
    End Sub

    ''' <summary>Runs an action query on pConn (opened for the call if closed) and returns the rows affected.</summary>
    Public Function gf_ExecuteQuery(ByVal pSQL As String, ByVal pConn As OleDbConnection) As Integer
        Dim lb_WasClosed As Boolean = (pConn.State = ConnectionState.Closed)
        If lb_WasClosed Then pConn.Open()
        Try
            Using lCmd As New OleDbCommand(pSQL, pConn)
                Return lCmd.ExecuteNonQuery()
            End Using
        Finally
            If lb_WasClosed Then pConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the first value of a query; pConn Nothing means the billing database (cnGlobal).
    ''' Nothing when the query fails, as gf_GetDataTable: the report code asks a report's database
    ''' for billing settings it may not hold (Email Tracking runs on Agent.mdb).
    ''' </summary>
    Public Function gf_ExecuteQueryScalar(ByVal pSQL As String, ByVal pConn As OleDbConnection) As Object
        If pConn Is Nothing Then pConn = cnGlobal
        Dim lb_WasClosed As Boolean = (pConn.State = ConnectionState.Closed)
        If lb_WasClosed Then pConn.Open()
        Try
            Using lCmd As New OleDbCommand(pSQL, pConn)
                Return lCmd.ExecuteScalar()
            End Using
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "gf_ExecuteQueryScalar", False)
            Return Nothing
        Finally
            If lb_WasClosed Then pConn.Close()
        End Try
    End Function

    ''' <summary>Doubles the single quotes of a value put into an SQL text literal.</summary>
    Public Function gf_CleanString(ByVal pValue As Object) As String
        Return Replace(pValue & "", "'", "''")
    End Function

    ''' <summary>Trims a value and cuts it at the first null character (API and Dir results).</summary>
    Public Function MyTrim(ByVal pValue As Object) As String
        Dim ls_Value As String = pValue & ""
        Dim li_Null As Integer = ls_Value.IndexOf(ChrW(0))
        If li_Null >= 0 Then ls_Value = ls_Value.Substring(0, li_Null)
        Return ls_Value.Trim()
    End Function

    ''' <summary>A date as MM/dd/yyyy, the form of the #date# and quoted date literals in the SQL.</summary>
    Public Function MakeUSDATE(ByVal pDate As Object) As String
        Return CDate(pDate).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date as its OLE Automation day number (e.g. "42005.5"), as stored in the registry and BQLicense.</summary>
    Public Function gf_GetDecimalDate(ByVal pDate As Date) As String
        Return pDate.ToOADate().ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A date in ISO 8601 form for SQL Server text literals.</summary>
    Public Function gf_ConvertDateToISOFormat(ByVal pDate As Date) As String
        Return pDate.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads the company's name and address from the billing database's Company table through
    ''' pConn, which it leaves open or closed as it found it (the wizard goes on using cnGlobal).
    ''' </summary>
    Public Sub gp_GetCompanyInfo(ByVal pConn As OleDbConnection)
        Dim lb_WasClosed As Boolean = (pConn.State = ConnectionState.Closed)
        Try
            If lb_WasClosed Then pConn.Open()
            Dim ldt As New DataTable
            Using lda As New OleDbDataAdapter("SELECT * FROM Company", pConn)
                lda.Fill(ldt)
            End Using
            If ldt.Rows.Count = 0 Then Exit Sub
            Dim lr As DataRow = ldt.Rows(0)
            gs_CoName = ff_CompanyField(lr, "CoName")
            gs_CoAddress = ff_CompanyField(lr, "CoAddress")
            gs_CoAddress2 = ff_CompanyField(lr, "CoAddress2")
            gs_CoCity = ff_CompanyField(lr, "CoCity")
            gs_CoState = ff_CompanyField(lr, "CoState")
            gs_CoZip = ff_CompanyField(lr, "CoZip")
            gs_CoPhone = ff_CompanyField(lr, "CoPhone")
            gs_CoFax = ff_CompanyField(lr, "CoFax")
        Finally
            If lb_WasClosed AndAlso pConn.State <> ConnectionState.Closed Then pConn.Close()
        End Try
    End Sub

    Private Function ff_CompanyField(ByVal pRow As DataRow, ByVal pColumn As String) As String
        If Not pRow.Table.Columns.Contains(pColumn) Then Return ""
        Return Trim(pRow(pColumn) & "")
    End Function

    ''' <summary>
    ''' Reads a setting of the billing application from its BQSTable, where each setting is stored
    ''' under the name SECTION_KEY (e.g. WEEK_WEEKBEGINDAY); "" when there is none. pConn is opened
    ''' if it is closed and left open (FormLoad reads the licence through it next).
    ''' </summary>
    Public Function gf_GetSettings(ByVal pConn As OleDbConnection, ByVal pSection As String, ByVal pKey As String) As String
        Try
            If pConn.State = ConnectionState.Closed Then pConn.Open()
            Using lCmd As New OleDbCommand("SELECT ParamValue FROM BQSTable WHERE ParamName = ?", pConn)
                lCmd.Parameters.AddWithValue("@ParamName", pSection & "_" & pKey)
                Return lCmd.ExecuteScalar() & ""
            End Using
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "gf_GetSettings", False)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True when the billing application's security is on: the flag after the first "|" of the
    ''' SUPERVISOR's settings of module 0 in SecurityTable is 1.
    ''' </summary>
    Public Function isSecurityOn() As Boolean
        Try
            Dim ls_Settings As String
            Dim lb_WasClosed As Boolean = (cnGlobal.State = ConnectionState.Closed)
            If lb_WasClosed Then cnGlobal.Open()
            Try
                Using lCmd As New OleDbCommand("SELECT Settings FROM SecurityTable WHERE ModuleID = 0 AND EmployeeID = ?", cnGlobal)
                    lCmd.Parameters.AddWithValue("@EmployeeID", "SUPERVISOR")
                    ls_Settings = lCmd.ExecuteScalar() & ""
                End Using
            Finally
                If lb_WasClosed Then cnGlobal.Close()
            End Try
            Dim li_Pos As Integer = InStr(ls_Settings, "|")
            If li_Pos = 0 Then Return False
            Return Mid(ls_Settings, li_Pos + 1, 1) = "1"
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "isSecurityOn", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Splits a quoted ID list ('a', 'b') in two quoted lists: element 0 the employees whose Agent
    ''' row requires submitted time (RequiresSubmission NULL or not 0, or no row), element 1 the others.
    ''' </summary>
    Public Function gf_GetEmployeeIDsForRequireSubmission(ByVal pEmpIDs As String) As String()
        Dim ls_Lists() As String = {"", ""}
        Dim ldt As DataTable = gf_GetDataTable("SELECT EmployeeID, RequiresSubmission FROM Agent", ConAG)
        For Each ls_Item As String In pEmpIDs.Split(","c)
            ls_Item = ls_Item.Trim()
            If ls_Item.Length < 2 Then Continue For
            Dim ls_ID As String = ls_Item.Substring(1, ls_Item.Length - 2).Replace("''", "'")
            Dim li_List As Integer = 0
            If ldt IsNot Nothing Then
                For Each lr As DataRow In ldt.Rows
                    If String.Compare(lr("EmployeeID") & "", ls_ID, True) = 0 Then
                        If Not IsDBNull(lr("RequiresSubmission")) AndAlso Val(lr("RequiresSubmission") & "") = 0 Then li_List = 1
                        Exit For
                    End If
                Next
            End If
            If ls_Lists(li_List) <> "" Then ls_Lists(li_List) &= ", "
            ls_Lists(li_List) &= "'" & gf_CleanString(ls_ID) & "'"
        Next
        Return ls_Lists
    End Function
#End Region

#Region " Help and toolbars "
    ''' <summary>Opens the help file at a topic number.</summary>
    Public Sub gp_ShowHelp(ByVal pTopic As Integer, ByVal pParent As Control)
        If Not IO.File.Exists(gsHelpFilePath) Then
            MessageBox.Show("The help file " & gsHelpFilePath & " could not be found.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Help.ShowHelp(pParent, gsHelpFilePath, HelpNavigator.TopicId, pTopic.ToString())
    End Sub

    ''' <summary>The common toolbar settings of every window: toolbars stay where they are and menus open in full.</summary>
    Public Sub gp_ProcessTB(ByVal pTB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager)
        pTB.LockToolbars = True
        pTB.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.True
    End Sub
#End Region

End Module
