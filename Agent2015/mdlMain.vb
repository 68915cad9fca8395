Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Reflection
Imports System.Diagnostics
Imports System.Net
Imports System.Drawing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinProgressBar

''' <summary>
''' Starts the desktop agent: it checks and upgrades its local Jet agent database, then locates the
''' main data source and runs frmAgent. main does the single-instance and screen checks and resolves
''' gs_AgentDir, upgrading older files through gf_CheckAgentVersion and ConvertAgentDBTo2010. It
''' validates that file with CheckAgentDB and ff_SPCheck, then calls fp_Restart, which picks Jet or
''' SQL Server and validates through gf_CheckValidDB. The steps share module-level globals such as
''' gs_AgentDir, gs_DataProvider, gs_ConnectString, ConAG, cnGlobal and the splash bar, so each
''' depends on what earlier steps set.
''' </summary>
Module mdlMain
    Public gb_Logindialogshown As Boolean = False  '#A402
    Public gb_ClickedFromLoginMenu As Boolean = False  'Public Declared for #A548
    Public gb_AfterLoad As Boolean = True 'Declared Public for #4272
    Public gb_RunAt As Boolean = False
    Public gb_DBChanged As Boolean = False 'Public Declerd for #4602
    Public gb_UserAssigned As Boolean = False
    ''' <summary>
    ''' Folder that gp_GetUpdates and gf_GetWebDoc use as an alternate place to find or store the
    ''' update manifest and AgentUpdate.exe. When it is empty, both fall back to the web and the
    ''' program folder.
    ''' </summary>
    Public gs_AutoUpdateFolder As String
    ''' <summary>
    ''' Set outside this module while gf_GetWebDoc streams a download. The download loop checks it
    ''' after each 1000-byte chunk, resets it to False and abandons the download.
    ''' </summary>
    Public gb_CancelPressed As Boolean
    ''' <summary>
    ''' Set once in main to the near-white colour (254, 255, 255).
    ''' </summary>
    Public gc_formColor As Color
    Public fi_formLoadCompleted As Short
    Public gs_NewRptSch As Boolean = False  'Public Declared for #4602

    ''' <summary>
    ''' Returns True when another process with this executable's process name is already running,
    ''' and main then refuses to start a second copy. On the Win32Windows platform it only counts
    ''' processes. Elsewhere it first calls GetSystemMetrics with index 4096 and, when that is
    ''' nonzero, returns False without counting. With two copies running the count is 2, so the
    ''' result is True. An exception falls through the empty Catch and the function returns its
    ''' default False, so a failure here never blocks startup.
    ''' </summary>
    Public Function PrevInstance() As Boolean
        Try
            Dim os As OperatingSystem = Environment.OSVersion
            ' On the Win32Windows platform, minor version 0, 10 or 90 selects the Windows 95, 98
            ' and ME line. NT-based systems report a different platform and skip this branch.
            Dim bIsWin95 As Boolean = os.Platform = PlatformID.Win32Windows AndAlso (os.Version.Minor = 0 OrElse _
                os.Version.Minor = 10 OrElse os.Version.Minor = 90)
            If bIsWin95 = True Then 'Check for Win95/98/ME
                If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                    Return True
                Else
                    Return False
                End If
            Else
                ' A nonzero result here returns False at once, so in that case duplicate instances
                ' are allowed.
                If GetSystemMetrics(4096) <> 0 Then
                    Return False
                Else
                    If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Entry point. The steps run in a fixed order: single-instance check, style load, screen
    ''' check, agent database resolution and upgrade, optional startup wizard, agent schema checks,
    ''' main database resolution in fp_Restart, pending-update prompt, and finally the frmAgent
    ''' message loop. Exceptions inside the Try reach gp_ExceptionHandler and then End, which stops
    ''' the process. Several inner paths also call End directly when the user cancels.
    ''' </summary>
    <STAThread()> _
    Public Sub main()
        Application.EnableVisualStyles()
        Try
            Cursor.Current = Cursors.WaitCursor
            If PrevInstance() Then
                MessageBox.Show("Instance of  " & My.Resources.ApplicationName & " is already running", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            Else
                ' AppPath must be set before anything builds a path from it. The style library and
                ' every later file lookup are relative to the startup folder.
                AppPath = Application.StartupPath
                'Set StyleManager to apply will Components
                Infragistics.Win.AppStyling.StyleManager.Load(AppPath & "\BQCalifornia.isl")
                'Assign Custome Form Color
                gc_formColor = System.Drawing.Color.FromArgb(CType(254I, Integer), CType(255I, Integer), CType(255I, Integer))
                ' Keeps the stored AgentPath equal to this executable's full path.
                ' ConvertAgentDBTo2010 compares the AgentPath values stored under older keys with
                ' a database's folder to decide where the upgraded copy goes.
                If gf_GetDBfromReg(".Default\Software\BRINOMEX\AG2015", "AgentPath") <> AppPath & "\" & My.Resources.CompactProductCode & ".exe" Then
                    gp_SetDBtoRegistry(AppPath & "\" & My.Resources.CompactProductCode & ".exe", "AgentPath")
                End If

                'If Screen is not designed for resolution less than 1024*768 then close the app.
                If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Right < 1024 Or System.Windows.Forms.Screen.PrimaryScreen.Bounds.Bottom < 768 Then
                    MessageBox.Show(My.Resources.ApplicationName & " needs a minimum of 1024 x 768 resolution to run.")
                    Exit Sub
                End If
                AppPath = Application.StartupPath
                gsHelpFilePath = AppPath & "\AgentHelp.chm"
                gs_ProgfilesCommonPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
                Dim bAgentNotSelected As Boolean
                ' Resets the connection globals to their Jet defaults. fp_Restart overwrites
                ' gs_DataProvider and gs_ConnectString once the main database has been resolved.
                gs_SecurityOn = "False"
                gs_ConnectString = ""
                ls_ConnectStringForReports = ""
                gs_DataProvider = "JET"
                gs_DBAPpwd = "admin"
                ' First read of the stored agent database path. If none is stored, the default
                ' file in the startup folder is assumed; otherwise the file's schema version
                ' decides whether the startup wizard must run.
                gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
                Dim bUpdated As Boolean = False
                bAgentNotSelected = False
                If gs_AgentDir = "" Then
                    gs_AgentDir = AppPath & "\Agent.mdb"
                Else
                    Dim ls_ConnectAgent As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                    Dim ls_AgentVersion As Object = gf_CheckAgentVersion(ls_ConnectAgent)
                    ' gf_CheckAgentVersion returns "" when the file cannot be opened or has no
                    ' Agent table, and "2015" when it already has the current schema, so only the
                    ' listed older versions set bAgentNotSelected. With Option Strict Off the
                    ' Object result is compared as a string.
                    If ls_AgentVersion <> "" AndAlso (ls_AgentVersion = "2006" Or ls_AgentVersion = "2009" Or ls_AgentVersion = "2010" Or ls_AgentVersion = "2011" Or ls_AgentVersion = "2012") Then
                        bAgentNotSelected = True
                    End If
                End If
                If gs_AgentDir <> "" Then
                    If ConAG.State <> ConnectionState.Closed Then
                        ConAG.Close()
                    End If
                    ' ConAG only receives its connection string here. CheckAgentDB and the other
                    ' routines that use ConAG open it later.
                    ConAG.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=admin"
                End If
                ' The startup form runs when the Load_Wizard setting is "0" or when the agent file
                ' has an older schema. Application.Run blocks until that form closes, so
                ' everything after this If sees whatever the wizard stored.
                If gf_GetRegSetting("Load_Wizard", "0") = "0" Or bAgentNotSelected = True Then
                    Dim objStartUp As New FrmStartUp
                    ' For a fresh wizard run the stored agent path is cleared first. For an older
                    ' file it is kept so the wizard can work from it.
                    If bAgentNotSelected = False Then
                        gs_AgentDir = String.Empty
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                    End If
                    Application.Run(objStartUp)
                    objStartUp.Close()
                End If
                ' No message loop runs on this thread yet, so DoEvents plus explicit Invalidate
                ' and Refresh are what make the splash and its bar repaint. The bar is also driven
                ' from fp_Restart and gf_CheckValidDB before main sets 90 and 100, so its values
                ' do not rise strictly.
                If gb_settings = False Then
                    objSplash.Show()
                    objSplash.Visible = True
                    objSplash.pbar.Visible = True
                    objSplash.lblProgress.Visible = False

                    objSplash.BringToFront()
                    Application.DoEvents()
                    objSplash.pbar.Value = 10
                    objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                    objSplash.pbar.Refresh()
                End If
                ' Read again after the wizard, because the wizard may have chosen or created a
                ' different agent file.
                gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
                If gs_AgentDir = "" Then
                    ' When nothing is stored, the AgentDatabase value read through gf_GetfromReg
                    ' is tried and upgraded into a current-schema copy with pVersion 2015.
                    ' ConvertAgentDBTo2010 rewrites gs_AgentDir ByRef to the copy's path; a failed
                    ' conversion clears it.
                    gs_AgentDir = Trim(gf_GetfromReg("REGFOLDERFULL\", "AgentDatabase"))
                    If gs_AgentDir <> "" Then
                        Dim isConverted As Boolean = ConvertAgentDBTo2010(gs_AgentDir, 2015)
                        If Not isConverted Then
                            gs_AgentDir = ""
                        End If
                    End If
                    If gs_AgentDir <> "" Then
                        gp_WritetoReg("AgentDatabase", gs_AgentDir)
                    Else
                        ' Last fallback: the default agent file in the startup folder is used and
                        ' stored when it exists.
                        If File.Exists(AppPath & "\Agent.mdb") Then
                            gs_AgentDir = AppPath & "\Agent.mdb"
                            gp_WritetoReg("AgentDatabase", gs_AgentDir)
                        End If
                    End If
                End If
                objSplash.pbar.Value = 20
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                objSplash.pbar.Refresh()

                ' With no agent file at all, the user either creates one or browses for one.
                ' Creating goes through gf_CreateNewFile, then gp_SaveData adds a default agent
                ' row. Failing to create, or ending with an empty path, stops the process with
                ' End.
                If gs_AgentDir = "" Then
                    Dim msg As String = "BillQuick Agent database not found. Click Yes to create a new " & vbCrLf & "database or click No to locate an existing database." & vbCrLf
                    Dim Result As DialogResult = MessageBox.Show(msg, "Locate BillQuick Agent database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If Result = DialogResult.Yes Then
                        If gf_CreateNewFile() = False Then
                            End
                        Else
                            gp_SaveData()
                        End If
                    Else
                        gs_AgentDir = Trim(gf_OpenFile(CType(2, Short), "", "Open BillQuick Agent Database"))
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        Dim Res As Object = gf_CheckAgentVersion(gs_ConnectAgent)

                        ' An empty version means the chosen file lacks the Agent table or could
                        ' not be opened. The message is shown, but the path is still stored below
                        ' and checked again by CheckAgentDB.
                        If Res = "" Then
                            MessageBox.Show("Not a compatible BillQuick Agent database.", "Incompatibility..", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            ' An older file is upgraded only when the user agrees. CShort(Res)
                            ' turns, for example, "2009" into 2009, and ConvertAgentDBTo2010 uses
                            ' that number to decide which schema steps to run. Declining keeps the
                            ' older file as chosen.
                            If (Res = "2006" Or Res = "2009" Or Res = "2010" Or Res = "2011" Or Res = "2012") _
                                AndAlso MessageBox.Show("BillQuick Agent has detected that the selected database is of an older version." & vbCrLf & _
                                                "Would you like to upgrade the selected Agent database?", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                bUpdated = ConvertAgentDBTo2010(gs_AgentDir, CShort(Res))
                                If Not bUpdated Then
                                    gs_AgentDir = ""
                                End If
                                ' After a successful upgrade, gs_AgentDir names the upgraded copy
                                ' rather than the file the user picked.
                                gp_SetDBtoRegistry("", "")
                            End If
                        End If
                        If gs_AgentDir <> "" Then
                            gp_WritetoReg("AgentDatabase", gs_AgentDir)
                        Else
                            End
                        End If
                    End If
                End If
                objSplash.pbar.Value = 30
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                objSplash.pbar.Refresh()

                ' CheckAgentDB shows its own messages, so a False result simply ends startup here.
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                Dim objRes As Boolean
                objRes = CheckAgentDB(gs_ConnectAgent)
                If objRes = False Then
                    Exit Sub
                End If

                objSplash.pbar.Value = 40
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)

                ' ff_SPCheck returns 1 when it can neither confirm nor add the newer Report
                ' columns. The thrown exception reaches the outer Catch, which reports it and ends
                ' the process.
                If (ff_SPCheck(gs_ConnectAgent)) Then
                    MessageBox.Show("An error occurred while applying an update.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Throw New Exception("Unable to add new Report Table Columns")
                End If
                ' Resolves the main database and builds gs_ConnectString. Its Boolean result is
                ' not checked here; fp_Restart itself ends the process when the user gives up on
                ' locating a database.
                fp_Restart()

                objSplash.pbar.Value = 90
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                objSplash.pbar.Refresh()
                objSplash.pbar.Value = 100
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                objSplash.pbar.Refresh()
                ' RunUpdate is set to "1" by gp_GetUpdates or gf_GetWebDoc once an update file is
                ' in the program folder. Accepting launches the updater through Shell and resets
                ' the flag, so the prompt is not repeated on the next start. The application still
                ' goes on to run frmAgent.
                If gf_GetRegSetting("AG2015", "GENERAL", "RunUpdate", "0") = "1" Then
                    Dim ans As DialogResult
                    ans = MessageBox.Show("Would you like to install the recently downloaded update?", "Agent Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If ans = DialogResult.Yes Then
                        Shell(AppPath & "\AgentUpdate.exe")
                        gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "0")
                    End If
                End If
                objSplash.Close()
                ' Runs the main form's message loop; main returns only after frmAgent closes.
                Application.Run(frmAgent)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Application Error!", True)
            End
        End Try
    End Sub

    ''' <summary>
    ''' Resolves which main database to use and builds gs_ConnectString, copying it into
    ''' ls_ConnectStringForReports. This program's own settings are tried first, then values read
    ''' through gf_GetfromReg from a second key, and finally the user is asked to locate a database.
    ''' Every candidate passes through gf_CheckValidDB, which may replace the path and password
    ''' globals, so the connection string is rebuilt afterwards. Returns True on success and False
    ''' on any exception; several refusal paths call End instead of returning.
    ''' </summary>
    Public Function fp_Restart(Optional ByVal pSetLabels As Boolean = False) As Boolean
        Try
            Dim sPrevSQLServerUse As String = ""
            sPrevSQLServerUse = gf_GetRegSetting("CHKSQLSERVER", "")
            ' CHKSQLSERVER "1" selects SQL Server. For SQL, the Database setting holds the catalog
            ' name rather than a file path, which is why it is copied into gs_InitialCatalog.
            If sPrevSQLServerUse = "1" Then   'Use SQL Server
                gs_DBDir = gf_GetRegSetting("Database", "")
                gs_InitialCatalog = gs_DBDir  'Registry saves DB name in gs_DBDIR
                gs_ServerName = gf_GetRegSetting("SERVERNAME", "")
                gs_DBUserid = gf_GetRegSetting("SQLsaID", "")
                gs_DataProvider = "SQL"
            Else   ' Use Jet Engine
                gs_DBDir = gf_GetRegSetting("Database", "")
                gs_DataProvider = "JET"
            End If
            objSplash.pbar.Value = 50
            objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
            objSplash.pbar.Refresh()
            If gs_DBDir = "" Then
                gs_DBDir = Trim(gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "Database"))
                ' Chr("0") is Chr(0), a null character, so the stored string is cut at the first
                ' null. A path followed by a null and trailing bytes keeps only the path.
                If gs_DBDir.IndexOf(Chr("0")) >= 0 Then
                    gs_DBDir = gs_DBDir.Substring(0, gs_DBDir.IndexOf(Chr("0")))
                End If
                gs_DataProvider = Trim(gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "DataProvider"))
                Dim ls_Provider As String = UCase(gs_DataProvider)
                If ls_Provider = "SQL" Then
                    gs_ServerName = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "DataSource")
                    gs_InitialCatalog = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "InitialCatalog")
                    gs_DBDir = gs_InitialCatalog
                    gs_DBUserid = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "SQLsaID")
                    gs_DBPassword = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "SQLsaPwd")
                    gs_DBPassword = DoDecrypt(gs_DBPassword)
                    ' Any UseWinAuth value other than the literal "0", including an empty one,
                    ' selects integrated security. Only "0" puts the user ID and the decrypted
                    ' password into the connection string.
                    If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                        gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                            & ";Initial Catalog=" & gs_InitialCatalog _
                                            & ";Integrated Security = SSPI;"
                    Else
                        gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                            & ";Initial Catalog=" & gs_InitialCatalog _
                                            & ";User ID=" & gs_DBUserid _
                                            & ";Password=" & gs_DBPassword
                    End If
                Else
                    gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                End If
            End If

            objSplash.pbar.Value = 60
            objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
            objSplash.pbar.Refresh()

            ' How the database is located depends on the provider. SQL uses the frmOpenDataBase
            ' dialog and its gi_ReturnStatus; anything else opens a file dialog. In both cases the
            ' choice must pass gf_CheckValidDB before it is stored, and declining or failing ends
            ' the process.
            If gs_DBDir = "" Then
                If MessageBox.Show("BillQuick database not found. Click Yes to" & vbCrLf & "locate the database or No to exit BillQuick Agent.", "Locate Existing BillQuick Database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Select Case UCase(gs_DataProvider)
                        Case "SQL"
                            frmOpenDataBase.DefInstance.ShowDialog()
                            If gi_ReturnStatus = True Then
                                gs_DBDir = gs_InitialCatalog
                                If gf_CheckValidDB(gs_DBDir) = False Then
                                    End
                                End If
                                gp_WritetoReg("DataBase", gs_DBDir)
                                gp_WritetoReg("DataProvider", gs_DataProvider)
                            Else
                                End
                            End If
                        Case Else
                            gs_DBDir = Trim(gf_OpenFile(CType(1, Short), "", "Open BillQuick Agent Database"))
                            If gs_DBDir = "" Then
                                End
                            End If
                            If gf_CheckValidDB(gs_DBDir) = False Then
                                End
                            End If
                            gp_WritetoReg("DataBase", gs_DBDir)
                            gp_WritetoReg("DataProvider", gs_DataProvider)
                    End Select
                Else
                    End
                End If
            Else
                ' A stored database that fails validation has its DataBase setting cleared before
                ' End. The next start therefore goes through the locate path instead of failing
                ' the same way.
                If gf_CheckValidDB(gs_DBDir) = False Then
                    MessageBox.Show("The database could not be loaded. BillQuick Agent will be terminated!", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    gp_WritetoReg("DataBase", "")
                    End  'dbfile could not be loaded successfully
                Else
                    gp_WritetoReg("DataBase", gs_DBDir)
                End If
            End If

            objSplash.pbar.Value = 70
            objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
            objSplash.pbar.Refresh()

            ' Rebuilt after validation because gf_CheckValidDB may have replaced gs_DBDir,
            ' gs_DBpwd, gs_DBUserid or gs_DBPassword, for example after a password prompt.
            If UCase(gs_DataProvider) = "SQL" Then
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                       & ";Initial Catalog=" & gs_InitialCatalog _
                                       & ";User ID=" & gs_DBUserid _
                                       & ";Password=" & gs_DBPassword
                End If
            Else
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
            End If
            ls_ConnectStringForReports = gs_ConnectString
            objSplash.pbar.Value = 80
            objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
            objSplash.pbar.Refresh()
            ' Callers that restart after a database change pass True so frmAgent refreshes its
            ' custom labels. main passes nothing and skips this.
            If pSetLabels Then
                frmAgent.CustomLabels()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that a main database can be opened and has the expected version, returning True on
    ''' success. ForReportOnly builds a Jet string in ls_ConnectStringForReports with the given
    ''' password and bypasses the provider logic. Otherwise gs_DataProvider chooses SQL Server or
    ''' Jet; each path builds gs_ConnectString first and then calls the matching version reader,
    ''' whose Short result is nonzero on success. Both paths may prompt the user and retry once with
    ''' another database before giving up.
    ''' </summary>
    Public Function gf_CheckValidDB(ByVal ls_DBDir As String, Optional ByVal ForReportOnly As Boolean = False, Optional ByVal ls_DBPwd As String = "") As Boolean
        Dim bStatus As Boolean
        objSplash.pbar.Value = 42
        objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
        ' An empty path fails at once, leaving the splash at 42.
        If ls_DBDir = "" Then
            Return False
        End If
        ' ls_TempDBDir is a module-level global. ff_CheckPassword rebuilds gs_ConnectString from
        ' it after a password prompt, so it must hold the trimmed path before that call.
        ls_TempDBDir = MyTrim(ls_DBDir)

        If ForReportOnly = True Then
            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & ls_DBPwd
            ' In report-only mode gf_checkversion4 suppresses its messages, so a failure reaches
            ' the caller as a silent False.
            bStatus = gf_checkversion4(ls_TempDBDir, ls_ConnectStringForReports, ForReportOnly, ls_DBPwd) <> 0
        Else  'Use SQL Server
            If UCase(gs_DataProvider) = "SQL" Then   'Use SQL Server
                ' The SQL password comes from the SQLsaPwd setting through DoDecrypt. When nothing
                ' is stored, a fixed default password and a fixed default user ID are used
                ' instead.
                Dim DBPwd As String = gf_GetRegSetting("SQLsaPwd", "")
                If (CStr(DBPwd) = "") Then
                    DBPwd = "admin"
                Else
                    DBPwd = DoDecrypt(DBPwd)
                End If
                gs_DBPassword = DBPwd
                Dim DBUserID As String = gf_GetRegSetting("SQLsaID", "")
                If (CStr(DBUserID) = "") Then
                    DBUserID = "BillQuickSQL"
                End If
                gs_DBUserid = DBUserID
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";User ID=" & gs_DBUserid _
                                        & ";Password=" & gs_DBPassword
                End If

                ' The splash is hidden while the SQL check runs. gf_CheckVersion4SQL may show
                ' status windows, password dialogs and messages that would otherwise sit behind
                ' it.
                If Not gb_settings Then
                    objSplash.Visible = False
                End If
                ' gf_CheckVersion4SQL opens cnGlobal with gs_ConnectString, not with the string
                ' passed here, so gs_ConnectString must be built first, as the lines above do.
                bStatus = (gf_CheckVersion4SQL(ls_TempDBDir, gs_ConnectString, gs_DBpwd, True) <> 0)
                If Not gb_settings Then
                    objSplash.Visible = True
                End If
                If bStatus = False Then
                    MessageBox.Show("The BillQuick Database file could not be loaded!" & vbCrLf & "If the SQL Server is running, then the database file" & vbCrLf & "may be of incorrect version or corrupted.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' gi_ReturnStatus True allows one retry against gs_InitialCatalog. Otherwise
                    ' the settings are switched back to Jet with CHKSQLSERVER "0" and Load_Wizard
                    ' "0", so fp_Restart reads Jet on the next start and the startup wizard runs.
                    If gi_ReturnStatus = True Then
                        gs_DBDir = gs_InitialCatalog
                        gp_WritetoReg("DataBase", gs_DBDir)
                        bStatus = gf_CheckVersion4SQL(gs_DBDir, gs_ConnectString, gs_DBpwd, True) <> 0
                    Else
                        bStatus = False
                        ' Doesn't want to create new SQL Server DB so change Registry to use Template DB
                        gp_WritetoReg("Software\BRINOMEX\AG2015", "CHKSQLSERVER", "0")
                        gp_WritetoReg("CHKSQLSERVER", "0")
                        gp_WritetoReg("Load_Wizard", "0")
                    End If
                End If
                objSplash.pbar.Value = 45
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
            Else    'Use Jet Engine
                objSplash.pbar.Value = 50
                objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                ' The Jet password comes from gf_GetPwd for the file. ff_CheckPassword then tries
                ' a test connection and, if it fails with error 5, prompts for a new password and
                ' rewrites gs_ConnectString before the version check.
                gs_DBpwd = gf_GetPwd(ls_DBDir)
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                ff_CheckPassword(ls_TempDBDir)

                bStatus = gf_checkversion4(ls_TempDBDir, gs_ConnectString, ForReportOnly, gs_DBpwd) <> 0

                ' A failed Jet check offers one file dialog. The chosen path is stored in the
                ' Database setting before its own version check, so even a bad choice is
                ' remembered for the next start. An empty choice leaves the result False.
                If bStatus = False Then
                    gs_DBDir = Trim(gf_OpenFile(CType(1, Short), "", "Open BillQuick Agent Database"))
                    If gs_DBDir = "" Then
                        bStatus = False
                    Else
                        gs_DBpwd = gf_GetPwd(gs_DBDir)
                        ls_TempDBDir = MyTrim(gs_DBDir)
                        gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                        ff_CheckPassword(ls_TempDBDir)
                        gp_WritetoReg("Database", gs_DBDir & "")
                        bStatus = gf_checkversion4(gs_DBDir, gs_ConnectString, ForReportOnly, gs_DBpwd) <> 0
                    End If
                    objSplash.pbar.Value = 55
                    objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
                End If
            End If
            objSplash.pbar.Value = 60
            objSplash.Invalidate(New System.Drawing.Rectangle(0, 0, objSplash.Width, objSplash.Height), True)
        End If
        Return bStatus
    End Function 'vb6 gfCheckValidDB() function.

    ''' <summary>
    ''' Opens a throwaway connection with gs_ConnectString to catch a bad Jet password before the
    ''' version check does. Both success and failure reach FPWD5, success with Err.Number 0. Only
    ''' error 5, noted as an invalid password, leads to a prompt, and only when the file named by
    ''' gs_DBDir exists. The new password is encrypted and written to a side file and two settings,
    ''' and gs_ConnectString is rebuilt. The function has no declared return type and callers ignore
    ''' its result.
    ''' </summary>
    Public Function ff_CheckPassword(ByRef filetocheck As String)
        Dim objTestConnect As New OleDbConnection
        Dim encryptedPwd As String
        On Error GoTo FPWD5
        'procedure to avoid the password complain every time, in CR 6000
        With objTestConnect
            .ConnectionString = gs_ConnectString
            .Open()
        End With
        objTestConnect.Close()

FPWD5:
        If objTestConnect.State <> ConnectionState.Closed Then
            objTestConnect.Close()
        End If
        If Err.Number = 5 Then  'invalid password
            If File.Exists(gs_DBDir) Then
                ' The side file replaces the last three characters of the database path with PWD:
                ' "C:\Data\Main.mdb" gives "C:\Data\Main.PWD".
                Dim freadme As String = VB.Left(filetocheck, Len(filetocheck) - 3) & "PWD"
                Dim pwdform As New frmPrompt
                pwdform.TopMost = True
                pwdform.Text = "Invalid Password!"
                pwdform.Label1.Text = "Please retype your database password:"
                pwdform.ShowDialog()
                gs_DBpwd = pwdform.TextBox1.Text.Trim()
                pwdform.Dispose()

                ' An empty encryption result stops here, before anything is written. gs_DBpwd then
                ' holds the typed text but gs_ConnectString is unchanged.
                encryptedPwd = DoEncrypt(gs_DBpwd)
                If encryptedPwd = "" Then
                    Exit Function
                End If

                Dim instream As New StreamWriter(freadme, False, System.Text.Encoding.Default)
                instream.WriteLine(encryptedPwd)
                instream.Close()

                gf_SaveRegSetting("AG2015", "GENERAL", "PWD", encryptedPwd)
                gp_WritetoReg("PWD", encryptedPwd)
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
            End If
        End If
        objTestConnect.Close()
    End Function


    ''' <summary>
    ''' Opens cnGlobal with the given Jet string and reads VersionNum from Miscellaneous, also
    ''' storing it in gs_versionNum. The Boolean True and False assigned to this Short become -1 and
    ''' 0, so callers test the result for &lt;&gt; 0. Errors jump to CheckVer4Error. There a bad
    ''' password is handled by asking for a new one and calling this function again, and other known
    ''' errors are reported unless ForReportOnly is set.
    ''' </summary>
    Public Function gf_checkversion4(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ForReportOnly As Boolean, ByVal ls_DBPwd As String) As Short
        On Error GoTo CheckVer4Error
        ' An empty path returns 0 without opening anything.
        If filetocheck = "" Then
            Exit Function
        End If

        Dim Password, Code As String
        Dim VersionNum As String

        Dim y, C As Short
        Dim cmdReader As New OleDbCommand
        Dim datareader As OleDbDataReader
        Dim OpenPwd As String
        ' cnGlobal is shared. It is closed first so the new connection string can be assigned, and
        ' it is left open on success for later callers.
        If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
        With cnGlobal
            .ConnectionString = ls_ConnectStringForReports
            .Open()
        End With

        With cmdReader
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            datareader = .ExecuteReader
        End With

        ' If Miscellaneous holds several rows, the last row read wins. With no rows VersionNum
        ' stays empty and the check below fails.
        While datareader.Read()
            VersionNum = datareader.Item("versionNum")
            gs_versionNum = datareader.Item("versionNum")
        End While

        datareader.Close()
        datareader = Nothing

        cmdReader.Dispose()
        cmdReader = Nothing
        ' Only the exact trimmed text "16.00" passes: "16.00 " passes after Trim, while "15.00" or
        ' "16.0" fail. The message is skipped in report-only mode, so report callers get a silent
        ' 0.
        If Trim(VersionNum) <> "16.00" Then   ' version number is not that of the current application
            If Not ForReportOnly Then
                MessageBox.Show("BillQuick Agent found your BillQuick database has version number: " & VersionNum.Trim & vbCrLf & "BillQuick Agent cannot work with this version of BillQuick database." & vbCrLf & "Make sure you are using BillQuick 2015 database.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            gf_checkversion4 = False
            Exit Function
        End If
        gf_checkversion4 = True
        Exit Function

CheckVer4Error:
        ' The labelled invalid-password error. When the user agrees, the typed password is
        ' encrypted and decrypted in a loop until the round trip returns it unchanged; the loop
        ' gives up after more than 100 mismatches. In report-only mode the password goes into the
        ' reports form instead of being encrypted.
        If Err.Number = -2147217843 Then ' IDOERR_INVALID_PASSWORD Then
            Code = "BillQuick Agent can not open your database " & vbLf
            Code = Code & filetocheck & vbLf
            Code = Code & "because the memorized password is not valid" & vbLf & vbLf
            Code = Code & "Would you like to provide the correct Password?" & vbLf & vbLf
            y = MsgBox(Code, MsgBoxStyle.Critical + MsgBoxStyle.YesNo, My.Resources.ApplicationName)
            If y = MsgBoxResult.Yes Then
                Password = InputBox("Please enter your database password", "Database Password")
                Do While (1)
                    If Not ForReportOnly Then
                        OpenPwd = DoEncrypt(Password)
                        Dim deCrypt As String = DoDecrypt(OpenPwd)
                        If deCrypt <> Password Then
                            C = C + 1

                            If C > 100 Then
                                MessageBox.Show("Error encrypting the password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Else
                        frmReports.DefInstance.txtPwd.Text = Password
                        Exit Do
                    End If
                Loop

                If Not ForReportOnly Then
                    gf_SaveRegSetting("BQ100", "GENERAL", "PWD", OpenPwd)
                End If
                ' The encrypted password is written to the same side-file name that
                ' ff_CheckPassword uses. On Error Resume Next lets the write go ahead even when
                ' the file cannot be read first.
                Dim freadme As String = VB.Left(filetocheck, Len(filetocheck) - 3) & "PWD"
                'open file
                On Error Resume Next
                Dim objfr As New StreamReader(freadme, System.Text.Encoding.Default)
                objfr.Close()
                Dim Instream As New StreamWriter(freadme, False, System.Text.Encoding.Default)
                Instream.WriteLine(OpenPwd)
                Instream.Close()
                ' Replace swaps the old password text in the connection string for the new one, so
                ' "...Password=old" becomes "...Password=new", and the check recurses with it.
                ' Each further wrong password adds one level of recursion until the user declines.
                ls_ConnectStringForReports = Replace(ls_ConnectStringForReports, ls_DBPwd, Password)
                ls_DBPwd = Password
                gs_ConnectString = ls_ConnectStringForReports

                If ForReportOnly = False Then
                    gs_DBpwd = Password
                    gs_ConnectString = ls_ConnectStringForReports
                End If
                gf_checkversion4 = gf_checkversion4(filetocheck, ls_ConnectStringForReports, ForReportOnly, ls_DBPwd)
                Exit Function
            Else
                Resume CheckVer4Exit
            End If
        End If
        ' Every remaining error path returns 0. Each known code gets its own message unless
        ' ForReportOnly is set, and all paths resume at CheckVer4Exit to close the reader.
        gf_checkversion4 = False
        If Err.Number = 3356 Then ' Exclusive Open
            If ForReportOnly = False Then
                Code = " An error was detected while trying to open the database." & vbLf
                Code = Code & " Seems like the database is open Exclusively by another user" & vbLf
                Code = Code & " Error reported by Data Engine is:" & vbLf
                Code = Code & ErrorToString(Err.Number)
                MessageBox.Show(Code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume CheckVer4Exit
        End If
        If Err.Number = -2147467259 Then ' Ole Error - file not found
            If ForReportOnly = False Then

                Code = "BillQuick Agent can not locate your database.." & vbLf
                Code = Code & "File Name: " & filetocheck & vbLf

                MessageBox.Show(Code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume CheckVer4Exit
        End If

        If Err.Number = -2147217865 Then ' Can't find field/table etc
            If ForReportOnly = False Then

                Code = "BillQuick Agent found your BillQuick database has missing table."
                Code = Code & vbCrLf & "It seems you have selected incorrect BillQuick "
                Code = Code & vbCrLf & "database or it is corrupted." & vbLf

                Code = Code & "File Name: " & filetocheck & vbLf & "Application terminated."
                MessageBox.Show(Code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume CheckVer4Exit
        End If

        ' Any other error except 3356 and 3024 shows the engine's text from ErrorToString; for
        ' 3024 no message is shown.
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            If ForReportOnly = False Then
                Code = "BillQuick Agent can not open your BillQuick database.." & vbLf
                Code = Code & " File Name: " & filetocheck & vbLf
                Code = Code & " Error reported by Data Engine is:" & vbLf
                Code = Code & ErrorToString(Err.Number) & vbLf
                MessageBox.Show(Code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume CheckVer4Exit
        End If
' On Error Resume Next lets this cleanup run even when datareader was never assigned.
CheckVer4Exit:
        On Error Resume Next
        If Not datareader.IsClosed Then
            datareader.Close()
        End If
    End Function

    ''' <summary>
    ''' Checks a SQL Server main database by opening cnGlobal with gs_ConnectString and reading
    ''' VersionNum from Miscellaneous. A trimmed "16.00" returns -1 and stores the encrypted
    ''' password and the user ID; any other version shows a message and returns 0. A login failure
    ''' is handled at checkversionerror: stored credentials are looked up or a password is asked
    ''' for, gs_ConnectString is rebuilt, and control jumps back to CheckPwd. filetocheck appears
    ''' only in messages.
    ''' </summary>
    Public Function gf_CheckVersion4SQL(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ls_DBPwd As String, Optional ByVal pShowDlg As Boolean = True) As Short
        On Error GoTo checkversionerror
        Dim conn As OleDbConnection
        Dim objtempPwdDlg As New frmPwdinputDlg

        'procedure to avoid the password complain every time
        Dim UsrCmdRdr As OleDbCommand
        Dim code As String
        Dim VersionNum As String, datareader As OleDbDataReader
        ' The status window is shown only once per run, because gbSQLConnectStatusDispalyed stays
        ' True afterwards. Each exit path closes the window.
        If gbSQLConnectStatusDispalyed = False Then
            frmSQLConnStatus.DefInstance.Show()
            frmSQLConnStatus.DefInstance.lblStatus.Text = "Connecting to SQL Server please wait..."
            frmSQLConnStatus.DefInstance.lblStatus.Refresh()
            frmSQLConnStatus.DefInstance.Refresh()
            gbSQLConnectStatusDispalyed = True
        End If
' Retry point for the password handler. Every retry reopens cnGlobal with the current
' gs_ConnectString.
CheckPwd:
        Dim tempUsrCmdRdr As New OleDbCommand
        Dim tempPwd As String
        Dim encryptpwd As String
        Dim SQLRetryCount As Short
        UsrCmdRdr = New OleDbCommand
        If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
        cnGlobal.ConnectionString = gs_ConnectString
        cnGlobal.Open()
        frmSQLConnStatus.DefInstance.Close()
        With UsrCmdRdr
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            datareader = .ExecuteReader
        End With

        While datareader.Read()
            VersionNum = datareader.Item("versionNum")
            gs_versionNum = datareader.Item("versionNum")
        End While

        datareader.Close()
        datareader = Nothing

        UsrCmdRdr.Dispose()
        UsrCmdRdr = Nothing
        code = "BillQuick Agent has detected that the database: " & vbLf & vbLf
        code = code & filetocheck & vbLf & vbLf
        code = code & "needs to be updated to the current version. BillQuick Agent " & vbLf
        code = code & "can not open this file unless the file is updated. " & vbLf
        code = code & vbLf
        code = code & "CAUTION: Archived data will NOT be updated unless it is  " & vbLf
        code = code & "restored prior to conversion." & vbLf & vbLf
        code = code & "Would you like to update your database? " & vbLf
        code = code & vbLf & vbLf

        ' An empty version is shown as "Unknown" in the message below.
        If Trim(VersionNum) = "" Then
            VersionNum = "Unknown"
        End If
        If Trim(VersionNum) = "16.00" Then
            GoTo VersionMatched
        End If
        gf_CheckVersion4SQL = 0

        MessageBox.Show("Database indicates version number: " & VersionNum.Trim & vbCrLf & "You need to convert your Database file to Ver 16.00. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
        GoTo CloseOff

VersionMatched:
        ' On success the password is stored back encrypted and the user ID is stored as is, so the
        ' next start reads them from SQLsaPwd and SQLsaID.
        gf_CheckVersion4SQL = -1
        gp_WritetoReg("SQLsaPwd", DoEncrypt(gs_DBPassword))
        gp_WritetoReg("SQLsaID", gs_DBUserid)
        Exit Function

checkversionerror:
        ' Both the labelled invalid-password error and error 5 land here. With error 5 and
        ' pShowDlg False the counter jumps to 4, so the function returns its default 0 at once.
        ' Otherwise each pass adds one, and the handler gives up once the count is above 3.
        If Err.Number = -2147217843 Or Err.Number = 5 Then ' password invalid
            frmSQLConnStatus.DefInstance.Close()
            If Err.Number = 5 And pShowDlg = False Then
                SQLRetryCount = 4
            End If
            If SQLRetryCount > 3 Then
                Exit Function
            End If
            SQLRetryCount = SQLRetryCount + 1
            ' Resume 222 clears the error state and continues at label 222. A failure inside the
            ' recovery code therefore raises a new error into this handler.
            Resume 222
222:
            ' The recovery connection does not reuse the failing login. It uses integrated
            ' security or fixed guest credentials, so the stored credentials can be read even when
            ' the user's own login is rejected.
            If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                    & ";Initial Catalog=" & gs_InitialCatalog _
                                    & ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                    & ";Initial Catalog=" & gs_InitialCatalog _
                                    & ";User ID=BillQuickGuest" _
                                    & ";Password=Guest"
            End If
            conn = New OleDbConnection(gs_ConnectString)
            conn.Open()
            With tempUsrCmdRdr
                .Connection = conn
                .CommandType = CommandType.Text
                ' The stored password is fetched only when the stored BQDBUserID equals
                ' gs_DBUserid. For any other user tempPwd stays empty and the user is prompted
                ' instead.
                .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBUserID';"
                Dim compUserID As String = CStr(.ExecuteScalar())
                If compUserID = gs_DBUserid Then
                    .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBPassword';"
                    tempPwd = CStr(.ExecuteScalar())
                Else
                    tempPwd = ""
                End If
            End With
            tempUsrCmdRdr.Dispose()
            tempUsrCmdRdr = Nothing
            conn.Close()
            ' A stored value is decrypted, and if it decrypts to empty the user is prompted. The
            ' password is then stored encrypted, and the fixed SQL user ID is used for the retry.
            If tempPwd <> "" Then
                gs_DBPassword = Trim(tempPwd)
                gs_DBPassword = DoDecrypt(gs_DBPassword)
                encryptpwd = DoEncrypt(gs_DBPassword)
                If gs_DBPassword = "" Then
                    objtempPwdDlg.Label1.Text = "Please enter password for BillQuickSQL user"
                    objtempPwdDlg.TextBox1.Text = ""
                    objtempPwdDlg.ShowDialog()
                    gs_DBPassword = objtempPwdDlg.StrtempPwd.ToString()
                    encryptpwd = DoEncrypt(gs_DBPassword)
                    gs_DBPassword = DoDecrypt(encryptpwd)
                End If
                Err.Clear()
                gp_WritetoReg("SQLsaPwd", encryptpwd)
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";User ID=BillQuickSQL" _
                                        & ";Password=" & gs_DBPassword
                End If
                gs_DBUserid = "BillQuickSQL"
                GoTo CheckPwd
            Else
                ' With no stored password the dialog asks for one, and the retry uses it with the
                ' fixed SQL user ID.
                objtempPwdDlg.Label1.Text = "Please enter password for BillQuickSQL user"
                objtempPwdDlg.TextBox1.Text = ""
                objtempPwdDlg.ShowDialog()
                gs_DBPassword = objtempPwdDlg.StrtempPwd.ToString()
                encryptpwd = DoEncrypt(gs_DBPassword)
                gs_DBPassword = DoDecrypt(encryptpwd)
                gp_WritetoReg("SQLsaPwd", encryptpwd)
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName _
                                        & ";Initial Catalog=" & gs_InitialCatalog _
                                        & ";User ID=BillQuickSQL" _
                                        & ";Password=" & gs_DBPassword
                End If
                Err.Clear()
                gs_DBUserid = "BillQuickSQL"
                GoTo CheckPwd
            End If
        End If
        ' Remaining errors return 0 after showing a message. The missing-table code only closes
        ' the status window, with no message.
        gf_CheckVersion4SQL = 0
        If Err.Number = 3356 Then
            frmSQLConnStatus.DefInstance.Close()
            code = "An error was detected while trying to open the database." & vbLf
            code = code & " Seems like the database is open Exclusively by another user" & vbLf
            code = code & " Error reported by Data Engine is:" & vbLf
            code = code & ErrorToString(Err.Number)
            MessageBox.Show(code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume CloseOff
        End If
        If Err.Number = -2147467259 Then
            frmSQLConnStatus.DefInstance.Close()
            code = "BillQuick Agent can not locate your database on [" & gs_ServerName & "] SQL Server.." & vbLf
            code = code & "Database Name : " & filetocheck & vbLf
            MessageBox.Show(code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume CloseOff
        End If
        If Err.Number = -2147217865 Then
            frmSQLConnStatus.DefInstance.Close()
            Resume CloseOff
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            frmSQLConnStatus.DefInstance.Close()
            code = "BillQuick Agent can not open your database.." & vbLf
            code = code & " Database Name: " & filetocheck & vbLf
            code = code & " Error reported by Data Engine is:" & vbLf
            code = code & ErrorToString(Err.Number) & vbLf
            MessageBox.Show(code, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume CloseOff
        End If
' Cleanup runs under Resume Next because datareader may never have been assigned.
CloseOff:
        On Error Resume Next
        frmSQLConnStatus.DefInstance.Close()
        If Not datareader.IsClosed Then
            datareader.Close()
        End If

    End Function

    ''' <summary>
    ''' KeyPress filter that lets only digits through. Control characters below 32, such as
    ''' Backspace (8), pass so editing still works. Any other character outside 48 to 57, such as
    ''' "." (46) or "-" (45), is swallowed by setting Handled.
    ''' </summary>
    Public Sub gp_DoNumKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        If KeyAscii < 32 Then
            Exit Sub
        End If

        If KeyAscii < 48 Or KeyAscii > 57 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Adds a default Agent row for one employee after a new agent database is created. The
    ''' employee comes from WebUsers, whose Misc1 prefix must match the first four characters of the
    ''' product code. The row is appended through ConAG with an adapter whose command builder
    ''' generates the INSERT. If no WebUsers row matches, ExecuteScalar returns Nothing and the
    ''' ToString call throws; gp_ExceptionHandler reports it and nothing is added.
    ''' </summary>
    Public Sub gp_SaveData()
        Dim mydataset As New Data.DataSet
        Dim mydatarow As DataRow
        Dim oleCBuilder As OleDbCommandBuilder
        Dim SQLStr As String
        Dim oleDAdapter As OleDbDataAdapter
        Dim EmpID As String

        Try

            SQLStr = " SELECT EmployeeID From WebUsers WHERE Left(Misc1,4)= ?;"

            ' gp_cnGlobal prepares cnGlobal with the connection string from
            ' clsBQAlert.pConnectString. The employee lookup runs on that connection, not on the
            ' agent database.
            gp_cnGlobal(True, clsBQAlert.pConnectString)

            Dim cmd As New OleDbCommand(SQLStr, cnGlobal)
            cmd.Parameters.AddWithValue("@ProdCode", My.Resources.ProductCode.Substring(0, 4))
            Dim lObjScalar As Object = cmd.ExecuteScalar() 'contains value of EmployeeID thats offline
            EmpID = lObjScalar.ToString
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
            If Not lObjScalar Is Nothing Then lObjScalar = Nothing


            'open agent connection
            If gs_AgentDir <> "" Then
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                'Open connection using ConAG 
                If ConAG.State = ConnectionState.Closed Then
                    With ConAG
                        .ConnectionString = gs_ConnectAgent
                        .Open()
                    End With
                End If
            End If
            ' This SELECT mainly gives the adapter the Agent table's schema so the command builder
            ' can generate the INSERT; any existing rows it returns are left untouched. The ID
            ' passes through gf_CleanString before it goes into the SQL text.
            SQLStr = "SELECT * FROM Agent WHERE EmployeeID = '" & gf_CleanString(EmpID) & "'"
            oleDAdapter = New OleDbDataAdapter(SQLStr, ConAG)
            oleCBuilder = New OleDbCommandBuilder(oleDAdapter)

            oleDAdapter.Fill(mydataset, "APUser")
            mydatarow = mydataset.Tables("APUser").NewRow
            mydatarow("EmployeeID") = EmpID
            mydatarow("DailyGrace") = CStr(0)
            ' Defaults: daily grace 0, weekly grace 24, frequency 2, and the submission and
            ' employee checks on. Monday to Friday are worked days at 8 hours each; Saturday and
            ' Sunday are not worked. CheckState values store as 1 for Checked and 0 for Unchecked.
            mydatarow("WeeklyGrace") = CStr(24)
            mydatarow("Frequency") = 2
            mydatarow("RequiresSubmission") = CheckState.Checked
            mydatarow("chkEmployee") = CheckState.Checked
            mydatarow("wdSunday") = CheckState.Unchecked
            mydatarow("HrsOnSun") = CStr(0)
            mydatarow("wdMonday") = CheckState.Checked
            mydatarow("HrsOnMon") = CStr(8)
            mydatarow("wdTuesday") = CheckState.Checked
            mydatarow("HrsOnTue") = CStr(8)
            mydatarow("wdWednesday") = CheckState.Checked
            mydatarow("HrsOnWed") = CStr(8)
            mydatarow("wdThursday") = CheckState.Checked
            mydatarow("HrsOnThu") = CStr(8)
            mydatarow("wdFriday") = CheckState.Checked
            mydatarow("HrsOnFri") = CStr(8)
            mydatarow("wdSaturday") = CheckState.Unchecked
            mydatarow("HrsOnSat") = CStr(8)
            mydataset.Tables("APUser").Rows.Add(mydatarow)
            mydatarow = Nothing
            ' Update sends only the newly added row, as the INSERT built by oleCBuilder.
            oleDAdapter.Update(mydataset.Tables("APUser"))
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            mydataset.Dispose()
            mydataset = Nothing
            If oleCBuilder IsNot Nothing Then oleCBuilder.Dispose()
            oleCBuilder = Nothing
            If oleDAdapter IsNot Nothing Then oleDAdapter.Dispose()
            oleDAdapter = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when ConAG can open the given agent database and it has the expected current
    ''' tables. It probes Agent.DailyGrace, the EmailTracking table and the AGSTABLE schema. A
    ''' second AGSTABLE column with MaxLength exactly 200 marks an older database: the code throws
    ''' an exception whose text matches the engine's missing-table message, so it lands in the
    ''' older-database branch of the Catch. ConAG is always closed on return, so callers must reopen
    ''' it.
    ''' </summary>
    Public Function CheckAgentDB(ByVal ls_ConnectAgent As String, Optional ByVal Wizard As Boolean = False, Optional ByVal pShowMsg As Boolean = True) As Boolean
        Dim CmdRdr As OleDbCommand = New OleDbCommand()
        Dim oleDrdr As OleDbDataReader

        Try
            If ConAG.State = ConnectionState.Open Then ConAG.Close()
            'Open connection using ConAG 
            With ConAG
                .ConnectionString = ls_ConnectAgent
                .Open()
            End With
            'Test connection with a select statement.
            With CmdRdr
                .Connection = ConAG
                .CommandType = CommandType.Text
                .CommandText = "SELECT COUNT(DailyGrace) FROM Agent"
                .ExecuteScalar()

                .CommandText = "SELECT COUNT(*) FROM EmailTracking"  '~'CR#5955 Added for Email Tracking 
                .ExecuteScalar()
            End With
            'Changed for CR 5507 character limit 
            Dim dt As New DataTable
            CmdRdr.CommandText = "SELECT * FROM AGSTABLE WHERE 1=2"
            'Execute DataReader for Query
            oleDrdr = CmdRdr.ExecuteReader()
            'Add results of query to DataTable
            dt.Load(oleDrdr)
            If dt.Columns(1).MaxLength = 200 Then
                Throw New System.Exception("The Microsoft Jet database engine cannot find the input table or query")
            End If

            Return True
        Catch ex As Exception
            Dim lstrMessage As String = "Application will be terminated!"
            ' pShowMsg False turns every failure into a silent False, with no settings changed.
            If pShowMsg = False Then
                Return False
            End If
            ' In wizard mode the termination text is dropped, because the wizard keeps running
            ' after a failure.
            If Wizard Then lstrMessage = ""
            ' Messages are chosen by matching the exception text. A missing file is checked first,
            ' then an invalid path or a missing Agent table, then any other missing table or
            ' query. That last case includes the exception thrown above for a 200-wide column.
            If ex.Message = "Could not find file '" & gs_AgentDir & "'." Then
                MessageBox.Show("BillQuick Agent could not locate '" & gs_AgentDir & "'." & vbCrLf & lstrMessage, "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf InStr(ex.Message, "is not a valid path") Or InStr(ex.Message, "The Microsoft Jet database engine cannot find the input table or query 'Agent'.") Then
                MessageBox.Show("Incorrect Database selected!" & vbCrLf & gs_AgentDir & vbCrLf & lstrMessage, "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf InStr(ex.Message, "The Microsoft Jet database engine cannot find the input table or query") Then
                ' Outside the wizard, an older or damaged file also has its stored paths cleared
                ' so the next start does not pick it up again. ConvertAgentDBTo2010 calls in
                ' wizard mode, so a not-yet-upgraded copy keeps its paths.
                If Not Wizard Then
                    MessageBox.Show("You are using a corrupt or older database of Agent." & vbCrLf & gs_AgentDir & vbCrLf & "Please restart the application and try again.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    gp_WritetoReg("AgentDatabase", "")
                    gp_SetDBtoRegistry("", "")
                End If
                Return False
            End If

            gp_ExceptionHandler(ex, True, "BillQuick Agent", True)
            Return False
        Finally
            If ConAG.State = ConnectionState.Open Then ConAG.Close()
            CmdRdr.Dispose()
            CmdRdr = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills two list boxes from the main database and trims the first to the paid-user count.
    ''' pobjList1 gets the employees in WebUsers whose Misc1 starts with the product code prefix.
    ''' pobjList2 gets the active employees not already in pobjList1. pobjList1 is then cut to
    ''' gvi_NumOfPaidUsers, with extras moved to pobjList2. Returns -1 on success, -2 when pobjList1
    ''' ends up empty, and 0 when an exception is handled.
    ''' </summary>
    Public Function gf_CheckWebUserTable(ByRef pobjList1 As System.Windows.Forms.ListBox, ByRef pobjList2 As System.Windows.Forms.ListBox) As Short
        'this function can move users from admin list to APplicant list and vice versa
        Dim i As Short
        Dim SQLStr As String
        Dim cmd As OleDbCommand
        Dim objreader As OleDbDataReader
        Dim userName As String
        Dim maxRows As Integer
        Dim rCntr As Short

        SQLStr = "SELECT * FROM WebUsers WHERE Left(Misc1,4)  = ?;"

        If cnGlobal.State = ConnectionState.Closed Then
            cnGlobal.Open()
        End If

        cmd = New OleDbCommand(SQLStr, cnGlobal)
        cmd.Parameters.AddWithValue("@ProdCode", gs_Prodcode.Substring(0, 4))
        Dim lblnChecked As Boolean = False
        Try
            ' ExecuteNonQuery runs the SELECT only to test that WebUsers exists. Error code
            ' -2147217865 creates the table instead, and pobjList1 is then left unfilled.
            cmd.ExecuteNonQuery()
        Catch ex As OleDbException
            If ex.ErrorCode = -2147217865 Then
                Dim strSQL As String = ""
                strSQL = "CREATE TABLE WebUsers ("
                strSQL = strSQL & " EmployeeID VARCHAR(15) NOT NULL,"
                strSQL = strSQL & " Misc1 VARCHAR(50) NULL,"
                strSQL = strSQL & " Misc2 VARCHAR(50) NULL"
                strSQL = strSQL & " );"
                cmd.Parameters.Clear()
                cmd.CommandText = strSQL
                cmd.ExecuteNonQuery()
                lblnChecked = True
            End If
        End Try
        If lblnChecked = False Then
            Try
                pobjList1.Items.Clear()
                objreader = cmd.ExecuteReader(CommandBehavior.Default)
                While objreader.Read
                    pobjList1.Items.Add(objreader.Item("EmployeeID"))
                End While
                If Not objreader Is Nothing Then
                    If Not objreader.IsClosed Then
                        objreader.Close()
                    End If
                    objreader = Nothing
                End If
            Catch exGeneralException As Exception
                gp_ExceptionHandler(exGeneralException, False, "BillQuick Agent", True)
            End Try
        End If
        Try
            pobjList2.Items.Clear()
            cmd.Parameters.Clear()
            cmd.CommandText = "SELECT Employee.EmployeeID FROM Employee WHERE (Status='Active' or Status is null)  ORDER BY EmployeeID;"
            Dim objNumOfrecord As Object = cmd.ExecuteScalar()
            ' ExecuteScalar returns Nothing when no active employee exists, so pobjList2 stays
            ' empty. Otherwise the same command runs again as a reader and the first item is
            ' selected.
            If Not objNumOfrecord Is Nothing Or IsDBNull(objNumOfrecord) Then
                objreader = cmd.ExecuteReader(CommandBehavior.Default)
                While objreader.Read
                    pobjList2.Items.Add(objreader.Item("EmployeeID"))
                End While
                If pobjList2.Items.Count > 0 Then
                    pobjList2.SetSelected(0, True)
                End If
            End If

            If Not objreader Is Nothing Then
                If Not objreader.IsClosed Then
                    objreader.Close()
                End If
                objreader = Nothing
            End If
            cmd.Dispose()

            ' Removes excess codes from admin list
            For i = 0 To pobjList1.Items.Count - 1
                ' The inner For limit is computed once, when the loop starts. After a RemoveAt,
                ' the shrinking maxRows and the guard stop the scan at the list's real end.
                ' Example: pobjList2 holds A, B, C and the user is B. B is removed at index 1 and
                ' maxRows becomes 2; the next index, 2, equals maxRows, so the loop exits.
                userName = pobjList1.Items.Item(i)
                maxRows = pobjList2.Items.Count
                For rCntr = 0 To maxRows - 1
                    If rCntr = maxRows Then Exit For
                    If pobjList2.Items.Item(rCntr) = userName Then
                        pobjList2.Items.RemoveAt(rCntr)
                        maxRows = maxRows - 1
                    End If
                Next rCntr
            Next i
            ' Extras are moved from the end. With five entries A to E and three paid users, E and
            ' then D are appended to pobjList2, leaving A, B, C.
            While pobjList1.Items.Count > gvi_NumOfPaidUsers
                pobjList2.Items.Add(CStr(pobjList1.Items.Item(pobjList1.Items.Count - 1)))
                pobjList1.Items.RemoveAt(pobjList1.Items.Count - 1)
            End While
            gf_CheckWebUserTable = -1

            If pobjList1.Items.Count = 0 Then gf_CheckWebUserTable = -2
        Catch exGeneralException As Exception
            gp_ExceptionHandler(exGeneralException, False, "BillQuick Agent", True)
        End Try
    End Function

    ''' <summary>
    ''' Validates a license key typed by the user and stores it in BQLicense when valid. The company
    ''' name from Company and the product resources go to gf_ValidateLicenseKey, where -1 means
    ''' valid. A valid key updates the existing row for gs_Prodcode or inserts a new one. The values
    ''' written come from gs_Lickey and gvi_NumOfPaidUsers, not from the local LicKey. The user is
    ''' told the result either way.
    ''' </summary>
    Public Sub gf_ValidateLicKey(ByVal pobjStrLicensekey As String)
        Dim SQLStr As String
        Dim LicKey As String
        Dim objCmd As OleDbCommand
        Dim objLName As Long
        Dim objScalar As Object
        Dim objreader As OleDbDataReader
        LicKey = Trim(pobjStrLicensekey)
        ' Not a valid license key or License key exists in system

        If LicKey = "" Then
            MessageBox.Show("Please Enter a Valid License Key.", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            'seek company name
            SQLStr = "SELECT CoName FROM Company;"
            ' The command first runs as a scalar to see whether Company has a value, then again as
            ' a reader. With several rows the last CoName read wins, and a null becomes "".
            objCmd = New OleDbCommand(SQLStr, cnGlobal)
            objScalar = objCmd.ExecuteScalar()
            If Not objScalar Is Nothing Or IsDBNull(objScalar) Then

                Try
                    objreader = objCmd.ExecuteReader()
                    While objreader.Read
                        gs_CoName = objreader.Item("CoName") & ""
                    End While
                Catch generalException As System.Exception
                    gp_ExceptionHandler(generalException, False, "BillQuick Agent", True)
                    gs_CoName = ""
                Finally
                    If Not objreader.IsClosed Then
                        objreader.Close()
                        objreader = Nothing
                    End If
                End Try
            Else
                MessageBox.Show("Company Name is blank! Can not validate license key.", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If gf_ValidateLicenseKey(cnGlobal, gs_CoName, My.Resources.ProductCode, My.Resources.ProductName, My.Resources.ProductAppendCode, LicKey) = -1 Then
                'replace or insert record in table
                Dim objLNamecrit As String
                objLName = 0
                objLNamecrit = gs_Prodcode
                SQLStr = "SELECT Count(ProductCode) FROM BQLicense WHERE ProductCode = ?;"
                objCmd = New OleDbCommand(SQLStr, cnGlobal)
                objCmd.Parameters.AddWithValue("@ProductCode", If(objLNamecrit, ""))
                objLName = CLng(objCmd.ExecuteScalar())
                ' The same command object is reused for the write, so its parameters are cleared
                ' first.
                objCmd.Cancel()
                objCmd.Parameters.Clear()
                If objLName > 0 Then
                    ' OleDb binds ? placeholders by position, so parameters must be added in SQL
                    ' order: LicKey then ProductCode here, ProductCode then LicKey for the INSERT.
                    ' NumofUsers is written into the text as a quoted value.
                    SQLStr = "UPDATE BQLicense SET LicKey =?, " &
                        "NumofUsers='" & gvi_NumOfPaidUsers & "'  " &
                        "WHERE ProductCode=?;"
                    objCmd.Parameters.AddWithValue("@LicKey", If(gs_Lickey, ""))
                    objCmd.Parameters.AddWithValue("@ProductCode", If(gs_Prodcode, ""))
                Else
                    ' The insert timestamp is the current UTC time. It is written as a number from
                    ' gf_GetDecimalDate for Jet and as a quoted ISO string for SQL Server.
                    If gs_DataProvider = "JET" Then
                        SQLStr = "INSERT INTO BQlicense(ProductCode,lickey,NumofUsers,LastUpdated) " & _
                        "VALUES(? ,?," & gvi_NumOfPaidUsers & "," & _
                        gf_GetDecimalDate(TimeZone.CurrentTimeZone.ToUniversalTime(Now())) & ");"
                    Else
                        SQLStr = "INSERT INTO BQlicense(ProductCode,lickey,NumofUsers,LastUpdated) " & _
                        "VALUES(? ,?," & gvi_NumOfPaidUsers & ",'" & _
                        gf_ConvertDateToISOFormat(TimeZone.CurrentTimeZone.ToUniversalTime(Now())) & "');"
                    End If
                    objCmd.Parameters.AddWithValue("@ProductCode", If(gs_Prodcode, ""))
                    objCmd.Parameters.AddWithValue("@LicKey", If(gs_Lickey, ""))
                End If
                objCmd.CommandText = SQLStr
                objCmd.ExecuteNonQuery()
                objCmd = Nothing

                MessageBox.Show("License Key validated successfully!", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("License Key is Invalid!", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    'Code to Check & Download the Latest Version of Agent
    Public Sub gp_GetUpdates(Optional ByVal MessageOnly As Boolean = False)
        ' Checks for a newer program version and acts on it. The manifest comes from
        ' gs_AutoUpdateFolder when AgentUpdate.exe is already there; otherwise it is fetched from
        ' the web and a copy is cached in that folder. The manifest version is compared with this
        ' assembly's file version. When it is newer, the update is either staged for main to run
        ' on the next start or described in frmUpdate when MessageOnly is True. When a local
        ' manifest is not newer, the web copy is tried once before reporting.
        Dim lineItems() As String
        Dim web_BQMajor, web_BQMinor, web_BQBuild, local_BQMajor, local_BQMinor, local_BQBuild As String
        Dim web_URL, web_Download, web_Critical, web_FinName, web_List, web_WNew1, web_WNew2, web_WNew3, web_DetailLink As String
        Dim doc As String = ""
        Dim webFile As String = ""
        Dim value As Long
        Dim temp As String = ""
        Dim bLocal As Boolean = False
        ' On Error Resume Next covers the whole routine. A missing file, failed download or short
        ' manifest skips the failing statement and leaves the affected variables empty instead of
        ' raising.
        On Error Resume Next
        If gs_AutoUpdateFolder <> "" Then
            If System.IO.File.Exists(gs_AutoUpdateFolder + "\AgentUpdate.exe") Then
                Dim fr As New StreamReader(gs_AutoUpdateFolder + "\" & My.Resources.CompactProductCode & "Updates.txt")
                doc = fr.ReadToEnd()
                fr.Close()
                bLocal = True
            Else
                doc = gf_GetWebDoc("https://updates.example/UserService/" & My.Resources.CompactProductCode & "Updates.txt", False, "", 0, "", "", "", False)
                Dim fw As New StreamWriter(gs_AutoUpdateFolder + "\" & My.Resources.CompactProductCode & "Updates.txt")
                fw.Write(doc)
                fw.Close()

            End If
        Else
            doc = gf_GetWebDoc("https://updates.example/UserService/" & My.Resources.CompactProductCode & "Updates.txt", False, "", 0, "", "", "", False)
            bLocal = False
        End If
        Do While (True)
            webFile = doc
            ' Line feeds are dropped and the text is split on carriage returns, so CRLF and CR
            ' line ends both give one entry per line. Only the odd entries 1 through 23 are read;
            ' the entries between them are skipped.
            webFile = webFile.Replace(ControlChars.Lf, "")
            lineItems = webFile.Split(ControlChars.Cr)

            If UBound(lineItems) > 0 Then
                web_BQMajor = lineItems(1)
                web_BQMinor = lineItems(3)
                web_BQBuild = lineItems(5)
                web_URL = lineItems(7)
                web_Download = lineItems(9)
                web_Critical = lineItems(11)
                web_FinName = lineItems(13)
                web_List = lineItems(15)
                web_DetailLink = lineItems(17)
                web_WNew1 = lineItems(19)
                web_WNew2 = lineItems(21)
                web_WNew3 = lineItems(23)
            End If

            local_BQMajor = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart
            local_BQMinor = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
            local_BQBuild = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart

            ' Compares major, then minor, then build, as numbers. Web 3.2.10 against local 3.2.9
            ' is newer because 10 > 9. Web 3.1.50 against local 3.2.0 is not, because minor 1 < 2.
            If (CInt(web_BQMajor) > CInt(local_BQMajor)) Or (CInt(web_BQMajor) = CInt(local_BQMajor) And (CInt(web_BQMinor) > CInt(local_BQMinor) Or (CInt(web_BQMinor) = CInt(local_BQMinor) And CInt(web_BQBuild) > CInt(local_BQBuild)))) Then
                ' A download value of "1" in the manifest stops here, without staging or showing
                ' anything.
                If web_Download = "1" Then Exit Sub
                doc = ""

                If MessageOnly = False Then
                    If bLocal Then
                        ' A nonzero CopyFile result is treated as success. When the update folder
                        ' is the program folder the copy would be onto itself, so value is forced
                        ' to 1 to still set the RunUpdate flag.
                        value = CopyFile(gs_AutoUpdateFolder & "\AgentUpdate.exe", My.Application.Info.DirectoryPath & "\AgentUpdate.exe", 0)
                        If gs_AutoUpdateFolder.Equals(My.Application.Info.DirectoryPath) Then
                            value = 1
                        End If
                        If value <> 0 Then
                            gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "1")
                            MessageBox.Show("Download from Network completed successfully!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    ElseIf web_URL.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
                        ' A web update is downloaded only from an https URL. gf_GetWebDoc with
                        ' ShowProgress True writes the file and sets RunUpdate once the file is in
                        ' place.
                        doc = gf_GetWebDoc(web_URL, False, "", 0, "", "", "", True)
                    End If
                Else
                    ' The version strings are built from the three parts, so 3, 2 and 10 give
                    ' "3.2.10". The RTF text inserts them together with the three what's-new
                    ' entries, and the link label carries the detail link in its Tag.
                    Dim lNewVersion As String = web_BQMajor & "." & web_BQMinor & "." & web_BQBuild
                    Dim lCurrentVersion As String = local_BQMajor & "." & local_BQMinor & "." & local_BQBuild
                    temp = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}{\f1\fnil Microsoft Sans Serif;}}"
                    temp = temp & "\viewkind4\uc1\pard\b\fs24 There is a free BillQuick Agent Update available. \b0\fs20 We recommend "
                    temp = temp & "that you download it now. Updates are provided to you via Internet by BRINOMEX Software Inc., "
                    temp = temp & "based on the most requested features and known problems.\par"
                    temp = temp & "\par"
                    temp = temp & "Your Current Version is\b\fs24  \fs20 " & lCurrentVersion & "\par"
                    temp = temp & "\fs24 Upgrade Version available = " & lNewVersion & "\b0\i\f1\par"
                    temp = temp & "\b\i0\f0\par"
                    temp = temp & "\ul Whats New is this Version?\par"
                    temp = temp & "\ulnone\b0\fs20 " & web_WNew1 & "\par"
                    temp = temp & "\par"
                    temp = temp & "\ulnone\b0\fs20 " & web_WNew2 & "\par"
                    temp = temp & "\par"
                    temp = temp & "\ulnone\b0\fs20 " & web_WNew3 & "\par"
                    temp = temp & "\par"
                    temp = temp & "\b For detailed list of changes, click on the log file click below.\par"
                    temp = temp & "\par"
                    temp = temp & "}"
                    Dim oUpdate As New frmUpdate
                    oUpdate.txtMessage.Rtf = temp
                    oUpdate.lblLink.Tag = web_DetailLink
                    oUpdate.Show()
                    oUpdate.BringToFront()
                End If 'message only = False
                Exit Sub
            ElseIf bLocal Then
                ' A local manifest that is not newer is replaced once by the web manifest. bLocal
                ' is cleared so that the next pass exits the loop instead of fetching again.
                doc = gf_GetWebDoc("https://updates.example/UserService/" & My.Resources.CompactProductCode & "Updates.txt", False, "", 0, "", "", "", False)
                bLocal = False
            Else
                Exit Do
            End If
        Loop

        ' An empty major part means no manifest could be parsed. VB compares Nothing as equal to
        ' "", so an unset value also gives this message. Both messages appear only for explicit
        ' checks, not when MessageOnly is True.
        If MessageOnly = False And web_BQMajor = "" Then
            MessageBox.Show("The update information could not be read.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf MessageOnly = False Then
            MessageBox.Show("You are using the latest version of Agent 2015.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Sends a GET request with a 5-second timeout, optionally through a proxy with credentials.
    ''' Without ShowProgress it returns the response body decoded as UTF-8. With ShowProgress it
    ''' streams the body into AgentUpdate.exe behind a cancellable progress window and returns
    ''' "Done". Any exception is swallowed and the function returns Nothing, which string
    ''' comparisons treat as "".
    ''' </summary>
    Public Function gf_GetWebDoc(ByVal URL As String, Optional ByVal UseProxy As Boolean = False, Optional ByVal ProxyAddress As String = "", Optional ByVal ProxyPort As Integer = 0, Optional ByVal UserName As String = "", Optional ByVal PassWord As String = "", Optional ByVal Domain As String = "", Optional ByVal ShowProgress As Boolean = False) As String
        Dim read As Integer
        Dim buffer(999) As Byte
        Dim resp As System.Net.WebResponse = Nothing
        Dim wStream As System.IO.FileStream = Nothing
        Dim dStream As System.IO.Stream = Nothing

        Try
            Dim req As WebRequest = WebRequest.Create(URL)
            If (UseProxy = True) Then
                Dim proxy As WebProxy = New WebProxy(ProxyAddress, ProxyPort)
                If (Domain <> "") Then
                    proxy.Credentials = New NetworkCredential(UserName, PassWord, Domain)
                Else
                    proxy.Credentials = New NetworkCredential(UserName, PassWord)
                End If
                req.Proxy = proxy
            End If
            req.Method = "GET"
            req.Timeout = 5000
            resp = req.GetResponse()
            Dim sr As System.IO.StreamReader
            Dim newDoc As String
            Dim value As Long
            If ShowProgress = True Then
                ' RunUpdate is cleared before writing, so main never offers an interrupted or
                ' cancelled download for installation.
                gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "0")
                ' The file goes to gs_AutoUpdateFolder when that folder exists, otherwise to the
                ' program folder. FileMode.Create overwrites any earlier copy.
                If gs_AutoUpdateFolder <> "" Then
                    If System.IO.Directory.Exists(gs_AutoUpdateFolder) Then
                        wStream = New System.IO.FileStream(gs_AutoUpdateFolder + "\AgentUpdate.exe", IO.FileMode.Create)
                    Else
                        wStream = New System.IO.FileStream(AppPath + "\AgentUpdate.exe", IO.FileMode.Create)
                    End If
                Else
                    wStream = New System.IO.FileStream(AppPath + "\AgentUpdate.exe", IO.FileMode.Create)
                End If
                dStream = resp.GetResponseStream()
                Dim Progress As New msgForm
                Progress.cmdCancel.Visible = True
                Progress.Text2.Text = "Downloading Update:"
                Progress.Show()
                ' The bar's maximum is the reported content length, and the value is capped at it
                ' below, so a longer body cannot push the bar past its end.
                Progress.pbProg.Maximum = CInt(resp.ContentLength())
                gb_CancelPressed = False
                Do
                    read = dStream.Read(buffer, 0, 1000)
                    wStream.Write(buffer, 0, read)
                    If Progress.pbProg.Value + read <= Progress.pbProg.Maximum Then
                        Progress.pbProg.Value = Progress.pbProg.Value + read
                    Else
                        Progress.pbProg.Value = Progress.pbProg.Maximum
                    End If

                    ' Progress text is shown in whole kilobytes: after 153,600 of 1,048,576 bytes
                    ' it reads "Downloading 150kb of 1024kb".
                    Progress.txtProg.Text = "Downloading " & CInt(Progress.pbProg.Value / 1024) & "kb of " & CInt(resp.ContentLength() / 1024) & "kb"

                    ' DoEvents lets the cancel button run and set gb_CancelPressed during the
                    ' loop. A cancel jumps to Here, which skips the RunUpdate flag and the
                    ' completion message.
                    Application.DoEvents()

                    If gb_CancelPressed = True Then
                        gb_CancelPressed = False
                        GoTo Here
                    End If


                Loop While read > 0

                Progress.pbProg.Value = Progress.pbProg.Maximum
                wStream.Close()

                ' When the file went to the update folder, it is copied to the program folder and
                ' RunUpdate is set only if that copy succeeds. With no update folder the file is
                ' already in place, and the flag is set directly.
                If gs_AutoUpdateFolder <> "" Then
                    If System.IO.File.Exists(gs_AutoUpdateFolder + "\AgentUpdate.exe") Then
                        value = CopyFile(gs_AutoUpdateFolder + "\AgentUpdate.exe", AppPath + "\AgentUpdate.exe", 0)
                        If value <> 0 Then
                            gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "1")
                        End If
                    End If
                Else
                    gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "1")
                End If

                MsgBox("Download completed successfully!", MsgBoxStyle.Information, "Message")
Here:
                dStream.Close()
                wStream.Close()
                Progress.Close()
                Progress = Nothing
                newDoc = "Done"
            Else
                sr = New System.IO.StreamReader(resp.GetResponseStream(), System.Text.Encoding.UTF8)
                newDoc = sr.ReadToEnd()
                sr.Close()
            End If


            gf_GetWebDoc = newDoc
        Catch ex As Exception
        Finally
            ' The streams and the response are closed again here, so they are released even when
            ' an exception skips the normal close.
            If wStream IsNot Nothing Then wStream.Close()
            If dStream IsNot Nothing Then dStream.Close()
            If resp IsNot Nothing Then resp.Close()
        End Try
    End Function

    ''' <summary>
    ''' Works out which release an agent database belongs to by probing schema features in order and
    ''' keeping the last one found. An Agent table gives "2006"; a second AGSTABLE column wider than
    ''' 200, or a ReportGroup table, gives "2009"; EmailTracking gives "2010"; ExpenseMonitor gives
    ''' "2012"; an Agent.RequiresSubmission column gives "2015". A missing-table error stops the
    ''' probing and returns the version reached so far. Failing to open ConAG returns "". ConAG is
    ''' left open on return.
    ''' </summary>
    Public Function gf_CheckAgentVersion(ByVal ls_ConnectAgent As String) As String
        Dim CmdRdr As OleDbCommand = New OleDbCommand()
        Dim Version As String
        Try
            If ConAG.State = ConnectionState.Open Then ConAG.Close()
            'Open connection using ConAG 
            With ConAG
                .ConnectionString = ls_ConnectAgent
                .Open()
            End With

            Try
                'Test connection with a select statement.
                With CmdRdr
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT COUNT(*) FROM Agent"
                    .ExecuteScalar()
                    Version = "2006"
                End With
            Catch ex As OleDbException
                ' A missing Agent table sets "" and probing continues, so a later missing AGSTABLE
                ' then returns "". Other OleDb errors in any probe are caught, and the next probe
                ' still runs.
                If ex.Message.Contains("cannot find the input table or query 'Agent'") Then
                    Version = ""
                End If

            End Try
            Try
                Dim dt As New DataTable
                With CmdRdr
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT * FROM AGSTABLE WHERE 1=2"
                End With
                'Execute DataReader for Query
                Dim oleDrdr1 As OleDbDataReader = Nothing
                oleDrdr1 = CmdRdr.ExecuteReader()
                'Add results of query to DataTable
                dt.Load(oleDrdr1)
                ' Example: a database with Agent, a 200-wide AGSTABLE column and ReportGroup, but
                ' no EmailTracking, ends as "2009".
                If dt.Columns(1).MaxLength > 200 Then
                    Version = "2009"
                End If
            Catch ex As OleDbException
                If ex.Message.Contains("cannot find the input table or query 'AGSTABLE'") Then
                    Return Version
                End If
            End Try

            Try
                With CmdRdr
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT COUNT(*) FROM ReportGroup"
                    .ExecuteScalar()
                    Version = "2009"
                End With
            Catch ex As OleDbException
                If ex.Message.Contains("cannot find the input table or query 'ReportGroup'") Then
                    Return Version
                End If
            End Try

            Try
                With CmdRdr
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT Count(*) FROM EmailTracking"
                    .ExecuteScalar()
                    Version = "2010"
                End With
            Catch ex As OleDbException
                If ex.Message.Contains("cannot find the input table or query 'EmailTracking'") Then
                    Return Version
                End If
            End Try

            Try
                With CmdRdr
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT Count(*) FROM ExpenseMonitor"
                    .ExecuteScalar()
                    Version = "2012"
                End With
            Catch ex As OleDbException
                If ex.Message.Contains("cannot find the input table or query 'ExpenseMonitor'") Then
                    Return Version
                End If
            End Try
            Try
                ' gf_GetDataTable with ConAG returns an empty table that carries the Agent schema.
                ' If it returns Nothing, the Columns access throws a non-OleDb exception, and the
                ' outer Catch returns "".
                Dim dtcheck As DataTable = gf_GetDataTable("SELECT * FROM Agent WHERE 1=2", ConAG)
                If dtcheck.Columns.Contains("RequiresSubmission") Then
                    Version = "2015"
                Else
                    Return Version
                End If
            Catch ex As OleDbException
                Return Version
            End Try
            Return Version
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Upgrades an older agent database by copying it to a new file and changing only the copy. The
    ''' copy's folder and name are chosen first. When CheckAgentDB rejects the copy and pVersion is
    ''' 2009 or lower, email tracking and Report columns are added; for 2011 or lower the expense
    ''' monitor table is added. Alerts are then imported, AGSTable.ParamValue is changed, report
    ''' settings are optionally rewritten, and RequiresSubmission is added if missing. On success
    ''' gs_AgentDir, passed ByRef, names the copy; failures in the copy or schema steps report and
    ''' return False.
    ''' </summary>
    Public Function ConvertAgentDBTo2010(ByRef gs_AgentDir As String, Optional ByVal pVersion As Short = 2015, Optional ByVal pFromWiz As Boolean = False) As Boolean
        Dim lstrAgentPath As String = ""
        Dim lstrConnectionstring As String
        Dim lstrAgentDir As String = gs_AgentDir
        Dim lstrSQL As String = ""
        Dim lstrNewDBPath As String = ""
        Dim lstrNewDBName As String = ""
        'Create a copy of the Agent database with this name.
        Dim lAgentDbn() As String = {"AG2014", "AG2013", "AG2012", "AG2011", "AG2010", "AG2009", "AG2008", "AG2007", "AG2006"}
        ' The older key names in lAgentDbn are tried newest first. If any stored AgentPath is in
        ' the same folder as the database, the copy is named "Agent" in the program folder;
        ' otherwise it keeps the database's own folder and base name.
        For Each lstrAgentDbname As String In lAgentDbn
            ' The key path is the parent of the current product key with the older key name
            ' appended, so each pass reads that release's AgentPath.
            lstrAgentPath = gf_GetDBfromReg(".Default\" + "Software\BRINOMEX\AG2015".Substring(0, "Software\BRINOMEX\AG2015".LastIndexOf("\") + 1) & lstrAgentDbname, "AgentPath")
            If (lstrAgentPath <> "") Then
                If lstrAgentPath.Substring(0, lstrAgentPath.LastIndexOf("\")) = gs_AgentDir.Substring(0, gs_AgentDir.LastIndexOf("\")) Then
                    lstrNewDBPath = AppPath
                    lstrNewDBName = "Agent"
                    Exit For
                End If
            End If
        Next

        If lstrNewDBPath = "" Then
            lstrNewDBPath = gs_AgentDir.Substring(0, gs_AgentDir.LastIndexOf("\"))
            ' The base name is the text between the last backslash and the last dot:
            ' "D:\Data\MyAgent.mdb" gives folder "D:\Data" and name "MyAgent".
            lstrNewDBName = gs_AgentDir.Substring(gs_AgentDir.LastIndexOf("\") + 1, gs_AgentDir.LastIndexOf(".") - gs_AgentDir.LastIndexOf("\") - 1)
        End If
        Dim flag As Integer = 0
DoCheck:
        ' The name is the base plus ApplicationYear plus ".mdb". While such a file exists,
        ' suffixes "-1", "-2" and so on are tried, so an earlier copy is never overwritten.
        Dim lstrfileName As String = lstrNewDBPath & "\" & lstrNewDBName & My.Resources.ApplicationYear & If(flag = 0, "", "-" & flag.ToString) & ".mdb"
        If File.Exists(lstrfileName) Then
            flag += 1
            GoTo DoCheck
        End If
        Try
            If File.Exists(lstrfileName) = False Then
                ' The source file is only copied. Every change below targets lstrfileName, so the
                ' original stays untouched if the upgrade fails.
                File.Copy(lstrAgentDir, lstrfileName)
            End If
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "Error Creating Agent 2015 Database!", True)
            Return False
        Finally

        End Try

        Try
            lstrConnectionstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lstrfileName & ";Jet OLEDB:Database Password=" & gs_DBAPpwd

            ' Wizard mode keeps CheckAgentDB from clearing the stored paths for the unconverted
            ' copy. CheckAgentDB also leaves ConAG's connection string pointing at the copy, and
            ' the report update below relies on that.
            If CheckAgentDB(lstrConnectionstring, True) Then
                gs_AgentDir = lstrfileName
            Else
                If pVersion <= 2009 Then
                    'Since EmailTracking Table is not present in every Agent DB, create a new one using this version's 
                    'create script. If the table did exist already (won't at the moment but sometime in the future) then 
                    'this will return error and simply pass.
                    Try
                        'Email Tracking Table Creation Change
                        Dim verObj As New ADOX.Catalog
                        verObj.ActiveConnection = lstrConnectionstring
                        gp_NTEmailTrackingSQL(verObj)
                    Catch ex As System.Exception
                        gp_ExceptionHandler(ex, False, "Error Creating New Email Tracking Table!", True)
                        Return False

                    End Try

                    'Some new fields and default values have been added in the latest Agent database
                    'Perform like an update query for all records but in the current Copied database object.
                    Try
                        Dim verObj As New ADOX.Catalog
                        verObj.ActiveConnection = lstrConnectionstring
                        Dim objCMD As New ADODB.Command
                        objCMD.ActiveConnection = verObj.ActiveConnection
                        ' Adds IsInactive, changes Q3From to Q6From to MEMO and adds IsLegacy. Any
                        ' failure aborts the upgrade, so these statements run only on copies that
                        ' failed the check.
                        objCMD.CommandText = "ALTER TABLE Report ADD IsInactive SMALLINT DEFAULT 0"
                        objCMD.Execute()

                        objCMD.CommandText = "ALTER TABLE Report ALTER COLUMN Q3From MEMO"
                        objCMD.Execute()

                        objCMD.CommandText = "ALTER TABLE Report ALTER COLUMN Q4From MEMO"
                        objCMD.Execute()

                        objCMD.CommandText = "ALTER TABLE Report ALTER COLUMN Q5From MEMO"
                        objCMD.Execute()

                        objCMD.CommandText = "ALTER TABLE Report ALTER COLUMN Q6From MEMO"
                        objCMD.Execute()
                        objCMD.CommandText = "ALTER TABLE Report ADD IsLegacy SMALLINT DEFAULT -1"
                        objCMD.Execute()

                        objCMD.ActiveConnection = Nothing
                        objCMD = Nothing
                        verObj = Nothing

                    Catch ex As System.Exception
                        gp_ExceptionHandler(ex, False, "Error Altering Copied AutoRunSettings Table!", True)
                        Return False
                    End Try
                End If
                gs_AgentDir = lstrfileName
            End If

2011:
            ' This step sits outside the CheckAgentDB branch, so it runs for any pVersion of 2011
            ' or lower, even when the copy already passed the check.
            If pVersion <= 2011 Then
                'Since ExpenseMonitor Table is not present in every Agent DB, create a new one using this version's create script.
                Try
                    Dim verObj1 As New ADOX.Catalog
                    verObj1.ActiveConnection = lstrConnectionstring
                    gp_NTExpenseMonitorSQL(verObj1)
                Catch ex As System.Exception
                    gp_ExceptionHandler(ex, False, "Error Creating New Expense Monitor Table!", True)
                    Return False
                End Try
            End If

            'Import Alert Data from DBPath to lstrfileName
            Call gf_ImportAlertData(lstrAgentDir, lstrfileName)
            Try
                Dim verObj As New ADOX.Catalog
                verObj.ActiveConnection = lstrConnectionstring
                Dim objCMD As New ADODB.Command
                objCMD.ActiveConnection = verObj.ActiveConnection
                ' ParamValue is changed to MEMO for every source version.
                objCMD.CommandText = "ALTER TABLE AGSTable ALTER COLUMN ParamValue MEMO"
                objCMD.Execute()
                objCMD.ActiveConnection = Nothing
                objCMD = Nothing
                verObj = Nothing
            Catch ex As System.Exception
                gp_ExceptionHandler(ex, False, "Error Altering Copied AutoRunSettings Table!", True)
                Return False
            End Try

            ' Only in wizard mode, and only after the user agrees, are Report rows pointed at the
            ' database chosen in the wizard. gs_DBCreds holds the provider at 0, name at 1,
            ' password at 2, server at 3, SQL user at 4, and "True" at 5 for Windows
            ' authentication. Jet rows are marked IsBQDB 1 and SQL rows IsBQDB 2.
            Dim sqlcmd As New OleDb.OleDbCommand
            Try
                'CR-5623 change only if user in wizard asks 
                If pFromWiz AndAlso MessageBox.Show("The scheduled report records being imported are set to display the data" & vbCrLf & _
                                   "of the previous database, Would you like to update their database info too?", _
                                   My.Resources.ApplicationName, MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question) = DialogResult.Yes Then
                    'CR-5623 getting the DB info from Refresh utility form
                    If gs_DBCreds(0) = "JET" Then
                        lstrSQL = "Update Report SET DBName=?, DBPwd=?"
                        lstrSQL = lstrSQL & " WHERE IsBQDB = 1"
                        sqlcmd.Parameters.AddWithValue("@DBName", If(gs_DBCreds(1), ""))
                        sqlcmd.Parameters.AddWithValue("@DBPwd", If(DoEncrypt(gs_DBCreds(2)), ""))
                    Else
                        If gs_DBCreds(5) = "True" Then
                            lstrSQL = "Update Report SET DBName=?, DBSQLServerName = ?, UsesWinAuth = 1"
                            lstrSQL = lstrSQL & " WHERE IsBQDB = 2"
                            sqlcmd.Parameters.AddWithValue("@DBName", If(gs_DBCreds(1), ""))
                            sqlcmd.Parameters.AddWithValue("@DBSQLServerName", If(gs_DBCreds(3), ""))
                        Else
                            lstrSQL = "Update Report SET DBName=?, DBPwd = ?, "
                            lstrSQL = lstrSQL & "DBSQLServerName = ?, DBSQLUserID = ?, UsesWinAuth = 0"
                            lstrSQL = lstrSQL & " WHERE IsBQDB = 2"
                            sqlcmd.Parameters.AddWithValue("@DBName", If(gs_DBCreds(1), ""))
                            sqlcmd.Parameters.AddWithValue("@DBPwd", If(DoEncrypt(gs_DBCreds(2)), ""))
                            sqlcmd.Parameters.AddWithValue("@DBSQLServerName", If(gs_DBCreds(3), ""))
                            sqlcmd.Parameters.AddWithValue("@DBSQLUserID", If(gs_DBCreds(4), ""))
                        End If
                    End If
                    sqlcmd.CommandText = lstrSQL
                    ' ConAG still has the copy's connection string from CheckAgentDB, so this
                    ' update changes the new file. Failures here are ignored and the conversion
                    ' continues.
                    sqlcmd.Connection = ConAG
                    If ConAG.State <> ConnectionState.Open Then ConAG.Open()
                    sqlcmd.ExecuteNonQuery()
                    ConAG.Close()
                End If
            Catch ex As Exception
            End Try
            'Warning for not being able to point to latest database
            MessageBox.Show("The scheduled report records being imported are pointing" & vbCrLf & _
                            "to an older report set. Please select the latest report set" & vbCrLf & _
                            "manually in reports screen.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Try
                'Enabling Newly Added Column 'RequiresSubmission"
                Dim lDT As DataTable
                Dim lCon As New OleDb.OleDbConnection(lstrConnectionstring)
                ' RequiresSubmission is added through its own connection, and only when the Agent
                ' schema lacks it. Errors here are ignored.
                lDT = gf_GetDataTable("SELECT * FROM Agent WHERE 1=2", lCon)
                If lDT.Columns.Contains("RequiresSubmission") = False Then
                    If lCon.State = ConnectionState.Closed Then lCon.Open()

                    Dim lcmd As New OleDb.OleDbCommand
                    With lcmd
                        .Connection = lCon
                        .CommandText = "ALTER TABLE Agent ADD RequiresSubmission SMAllINT NULL"
                        .ExecuteNonQuery()
                    End With
                End If
                If lCon.State = ConnectionState.Open Then lCon.Close()
                lCon.Dispose()
            Catch ex As Exception
            End Try

            Return True
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
            Return False
        Finally
            If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
            Application.DoEvents()
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Copies alert definitions from the AlertDB.mdb next to the old database into the AlertDB.mdb
    ''' next to the new one. Both files must exist; otherwise it returns False without copying. Each
    ''' source row is copied column by column into a new row and saved with its own Update. A row
    ''' that fails, for example on a duplicate key, is removed and skipped so the rest still import.
    ''' The function has no declared return type, and the caller ignores its result.
    ''' </summary>
    Public Function gf_ImportAlertData(ByVal PrevPath As String, ByVal NewPath As String)
        Dim PrevBQDB, NewBQDB As String
        PrevBQDB = PrevPath.Substring(PrevPath.LastIndexOf("\") + 1)
        NewBQDB = NewPath.Substring(NewPath.LastIndexOf("\") + 1)
        ' The file name at the end of each path is replaced with AlertDB.mdb: "D:\Data\Agent.mdb"
        ' becomes "D:\Data\AlertDB.mdb".
        PrevPath = PrevPath.Replace(PrevBQDB, "AlertDB.mdb")
        NewPath = NewPath.Replace(NewBQDB, "AlertDB.mdb")
        Try
            '8569 new database only connection here. previous database connection is okay if done through cnglobal
            Dim cnPreviousBQ As New OleDbConnection
            Dim connectPrevBq As String
            Dim connectNewBq As String
            If File.Exists(NewPath) = False Or File.Exists(PrevPath) = False Then
                Return False
            End If
            connectNewBq = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NewPath
            connectPrevBq = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PrevPath
            With cnPreviousBQ
                .ConnectionString = connectPrevBq
                .Open()
            End With

            ' The string overload of gf_GetDataTable opens its own connection. Nothing means the
            ' read failed, and then nothing is imported.
            Dim dtbl As DataTable = gf_GetDataTable("SELECT * FROM AlertDetails", connectPrevBq)
            cnPreviousBQ.Close()
            If dtbl Is Nothing Then
                Return False
            End If

            Dim cnNewBQ As New OleDbConnection
            With cnNewBQ
                .ConnectionString = connectNewBq
                .Open()
            End With


            Dim olead As New OleDbDataAdapter("SELECT * FROM AlertDetails", cnNewBQ)
            Dim ds As New DataSet
            olead.Fill(ds, "AlertDetails")
            Dim objUpdatecmdBR As OleDbCommandBuilder
            objUpdatecmdBR = New OleDbCommandBuilder(olead)
            Dim drw As DataRow
            For x As Integer = 0 To dtbl.Rows.Count - 1
                drw = ds.Tables("AlertDetails").NewRow()
                drw.BeginEdit()
                drw("AlertDetailsID") = dtbl.Rows(x).Item("AlertDetailsID")
                drw("AlertName") = dtbl.Rows(x).Item("AlertName")
                drw("AlertID") = dtbl.Rows(x).Item("AlertID")
                drw("CompValue") = dtbl.Rows(x).Item("CompValue")
                drw("CompFieldOperator") = dtbl.Rows(x).Item("CompFieldOperator")
                drw("HasEmailAddressAlert") = dtbl.Rows(x).Item("HasEmailAddressAlert")
                drw("EmailAddresses") = dtbl.Rows(x).Item("EmailAddresses")
                drw("HasCGAlert") = dtbl.Rows(x).Item("HasCGAlert")
                drw("CGID") = dtbl.Rows(x).Item("CGID")
                drw("HasEGAlert") = dtbl.Rows(x).Item("HasEGAlert")
                drw("EGID") = dtbl.Rows(x).Item("EGID")
                drw("HasVGAlert") = dtbl.Rows(x).Item("HasVGAlert")
                drw("VGID") = dtbl.Rows(x).Item("VGID")
                drw("HasOtherEmailAlert") = dtbl.Rows(x).Item("HasOtherEmailAlert")
                drw("OtherEmailAddresses") = dtbl.Rows(x).Item("OtherEmailAddresses")
                drw("EmailSubject") = dtbl.Rows(x).Item("EmailSubject")
                drw("EmailMessageBody") = dtbl.Rows(x).Item("EmailMessageBody")
                drw("HasOnScreenAlert") = dtbl.Rows(x).Item("HasOnScreenAlert")
                drw("DateOn") = dtbl.Rows(x).Item("DateOn")
                drw("DateAnd") = dtbl.Rows(x).Item("DateAnd")
                drw("DateFrom") = dtbl.Rows(x).Item("DateFrom")
                drw("DateTo") = dtbl.Rows(x).Item("DateTo")
                drw("FilterOn1") = dtbl.Rows(x).Item("FilterOn1")
                drw("FilterAnd1") = dtbl.Rows(x).Item("FilterAnd1")
                drw("Filter1a") = dtbl.Rows(x).Item("Filter1a")
                drw("Filter1b") = dtbl.Rows(x).Item("Filter1b")
                drw("FilterOn2") = dtbl.Rows(x).Item("FilterOn2")
                drw("FilterAnd2") = dtbl.Rows(x).Item("FilterAnd2")
                drw("Filter2a") = dtbl.Rows(x).Item("Filter2a")
                drw("Filter2b") = dtbl.Rows(x).Item("Filter2b")
                drw("FilterOn3") = dtbl.Rows(x).Item("FilterOn3")
                drw("FilterAnd3") = dtbl.Rows(x).Item("FilterAnd3")
                drw("Filter3a") = dtbl.Rows(x).Item("Filter3a")
                drw("Filter3b") = dtbl.Rows(x).Item("Filter3b")
                drw("FilterOn4") = dtbl.Rows(x).Item("FilterOn4")
                drw("FilterAnd4") = dtbl.Rows(x).Item("FilterAnd4")
                drw("Filter4a") = dtbl.Rows(x).Item("Filter4a")
                drw("Filter4b") = dtbl.Rows(x).Item("Filter4b")
                drw("MaxMessages") = dtbl.Rows(x).Item("MaxMessages")
                drw("LastModified") = dtbl.Rows(x).Item("LastModified")
                drw("Active") = dtbl.Rows(x).Item("Active")
                drw("LastAlertSentOn") = dtbl.Rows(x).Item("LastAlertSentOn")
                drw("SendCount") = dtbl.Rows(x).Item("SendCount")
                drw("IgnoreLastScanDate") = dtbl.Rows(x).Item("IgnoreLastScanDate")
                drw.EndEdit()
                ds.Tables("AlertDetails").Rows.Add(drw)
                Try
                    olead.Update(ds.Tables("AlertDetails"))
                Catch ex As System.Exception
                    ds.Tables("AlertDetails").Rows.Remove(drw)
                    drw = Nothing
                End Try
            Next x
            cnNewBQ.Close()
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "Error importing Alert data!", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataTable from pSQL on an existing connection and returns it, or Nothing on any
    ''' error. The adapter opens a closed connection for the fill and closes it again; an open
    ''' connection is left open. BeginLoadData and EndLoadData suspend notifications and constraint
    ''' checks while the rows load.
    ''' </summary>
    Public Function gf_GetDataTable(ByVal pSQL As String, ByRef pConn As OleDb.OleDbConnection) As DataTable
        Dim lHDataAdapter As OleDbDataAdapter
        Try
            Dim lhDataTable As New DataTable
            lHDataAdapter = New OleDbDataAdapter(pSQL, pConn)
            lhDataTable.BeginLoadData()
            lHDataAdapter.Fill(lhDataTable)
            lhDataTable.EndLoadData()
            Return lhDataTable

        Catch ex As Exception
            Exit Function
        Finally
            lHDataAdapter.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills a DataTable from pSQL on a new connection built from pConnString, and closes that
    ''' connection afterwards. Returns Nothing when the fill fails.
    ''' </summary>
    Public Function gf_GetDataTable(ByVal pSQL As String, ByRef pConnString As String) As DataTable
        Dim lConn As New OleDb.OleDbConnection(pConnString)
        Dim lCMD As OleDb.OleDbCommand
        Dim lHDataAdapter As OleDbDataAdapter
        Try
            lCMD = New OleDb.OleDbCommand
            With lCMD
                .CommandType = CommandType.Text
                .Connection = lConn
                .CommandText = pSQL
            End With

            Dim lhDataTable As New DataTable
            Try
                If Not lConn.State = ConnectionState.Open Then
                    lConn.Open()
                End If
            Catch ex As Exception
                ' If opening fails, the connection string is switched to cnGlobal's, so the fill
                ' runs against the main database instead.
                lConn.ConnectionString = cnGlobal.ConnectionString
            End Try
            lHDataAdapter = New OleDbDataAdapter(lCMD)
            lHDataAdapter.Fill(lhDataTable)
            Return lhDataTable

        Catch ex As Exception
            Exit Function
        Finally
            If Not lConn.State = ConnectionState.Closed Then
                lConn.Close()
            End If
            lHDataAdapter.Dispose()
            lCMD.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the Report table has the Q7 and Q8 column set. Returns 0 when Q7FieldWanted
    ''' already exists or when all the columns are added, and 1 on any other failure; main treats 1
    ''' as fatal.
    ''' </summary>
    Private Function ff_SPCheck(ByVal ls_ConnectAgent As String) As Short
        Dim CmdRdr As OleDbCommand = New OleDbCommand()

        Try
            If ConAG.State = ConnectionState.Open Then ConAG.Close()
            'Open connection using ConAG 
            With ConAG
                .ConnectionString = ls_ConnectAgent
                .Open()
            End With
            'Test connection with a select statement.
            With CmdRdr
                .Connection = ConAG
                ' Jet treats an unknown column name in a SELECT as a parameter, so a missing
                ' column shows up as "No value given for one or more required parameters". Only
                ' that message leads to adding the columns; any other error returns 1.
                .CommandText = "SELECT COUNT(Q7FieldWanted) FROM Report"
                .ExecuteScalar()
            End With
            Return 0
        Catch ex As Exception
            If Not ex.Message.Contains("No value given for one or more required parameters") Then
                Return 1
            End If
        End Try
        Try
            ' The ALTER statements run in this order through an ADODB command on the catalog's
            ' connection, with no rollback. A failure part way through leaves the earlier columns
            ' in place and returns 1.
            Dim catalogAdd As New ADOX.Catalog
            catalogAdd.ActiveConnection = ls_ConnectAgent
            Dim cmd As New ADODB.Command
            cmd.ActiveConnection = catalogAdd.ActiveConnection
            With cmd
                .CommandText = "ALTER TABLE Report ADD Q7On BIT DEFAULT -1"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8On BIT DEFAULT -1"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q7And BIT NOT NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8And BIT NOT NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q7Field VARCHAR(50) NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8Field VARCHAR(50) NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q7From MEMO NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8From MEMO NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q7To VARCHAR(50) NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8To VARCHAR(50) NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q7FieldWanted VARCHAR(50) NULL"
                .Execute()
                .CommandText = "ALTER TABLE Report ADD Q8FieldWanted VARCHAR(50) NULL"
                .Execute()
                ' The same batch also changes AutoRunSettings.Printername to VARCHAR(255).
                .CommandText = "ALTER TABLE AutoRunSettings ALTER Printername VARCHAR(255) NULL"
                .Execute()
            End With
            Return 0
        Catch ex As Exception
            Return 1
        End Try
    End Function

End Module
