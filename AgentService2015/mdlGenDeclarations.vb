Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The service's own globals: its two connections (conAG to the Agent database, cnGlobal to the
''' billing database), the report row set, the message tables of the monitoring jobs and the
''' settings that setValues reads from the registry the desktop program writes; and the routines
''' that work on the service's own connections. Routines that take only strings and dates are
''' those of Agent2015 (GenDeclerations) and the alert library (mdlStandard).
''' </summary>
Module mdlGenDeclarations

#Region " Connections and report data "
    Private fo_conAG As New OleDbConnection
    ''' <summary>
    ''' The Agent database, handed out open: readers that close their connection (CloseConnection)
    ''' leave it closed, and the jobs use it afterwards without opening it.
    ''' </summary>
    Public ReadOnly Property conAG As OleDbConnection
        Get
            If fo_conAG.State = ConnectionState.Closed AndAlso fo_conAG.ConnectionString <> "" Then fo_conAG.Open()
            Return fo_conAG
        End Get
    End Property
    ''' <summary>The billing database; the jobs open it where they need it.</summary>
    Public cnGlobal As New OleDbConnection
    Public dAdapter_Report As OleDbDataAdapter
    Public l_dtSet_Report As New DataSet
    Public Daily_AgentMsg As DataTable
    Public Weekly_AgentMsg As DataTable
    Public ExpMonitor_Msg As DataTable
#End Region

#Region " Settings and timer state "
    Public gs_DataProvider As String = "JET"
    Public gs_ConnectString As String = ""
    Public gs_DBDir As String = ""
    Public gs_AgentDir As String = ""
    Public gs_WeekDay As String = ""
    Public gs_EmailUsing As String = "SMTP"
    Public gs_CCMgr As Boolean
    Public gs_CCMgrEL As Boolean
    Public gb_SendAutoEmail As Boolean
    Public gb_SendAutoELEmail As Boolean
    Public gs_NotifyMinutes As String = ""
    Public gb_RunAt As Boolean
    Public gs_RunAtTime As String = ""
    Public gb_RunAlertsAt As Boolean
    Public gs_RunAlertsAtTime As String = ""
    Public gb_AfterLoad As Boolean = True
    Public gi_TimerinProgress As Boolean
    ''' <summary>-1 until the first timer run has handled the scheduled reports.</summary>
    Public gi_IsCurrentReport As Integer = -1
    Public gs_LastTmrProcCall As String = ""
    Public fv_lastQueryTime As Date
    ''' <summary>-1 while fp_AutoReport runs.</summary>
    Public fi_InProcess As Short
    ''' <summary>Time left to the next run, "m:s".</summary>
    Public gs_Monitor As String = ""
    ''' <summary>The account the service runs under.</summary>
    Public gs_ServiceAcc As String = ""
