Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb

''' <summary>
''' The Agent database's creation, the file and password helpers of the start path and the
''' Windows calls the program makes.
''' </summary>
Partial Friend Module GenDeclerations

#Region " Agent database "
    ''' <summary>
    ''' Creates a new Agent database at gs_AgentDir (AppPath\Agent.mdb when none is set) with all
    ''' its tables, and stores its path in the registry.
    ''' </summary>
    Public Function gf_CreateNewFile() As Boolean
        Dim ls_Path As String = If(Trim(gs_AgentDir) = "", AppPath & "\Agent.mdb", Trim(gs_AgentDir))
        Try
            If File.Exists(ls_Path) Then
                MessageBox.Show("The file " & ls_Path & " already exists. A new Agent database was not created.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
            Dim ls_Connect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Path & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            Dim lo_Catalog As New ADOX.Catalog
            lo_Catalog.Create(ls_Connect)
            fp_RunDDL(lo_Catalog, "CREATE TABLE Agent (EmployeeID VARCHAR(50) NOT NULL PRIMARY KEY, " &
                "DailyGrace DOUBLE, WeeklyGrace DOUBLE, Frequency SMALLINT, chkEmployee SMALLINT, RequiresSubmission SMALLINT NULL, " &
                "wdSunday SMALLINT, wdMonday SMALLINT, wdTuesday SMALLINT, wdWednesday SMALLINT, wdThursday SMALLINT, wdFriday SMALLINT, wdSaturday SMALLINT, " &
                "HrsOnSun DOUBLE, HrsOnMon DOUBLE, HrsOnTue DOUBLE, HrsOnWed DOUBLE, HrsOnThu DOUBLE, HrsOnFri DOUBLE, HrsOnSat DOUBLE)")
            fp_RunDDL(lo_Catalog, "CREATE TABLE AGSTable (ParamName VARCHAR(255) NOT NULL, ParamValue MEMO)")
            fp_RunDDL(lo_Catalog, "CREATE TABLE ReportGroup (GroupID COUNTER PRIMARY KEY, GroupName VARCHAR(50))")
            fp_RunDDL(lo_Catalog, "CREATE TABLE Report (QueryID COUNTER PRIMARY KEY, GroupID INTEGER, QueryName VARCHAR(50), QueryString MEMO, " &
                "QueryAppend BIT, QueryAutomate BIT, " &
                "Q1On BIT, Q1And BIT, Q1Field VARCHAR(50), Q1From VARCHAR(50), Q1To VARCHAR(50), Q1RangeOn VARCHAR(50), Q1RangeType VARCHAR(50), " &
                "Q2On BIT, Q2And BIT, Q2Field VARCHAR(50), Q2From VARCHAR(50), Q2To VARCHAR(50), Q2RangeOn VARCHAR(50), Q2RangeType VARCHAR(50), " &
                "Q3On BIT, Q3And BIT, Q3Field VARCHAR(50), Q3From MEMO, Q3To VARCHAR(50), " &
                "Q4On BIT, Q4And BIT, Q4Field VARCHAR(50), Q4From MEMO, Q4To VARCHAR(50), " &
                "Q5On BIT, Q5And BIT, Q5Field VARCHAR(50), Q5From MEMO, Q5To VARCHAR(50), " &
                "Q6On BIT, Q6And BIT, Q6Field VARCHAR(50), Q6From MEMO, Q6To VARCHAR(50), " &
                "Q7On BIT DEFAULT -1, Q7And BIT, Q7Field VARCHAR(50), Q7From MEMO, Q7To VARCHAR(50), Q7FieldWanted VARCHAR(100), " &
                "Q8On BIT DEFAULT -1, Q8And BIT, Q8Field VARCHAR(50), Q8From MEMO, Q8To VARCHAR(50), Q8FieldWanted VARCHAR(100), " &
                "QSAnd BIT, QSon BIT, QueryReportName VARCHAR(100), QueryReportpath VARCHAR(100), " &
                "DBName VARCHAR(195), IsBQDB SMALLINT, DBPwd VARCHAR(95), DBSQLServerName VARCHAR(50), DBSQLUserID VARCHAR(50), UsesWinAuth VARCHAR(50), " &
                "IsInactive SMALLINT DEFAULT 0, IsLegacy SMALLINT DEFAULT -1)")
            fp_RunDDL(lo_Catalog, "CREATE TABLE AutoRunSettings (QueryID INTEGER NOT NULL PRIMARY KEY, Frequency VARCHAR(50), " &
                "ProcessOn DATETIME, StartDate DATETIME, EndDate DATETIME, PrinterName VARCHAR(255) NULL, " &
                "ActionPreview BIT, ActionPrint BIT, ActionEmail BIT, ActionEmpGps BIT, ActionClientGps BIT, ActionEmailEmplTitle BIT, " &
                "Emailto MEMO, EmailEmpGps MEMO, EmailClientGps MEMO, EmailEmplTitles MEMO, Emailbody MEMO)")
            gp_NTEmailTrackingSQL(lo_Catalog)
            gp_NTExpenseMonitorSQL(lo_Catalog)
            lo_Catalog = Nothing

            gs_AgentDir = ls_Path
            gs_ConnectAgent = ls_Connect
            ConAG.ConnectionString = ls_Connect
            gp_WritetoReg("AgentDatabase", gs_AgentDir)
            gp_SetDBtoRegistry(gs_AgentDir, "")
            Return True
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New Agent Database!", True)
            Return False
        End Try
    End Function

    ''' <summary>Creates the EmailTracking table: one row per employee, day and e-mail type sent.</summary>
    Public Sub gp_NTEmailTrackingSQL(ByVal pCatalog As ADOX.Catalog)
        fp_RunDDL(pCatalog, "CREATE TABLE EmailTracking (EmployeeID VARCHAR(50) NOT NULL, TrackingDate DATETIME NOT NULL, " &
            "EmailType SMALLINT NOT NULL, CountofEmailsSent INTEGER DEFAULT 0, isActive BIT)")
    End Sub

    ''' <summary>Creates the ExpenseMonitor table: the expense-log rules of each monitored employee.</summary>
    Public Sub gp_NTExpenseMonitorSQL(ByVal pCatalog As ADOX.Catalog)
        fp_RunDDL(pCatalog, "CREATE TABLE ExpenseMonitor (EmployeeID VARCHAR(50) NOT NULL PRIMARY KEY, chkEmployee SMALLINT, " &
            "MonitorFrequency VARCHAR(50), IncludeRemb BIT, MinimumAmt CURRENCY, Gracetime DOUBLE)")
    End Sub

    Private Sub fp_RunDDL(ByVal pCatalog As ADOX.Catalog, ByVal pSQL As String)
        Dim lo_Cmd As New ADODB.Command
        lo_Cmd.ActiveConnection = pCatalog.ActiveConnection
        lo_Cmd.CommandText = pSQL
        lo_Cmd.Execute()
        lo_Cmd.ActiveConnection = Nothing
    End Sub

    ''' <summary>True while the Agent database in use (gs_AgentDir) is of an older version (2006 to 2012).</summary>
    Public Function IsAgentDBOLD() As Boolean
        If Trim(gs_AgentDir) = "" Then Return False
        Dim ls_Version As String = gf_CheckAgentVersion("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd)
        If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
        Select Case ls_Version
            Case "2006", "2009", "2010", "2011", "2012"
                Return True
        End Select
        Return False
    End Function
#End Region

#Region " Files and passwords "
    ''' <summary>
    ''' Asks for a database file (pKind 1 the billing database, 2 the Agent database, 4 a report's
    ''' database), starting in pInitDir; "" when cancelled. The path comes back with backslashes, the
    ''' form the program takes paths apart in (MONO_IOMAP maps them back on Mono).
    ''' </summary>
    Public Function gf_OpenFile(ByVal pKind As Short, ByVal pInitDir As String, ByVal pTitle As String) As String
        Using lo_Dialog As New OpenFileDialog
            Select Case pKind
                Case 1 : lo_Dialog.Filter = "Billing database (*.mdb)|*.mdb|All files (*.*)|*.*"
                Case 2 : lo_Dialog.Filter = "Agent database (*.mdb)|*.mdb|All files (*.*)|*.*"
                Case Else : lo_Dialog.Filter = "Database (*.mdb)|*.mdb|All files (*.*)|*.*"
            End Select
            lo_Dialog.Title = pTitle
            If (pInitDir & "") <> "" AndAlso Directory.Exists(pInitDir) Then lo_Dialog.InitialDirectory = pInitDir
            If lo_Dialog.ShowDialog() <> DialogResult.OK Then Return ""
            Return lo_Dialog.FileName.Replace("/", "\")
        End Using
    End Function

    ''' <summary>
    ''' The stored password of a Jet billing database: the file DB.PWD beside it (written by
    ''' ff_CheckPassword), else the registry's PWD; "" when neither is set.
    ''' </summary>
    Public Function gf_GetPwd(ByVal pDBPath As String) As String
        Dim ls_Encrypted As String = ""
        Dim ls_PwdFile As String = ""
        If Len(pDBPath) > 3 Then ls_PwdFile = Left(pDBPath, Len(pDBPath) - 3) & "PWD"
        If ls_PwdFile <> "" AndAlso File.Exists(ls_PwdFile) Then
            Using lo_Reader As New StreamReader(ls_PwdFile, System.Text.Encoding.Default)
                ls_Encrypted = Trim(lo_Reader.ReadLine() & "")
            End Using
        Else
            ls_Encrypted = Trim(gf_GetRegSetting("PWD", ""))
        End If
        If ls_Encrypted = "" Then Return ""
        Return DoDecrypt(ls_Encrypted)
    End Function

    ''' <summary>
    ''' Tries the wizard's connection to a Jet billing database; when its password is refused,
    ''' asks for the password, writes it (encrypted) to DB.PWD beside the database, keeps it in
    ''' gs_BQPwdToSave for the wizard to store in the registry, and puts it in pConnectString.
    ''' </summary>
    Public Sub CheckPassword(ByVal pDBDir As String, ByRef pConnectString As String)
        Try
            Using lo_Conn As New OleDbConnection(pConnectString)
                lo_Conn.Open()
            End Using
        Catch ex As Exception
            If InStr(ex.Message, "password", CompareMethod.Text) = 0 Then Exit Sub
            Dim lo_Prompt As New frmPrompt
            lo_Prompt.Text = "Invalid Password!"
            lo_Prompt.Label1.Text = "Please retype your database password:"
            lo_Prompt.ShowDialog()
            gs_DBpwd = lo_Prompt.TextBox1.Text.Trim()
            lo_Prompt.Dispose()
            Dim ls_Encrypted As String = DoEncrypt(gs_DBpwd)
            If Len(pDBDir) > 3 Then
                Using lo_Writer As New StreamWriter(Left(pDBDir, Len(pDBDir) - 3) & "PWD", False, System.Text.Encoding.Default)
                    lo_Writer.WriteLine(ls_Encrypted)
                End Using
            End If
            gs_BQPwdToSave = ls_Encrypted
            pConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
        End Try
    End Sub

    ''' <summary>
    ''' The network share behind a mapped drive ("Z:"). This host maps no drive letters to shares,
    ''' so a drive is its own path and is returned as given.
    ''' </summary>
    Public Function GetUNCFromMappedDrive(ByVal pDrive As String) As String
        Return pDrive
    End Function
#End Region

#Region " Windows "
    Public Const MOUSEEVENTF_LEFTUP As Integer = &H4

    ''' <summary>
    ''' GetWindow as in user32 for the one command the program asks, GW_CHILD (5): the handle of
    ''' the window's first child, 0 if none; other commands give 0. Written with the framework, as
    ''' Mono has no user32.
    ''' </summary>
    Public Function GetWindow(ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
        Dim lCtl As Control = Control.FromHandle(New IntPtr(hwnd))
        If wCmd <> 5 OrElse lCtl Is Nothing OrElse lCtl.Controls.Count = 0 Then Return 0
        Return lCtl.Controls(0).Handle.ToInt32()
    End Function

    ''' <summary>MoveWindow as in user32: places the window; non-zero when it is one of the program's.</summary>
    Public Function MoveWindow(ByVal hwnd As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
        Dim lCtl As Control = Control.FromHandle(New IntPtr(hwnd))
        If lCtl Is Nothing Then Return 0
        lCtl.SetBounds(x, y, nWidth, nHeight)
        Return 1
    End Function

    ''' <summary>mouse_event as in user32 (a plain stand-in for the mouse device), for the one event sent, a left button release: the
    ''' framework releases the mouse itself, so nothing is left to do.</summary>
    Public Sub mouse_event(ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)
    End Sub

    ''' <summary>
    ''' GetSystemMetrics for the one metric the program asks, SM_REMOTESESSION (4096): non-zero in
    ''' a remote (terminal server) session. Written with the framework, as Mono has no user32.
    ''' </summary>
    Public Function GetSystemMetrics(ByVal nIndex As Integer) As Integer
        If nIndex = 4096 AndAlso SystemInformation.TerminalServerSession Then Return 1
        Return 0
    End Function

    ''' <summary>
    ''' CopyFile as in kernel32: copies a file, refusing an existing target when bFailIfExists is
    ''' not 0; non-zero on success. Written with the framework, as Mono has no kernel32.
    ''' </summary>
    Public Function CopyFile(ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal bFailIfExists As Integer) As Integer
        Try
            File.Copy(lpExistingFileName, lpNewFileName, bFailIfExists = 0)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function
#End Region

End Module