#End Region

    ''' <summary>
    ''' Reads the settings the desktop program saved, opens the two databases and makes the message
    ''' tables. False when the service can run; True (after an event-log entry) when it must stop.
    ''' </summary>
    Public Function setValues() As Boolean
        Try
            ' A service shows no message box (see gb_UserInteractive).
            gb_UserInteractive = False
            gs_ServiceAcc = System.Security.Principal.WindowsIdentity.GetCurrent().Name

            ' The billing database, as the desktop program chose it (CHKSQLSERVER "1" = SQL Server).
            gs_DBDir = gf_GetRegSetting("Database", "")
            If gf_GetRegSetting("CHKSQLSERVER", "") = "1" Then
                gs_DataProvider = "SQL"
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gf_GetRegSetting("SERVERNAME", "") & ";Initial Catalog=" & gs_DBDir & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gf_GetRegSetting("SERVERNAME", "") & ";Initial Catalog=" & gs_DBDir &
                        ";User ID=" & gf_GetRegSetting("SQLsaID", "") & ";Password=" & DoDecrypt(gf_GetRegSetting("SQLsaPwd", ""))
                End If
            Else
                gs_DataProvider = "JET"
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & Agent2015.GenDeclerations.gf_GetPwd(gs_DBDir)
            End If
            If gs_DBDir = "" Then
                WriteToEventLog("setValues - No billing database is set. Open the Agent program and select one.", "Agent Service 2015", EventLogEntryType.Error, "Application")
                Return True
            End If

            gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
            If gs_AgentDir = "" OrElse Not File.Exists(gs_AgentDir) Then
                WriteToEventLog("setValues - The Agent database (" & gs_AgentDir & ") could not be found.", "Agent Service 2015", EventLogEntryType.Error, "Application")
                Return True
            End If
            If fo_conAG.State <> ConnectionState.Closed Then fo_conAG.Close()
            fo_conAG.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=admin"
            fo_conAG.Open()

            gp_cnGlobal(True, "")
            gs_WeekDay = gf_GetSettings(cnGlobal, "WEEK", "WEEKBEGINDAY")
            gp_cnGlobal(False)
            ' The report routines of Agent2015 that the service calls (gp_EmailInvoices,
            ' gp_PrintReportNET) read the billing database through Agent2015's own globals and
            ' connection; they get the same database by its strings.
            Agent2015.GenDeclerations.gs_DataProvider = gs_DataProvider
            Agent2015.GenDeclerations.gs_DBDir = gs_DBDir
            Agent2015.GenDeclerations.gs_DBpwd = Agent2015.GenDeclerations.gf_GetPwd(gs_DBDir)
            Agent2015.GenDeclerations.gs_ConnectString = gs_ConnectString
            Agent2015.GenDeclerations.gp_cnGlobal(True, gs_ConnectString)
            Agent2015.GenDeclerations.gp_cnGlobal(False)
            ' The Agent database too, where they read a report's saved parameters (AGSTable).
            Agent2015.GenDeclerations.ConAG.ConnectionString = fo_conAG.ConnectionString
            Agent2015.GenDeclerations.ConAG.Open()
            mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "REPORTS", True, gs_ConnectString)

            ' Any value other than "MAPI" selects SMTP, as in the desktop program.
            gs_EmailUsing = If(gf_GetRegSetting("EmailUsing", "") = "MAPI", "MAPI", "SMTP")
            gb_SendAutoEmail = (gf_GetRegSetting("SendAutoEmail", "0") = "1")
            gb_SendAutoELEmail = (gf_GetRegSetting("SendAutoEmailEL", "0") = "1")
            gs_CCMgr = (gf_GetRegSetting("CCManager", "") = "1")
            gs_CCMgrEL = (gf_GetRegSetting("CCManagerEL", "") = "1")
            gs_NotifyMinutes = gf_GetRegSetting("NotifyMinutes", "60")
            gb_RunAt = (gf_GetRegSetting("RunAt", "0") = "1")
            gb_RunAlertsAt = (gf_GetRegSetting("RunAlertsAt", "0") = "1")
            ' The times are parsed with CDate on every run, so the defaults follow the culture as in
            ' the desktop program.
            Select Case Globalization.CultureInfo.CurrentCulture.Name
                Case "fi-FI"
                    gs_RunAtTime = gf_GetRegSetting("RunAtTime", "09:00")
                    gs_RunAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "09:00")
                Case "en-US"
                    gs_RunAtTime = gf_GetRegSetting("RunAtTime", "09:00 AM")
                    gs_RunAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "09:00 AM")
                Case Else
                    gs_RunAtTime = gf_GetRegSetting("RunAtTime", "9:00")
                    gs_RunAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "9:00")
            End Select
            gs_LastTmrProcCall = gf_GetRegSetting("LastTmrProcCall", "")

            ' The timer goes on from the desktop program's last run (or the service's own); with
            ' neither, ten days back, so the first tick runs the jobs.
            fv_lastQueryTime = Now.AddDays(-10)
            Dim ls_Timer As String = gf_GetRegSetting("LastAgentTimerValue", "")
            If ls_Timer = "" Then ls_Timer = gf_GetRegSetting("LastServiceTimerValue", "")
            If ls_Timer.Contains("?") Then
                Dim ls_Part() As String = ls_Timer.Split("?"c)
                fv_lastQueryTime = New DateTime(ls_Part(0), ls_Part(1), ls_Part(2), ls_Part(3), ls_Part(4), ls_Part(5))
            End If

            Daily_AgentMsg = ff_NewMessageTable("f_AgentMsg")
            Weekly_AgentMsg = ff_NewMessageTable("f_AgentMsg")
            ExpMonitor_Msg = ff_NewMessageTable("ExpMonitor")
            Return False
        Catch ex As Exception
            WriteToEventLog("setValues - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "Application")
            Return True
        End Try
    End Function

    ''' <summary>A message table of the monitoring jobs: one row per employee to remind.</summary>
    Private Function ff_NewMessageTable(ByVal pName As String) As DataTable
        Dim ldt As New DataTable(pName)
        For Each ls_Column As String In New String() {"EmpLName", "EmpFName", "Status", "EmployeeID", "Frequency", "EmpEmail", "IsSub", "MgrEmail"}
            ldt.Columns.Add(ls_Column, GetType(String))
        Next
        ldt.Columns.Add("CC", GetType(Boolean))
        Return ldt
    End Function

    ''' <summary>Writes an entry under the source pAppName (registered to pLogName on first use).</summary>
    Public Sub WriteToEventLog(ByVal pEntry As String, ByVal pAppName As String, ByVal pEventType As EventLogEntryType, ByVal pLogName As String)
        Try
            If pAppName = "" Then pAppName = "Agent Service 2015"
            If Not EventLog.SourceExists(pAppName) Then EventLog.CreateEventSource(pAppName, pLogName)
            EventLog.WriteEntry(pAppName, pEntry, pEventType)
        Catch ex As Exception
        End Try
    End Sub

#Region " Data routines on the service's connections "
    ''' <summary>pOpen True (re)opens cnGlobal on pConnectString, or on gs_ConnectString when empty; False closes it.</summary>
    Public Sub gp_cnGlobal(ByVal pOpen As Boolean, Optional ByVal pConnectString As String = "")
        If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
        If Not pOpen Then Exit Sub
        cnGlobal.ConnectionString = If(pConnectString = "", gs_ConnectString, pConnectString)
        cnGlobal.Open()
    End Sub

    ''' <summary>The rows of a query; Nothing when it fails.</summary>
    Public Function gf_GetDataTable(ByVal pSQL As String, ByVal pConn As OleDbConnection) As DataTable
        Try
            Dim ldt As New DataTable
            Using lda As New OleDbDataAdapter(pSQL, pConn)
                lda.Fill(ldt)
            End Using
            Return ldt
        Catch ex As Exception
            WriteToEventLog("gf_GetDataTable - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "Application")
            Return Nothing
        End Try
    End Function

    ''' <summary>The first value of a query; pConn is opened for the call when closed.</summary>
    Public Function gf_ExecuteQueryScalar(ByVal pSQL As String, ByVal pConn As OleDbConnection) As Object
        Dim lb_WasClosed As Boolean = (pConn.State = ConnectionState.Closed)
        If lb_WasClosed Then pConn.Open()
        Try
            Using lCmd As New OleDbCommand(pSQL, pConn)
                Return lCmd.ExecuteScalar()
            End Using
        Finally
            If lb_WasClosed Then pConn.Close()
        End Try
    End Function

    ''' <summary>A setting of the billing database: BQSTable row SECTION_KEY; "" when there is none.</summary>
    Public Function gf_GetSettings(ByVal pConn As OleDbConnection, ByVal pSection As String, ByVal pKey As String) As String
        Dim lb_WasClosed As Boolean = (pConn.State = ConnectionState.Closed)
        Try
            If lb_WasClosed Then pConn.Open()
            Using lCmd As New OleDbCommand("SELECT ParamValue FROM BQSTable WHERE ParamName = ?", pConn)
                lCmd.Parameters.AddWithValue("@ParamName", pSection & "_" & pKey)
                Return lCmd.ExecuteScalar() & ""
            End Using
        Catch ex As Exception
            Return ""
        Finally
            If lb_WasClosed AndAlso pConn.State <> ConnectionState.Closed Then pConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads the company's name and address into the report globals of Agent2015, which
    ''' gp_PrintReportNET puts into the report formulas.
    ''' </summary>
    Public Sub gp_GetCompanyInfo(ByVal pConn As OleDbConnection)
        Dim ldt As DataTable = gf_GetDataTable("SELECT * FROM Company", pConn)
        If ldt Is Nothing OrElse ldt.Rows.Count = 0 Then Exit Sub
        Agent2015.GenDeclerations.gs_CoName = ff_Column(ldt, "CoName")
        Agent2015.Repdeclarations.gs_CoAddress = ff_Column(ldt, "CoAddress")
        Agent2015.Repdeclarations.gs_CoAddress2 = ff_Column(ldt, "CoAddress2")
        Agent2015.GenDeclerations.gs_CoCity = ff_Column(ldt, "CoCity")
        Agent2015.GenDeclerations.gs_CoState = ff_Column(ldt, "CoState")
        Agent2015.GenDeclerations.gs_CoZip = ff_Column(ldt, "CoZip")
        Agent2015.GenDeclerations.gs_CoPhone = ff_Column(ldt, "CoPhone")
        Agent2015.GenDeclerations.gs_CoFax = ff_Column(ldt, "CoFax")
    End Sub

    Private Function ff_Column(ByVal pTable As DataTable, ByVal pColumn As String) As String
        If Not pTable.Columns.Contains(pColumn) Then Return ""
        Return Trim(pTable.Rows(0)(pColumn) & "")
    End Function
#End Region

#Region " Names the service's code qualifies with mdlGenDeclarations "
    Public Function DoDecrypt(ByVal pText As String) As String
        Return AgentAlertDll2015.mdlStandard.DoDecrypt(pText)
    End Function

    Public Function gf_CleanString(ByVal pValue As Object) As String
        Return Agent2015.GenDeclerations.gf_CleanString(pValue)
    End Function
#End Region

End Module
