' Sets up a report-picking form and prints the chosen report through a shared print routine. On
' load it restores connection settings into the form's controls and fills one DataSet with report,
' report-group and auto-run tables through OleDb adapters. It also finds the reports folder and
' fills the file grid, either grouped by subfolder or as a flat list. Printing starts from a print
' dialog and goes to fp_Print2, which builds the report path, selection formula, connection string
' and filtered filter tables, then hands them to gp_PrintReportNET. fp_Print2 depends on
' gs_ReportDir and IsSubDir_Reports being set by the load routine first.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the load steps in order: connection first, then controls, then data, then the report
    ''' folder, so later steps can rely on the global connection and the resolved report directory.
    ''' </summary>
    Private Sub fp_FormLoad()

        Try

            ' Instantiate the columns to go into the DataTable.
            dtReportFiles = New DataTable
            ' The in-memory report list gets two string columns, File and Group; no rows are added
            ' in this routine.
            Dim ColFile As DataColumn = New DataColumn("File", Type.GetType("System.String"))
            Dim ColGroup As DataColumn = New DataColumn("Group", Type.GetType("System.String"))

            ' Add the Column to DataTable in Memory
            dtReportFiles.Columns.Add(ColFile)
            dtReportFiles.Columns.Add(ColGroup)

            'Open the connection
            If cnGlobal.State = ConnectionState.Open Then
                cnGlobal.Close()
            End If
            Try
                ' If the first Open fails, for example because the connection string is empty, it
                ' is reset from gs_ConnectString and retried; a second failure goes to the outer
                ' Catch.
                cnGlobal.Open()
            Catch ex As Exception
                cnGlobal.ConnectionString = gs_ConnectString
                cnGlobal.Open()
            End Try

            '''''''''''''''''''''''''
            'Purpose: Use Correct Database
            '''''''''''''''''''''''''
            If UCase(gs_DataProvider) = "SQL" Then
                ' Only the provider value "SQL" (in any letter case) fills the server controls;
                ' any other value is treated as a file database and fills the path and password
                ' boxes instead.
                txtDBSQLServerName.Text = gs_ServerName
                cmbSQLDB.Text = gs_InitialCatalog
                ' A stored UseWinAuth of "1" fixes the user id and password. Otherwise the stored
                ' password is decrypted, and the appended "" keeps a missing registry value from
                ' reaching DoDecrypt as Nothing.
                If gf_GetRegSetting("UseWinAuth", "") = "1" Then
                    gs_DBUserid = "BillQuickSQL"
                    gs_DBPassword = "YOUR_SQL_PASSWORD"
                Else
                    gs_DBPassword = DoDecrypt(gf_GetRegSetting("SQLsaPwd", "") & "")

                    ' The fixed password is used only as a fallback, when no stored password
                    ' decrypted to text and the Windows-authentication box is checked.
                    If gs_DBPassword = "" Then
                        If chkUseWinAuth.CheckState = CheckState.Checked Then
                            gs_DBPassword = "YOUR_SQL_PASSWORD"
                        End If
                    End If
                End If

                txtSQLUserID.Text = gs_DBUserid
                txtSQLUserPwd.Text = gs_DBPassword

            Else
                txtDBName.Text = gs_DBDir
                txtPwd.Text = gs_DBpwd
            End If

            'Set Form's lastproperties
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") = "2" Then
                ' A saved State of "2" restores the form maximized and ignores the saved bounds.
                Me.WindowState = FormWindowState.Maximized
            Else
                ' The registry strings are converted to integers implicitly under Option Strict
                ' Off. With nothing saved, the defaults place the form at 0,0 with size 732 by
                ' 440.
                Me.SetBounds(gf_GetRegSetting("AG2015", Me.Name, "Left", "0"), gf_GetRegSetting("AG2015", Me.Name, "Top", "0"), gf_GetRegSetting("AG2015", Me.Name, "Width", "732"), gf_GetRegSetting("AG2015", Me.Name, "height", "440"))
            End If

            ' get IsSubDir_Reports from registry
            Dim ls_IsSubDir_Reports As String = gf_GetRegSetting("ReportsStructured", "")
            ' The stored ReportsStructured value replaces the flag only when present. The flag is
            ' reset below whenever a report directory is found, so this value only matters when
            ' none is found.
            If ls_IsSubDir_Reports <> "" Then
                IsSubDir_Reports = ls_IsSubDir_Reports
            End If

            fp_SelEmailGroups()

            Cursor.Current = Cursors.WaitCursor

            ' The select, insert, update and delete commands all share ConAG, so reads and any
            ' later writes through OleDbDataAdapter1 go through one connection.
            OleDbSelectCommand1.Connection = ConAG
            OleDbInsertCommand1.Connection = ConAG
            OleDbUpdateCommand1.Connection = ConAG
            OleDbDeleteCommand1.Connection = ConAG

            ' instantiate dset
            dSet = New DataSet

            'Retrieve query info into the dataset
            Dim SQLStr As String = "SELECT * FROM [Report] ORDER BY [QueryName];"

            ' The schema is loaded before the rows so the "Qry" table carries the source's keys
            ' and constraints. The rows come from the adapter's own select command, not from
            ' SQLStr.
            OleDbDataAdapter1.FillSchema(dSet, SchemaType.Source, "Qry")
            OleDbDataAdapter1.Fill(dSet, "Qry")

            SQLStr = "SELECT * FROM [ReportGroup] Order By [GroupName];"

            daQryName = New OleDb.OleDbDataAdapter(SQLStr, ConAG)
            daQryName.Fill(dSet, "Grp")
            ' Attaching the command builder lets it generate insert, update and delete commands
            ' for the report-group adapter from its select query.
            cmdBdr.DataAdapter = daQryName

            ' Clearing DataSource first drops any earlier binding before the group table is
            ' attached. Display and value both use GroupName, so the selected value is the group
            ' name itself.
            Me.cmbQueryName.DataSource = Nothing
            Me.cmbQueryName.DataSource = dSet.Tables("Grp")
            Me.cmbQueryName.DisplayMember = "GroupName"
            Me.cmbQueryName.ValueMember = "GroupName"


            SQLStr = "SELECT * FROM [AutoRunSettings] ORDER BY [QueryID];"

            fa_Autorunstng = New OleDb.OleDbDataAdapter(SQLStr, ConAG)
            ' The builder derives write commands for AutoRunSettings. Because Fill runs before
            ' FillSchema here, keys are added to the already filled table, and AddWithKey applies
            ' to later fills of this adapter.
            fc_Autorunstng = New OleDb.OleDbCommandBuilder(fa_Autorunstng)
            fa_Autorunstng.Fill(dSet, "Autorunstng")
            fa_Autorunstng.FillSchema(dSet, SchemaType.Source, "Autorunstng")
            fa_Autorunstng.MissingSchemaAction = MissingSchemaAction.AddWithKey

            Dim ls_FileList(200) As String   ' Temporary string array to hold filenames in the folder
            Dim ls_FilesInFolder As String    ' Holds files in form cmd line
            Dim i As Short

            Dim ls_RptFindStr As String ' temporary to hold full path plus *.rpt

            ' The directory is resolved in this order: the value already held, the "Reports"
            ' setting, the machine registry key, and finally the default install folder, but only
            ' if that folder exists; otherwise it stays empty.
            If gs_ReportDir = "" Then
                gs_ReportDir = Trim(gf_GetRegSetting("Reports", ""))
            End If

            If gs_ReportDir = "" Then
                gs_ReportDir = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015\", "Reports")
                If gs_ReportDir = "" Then
                    gs_ReportDir = "C:\Program Files\BillQuick2015\Reports\"
                    If Directory.Exists(gs_ReportDir) = False Then
                        gs_ReportDir = ""
                    End If
                End If
            End If

            ' also test for backslash if path is only D: rather than D:\Reports ect
            If gs_ReportDir <> "" Then
                ' The search starts at the last character and covers only one character, so only a
                ' trailing backslash counts. For example, "D:" becomes "D:\", while "D:\Reports\"
                ' is left unchanged.
                If gs_ReportDir.IndexOf("\", gs_ReportDir.Length - 1, 1) < 0 Then gs_ReportDir = gs_ReportDir & "\"

                IsSubDir_Reports = False ' initialize first
                If Directory.Exists(gs_ReportDir) Then
                    ' GetDirectories returns an empty array when there are no subfolders, and
                    ' UBound of an empty array is -1. Two subfolders give UBound 1, which sets
                    ' grouped mode.
                    Dim DirCount As Integer = UBound(Directory.GetDirectories(gs_ReportDir))
                    If DirCount >= 0 Then
                        IsSubDir_Reports = True
                    Else
                        IsSubDir_Reports = False
                    End If
                End If
            End If

            fs_QueryReportPath = gs_ReportDir

            If Directory.Exists(gs_ReportDir) Then

                ' Grouped mode fills the list by subfolder. fp_Print2 then rebuilds the path as
                ' group plus file using the same flag, so the two must agree.
                If IsSubDir_Reports Then
                    Call f_subFillReportGrps(gs_ReportDir)
                Else
                    fp_FillReportList(gs_ReportDir)
                End If

                ls_RptFindStr = Trim(gs_ReportDir) & "*.rpt"
                ls_FileList(1) = Dir(ls_RptFindStr)
                ls_FilesInFolder = ls_FileList(1)

                i = 2
            End If

            If gridFileList.Rows IsNot Nothing AndAlso gridFileList.Rows.Count > 0 Then
                ' Activating the first row gives fp_Print2 a default report when nothing else has
                ' been chosen.
                gridFileList.ActiveRow = gridFileList.Rows(0)
            End If

            txtEmailbody.Text = "This report was generated automatically by BillQuick Agent." & vbNewLine & vbNewLine
            txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & vbNewLine & vbNewLine
            txtEmailbody.Text = txtEmailbody.Text & "Thank You. "

        Catch ex As System.Exception

            ' Login, missing-file and bad-password errors are swallowed so the form still opens
            ' with whatever was loaded. All other errors are reported.
            If ex.Message.IndexOf("Login failed") <> -1 Or ex.Message.IndexOf("Could not find file") <> -1 Or ex.Message.IndexOf("Not a valid password") <> -1 Then

            Else
                gp_ExceptionHandler(ex, False, "Load Error!", True)
            End If

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ' SUBROUTINE: fp_FillFilterByCombos
    ' PURPOSE   : Loads arrays for combo boxes
    ' RETURNS   : Nothing
    Private Sub fp_FillFilterByCombos()
        Try
            ' Fill all 6 comboboxes with the arrays
            cmbField1.DataSource = lArrayFields
            ' The first two field combos share one array and the other four share a second array.
            cmbField2.DataSource = lArrayFields
            cmbField3.DataSource = lArrayFields2
            cmbField4.DataSource = lArrayFields2
            cmbField5.DataSource = lArrayFields2
            cmbField6.DataSource = lArrayFields2

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub
    Private Sub cmdPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            Dim ls_Printer As String
            With frmAgent.PrtDialog
                .AllowPrintToFile = True
                .AllowSelection = True
                .AllowSomePages = True


                ' A new PrinterSettings starts on the system default printer, and its name is
                ' captured so a change made in the dialog can be detected afterwards.
                .PrinterSettings = New Drawing.Printing.PrinterSettings
                ls_Printer = .PrinterSettings.PrinterName
                ' do not want ALL pages
                With .PrinterSettings
                    ' The page range is preset to SomePages rather than the whole report.
                    .PrintRange = Drawing.Printing.PrintRange.SomePages
                End With
                If .ShowDialog <> DialogResult.OK Then
                    Exit Sub
                End If

            End With
            ' Pending window messages are processed so the form repaints after the dialog closes
            ' and before the print work starts.
            Application.DoEvents()

            ' Use Printer properties that user has just supplied
            If frmAgent.PrtDialog.PrinterSettings.Copies = 1 And frmAgent.PrtDialog.PrinterSettings.PrinterName = ls_Printer Then
            Else
                ' The flag is raised only when the copies differ from 1 or a printer other than
                ' the default was chosen.
                gb_UserPrinter = True ' so we know that the user changed the printer or number of copies
                frmAgent.PrtDialog.PrinterSettings = frmAgent.PrtDialog.PrinterSettings
                frmAgent.PrtDialog.PrinterSettings.Copies = frmAgent.PrtDialog.PrinterSettings.Copies
            End If
            Cursor.Current = Cursors.WaitCursor
            ' "PR" selects printing. It passes through fp_Print2 unchanged as the mode argument of
            ' gp_PrintReportNET.
            fp_Print2("PR")

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Shared by preview and print. The report comes from fs_ReportWanted if set, otherwise from
    ''' the grid's active row. The database comes from the form's radio buttons and text boxes, not
    ''' from the load-time globals, except as a fallback for ls_Database and ls_pwd.
    ''' </summary>
    Private Sub fp_Print2(ByRef PRorPV As String, Optional ByVal pQueryID As String = "", Optional ByVal pPrinter As String = "")
        ' applies to both preview and print
        ' Note pQueryID and pPrinter is only passed when doing multiple auto runs.
        ' Print the selected report
        Dim lds_CrystalReports13 As DataSet
        Dim lb_UseFilters As Boolean
        ' lb_NoRecartUserPrinter currently use for FinBalSheet1  do not record that the user has changed a printer setting
        Dim lb_NoRecartUserPrinter As Boolean
        Dim ls_Database As String
        Dim ls_CurrentDataBaseDir As String
        Dim ls_Formulas As String
        Dim larrayParams() As String
        Dim larrayOrderBy() As String
        Dim ls_CurrentDataProvider As String
        Dim ls_CurrentDataBasePwd As String
        Dim ls_pwd As String
        Dim ls_RepName As String

        Try

            lb_NoRecartUserPrinter = False


            ' Stops before any report work if connectivity validation fails.
            If Not ff_ValidateConnectivity() Then
                Exit Sub
            End If

            ' A preset fs_ReportWanted takes priority over the grid. The concatenated "" turns
            ' Nothing into an empty string for the test below.
            ls_RepName = Trim("" & GenDeclerations.fs_ReportWanted) & ""

            If ls_RepName = "" Then
                ' use the first row that is selected
                If gridFileList.ActiveRow IsNot Nothing Then
                    If IsSubDir_Reports Then

                        ls_RepName = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim

                    Else
                        ls_RepName = Trim(gridFileList.ActiveRow.Cells(0).Text) & ""
                    End If

                    gridFileList.ActiveRow.Cells(0).Selected = True
                    lstRepName.SelectedItem = ls_RepName
                Else
                    ls_RepName = ""
                End If
            End If

            If ls_RepName = "" Then
                MessageBox.Show("Select the report to be previewed.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            Dim ls_File As String

            ls_File = gs_ReportDir & ls_RepName

            lb_UseFilters = True

            ' Either Access option uses the Jet provider. The SQL options use SQLOLEDB with the
            ' server, catalog and credential controls.
            If rbUseAccessDB.Checked Or rbUseBQAccessDB.Checked Then

                ls_Database = txtDBName.Text

                If ls_Database <> "" Then
                    If txtPwd.Text.Trim <> "" Then
                        ls_pwd = txtPwd.Text.Trim
                    Else
                        ls_pwd = ""
                    End If
                Else
                    ls_Database = gs_DBDir
                    ls_pwd = gs_DBpwd
                End If

                ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBName.Text.Trim & ";Jet OLEDB:Database Password=" & txtPwd.Text.Trim

            Else

                ls_Database = cmbSQLDB.Text
                If ls_Database <> "" Then
                    If txtSQLUserPwd.Text.Trim <> "" Then
                        ls_pwd = txtSQLUserPwd.Text.Trim
                    Else : ls_pwd = ""
                    End If


                Else
                    ls_Database = gs_DBDir
                    ls_pwd = gs_DBpwd
                End If
                ' A checked Windows-authentication box uses SSPI and leaves the user id and
                ' password out of the connection string.
                If chkUseWinAuth.CheckState = CheckState.Checked Then
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & cmbSQLDB.Text.Trim & ";Integrated Security = SSPI;"
                Else
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & cmbSQLDB.Text.Trim & ";User ID=" & txtSQLUserID.Text.Trim & ";Password=" & txtSQLUserPwd.Text.Trim
                End If
            End If

            ' ff_FilterStringNET builds the record-selection formula for this report file, and the
            ' appended query below extends it.
            ls_Formulas = ff_FilterStringNET(ls_File) ' fill formulas for our report

            'Set SQL Query
            Dim ls_AppendedQuery As String
            If chkAppend.Checked Then
                lb_NoRecartUserPrinter = True
                ls_AppendedQuery = txtQuery.Text.Trim & ""
            End If
            ' When the append box is unchecked the string stays Nothing, which Visual Basic
            ' compares as equal to "", so nothing is appended.
            If ls_AppendedQuery <> "" Then
                If Len(Trim(ls_Formulas)) > 0 Then
                    Select Case optQSa.Checked
                        Case Is = False
                            ls_Formulas = ls_Formulas & " or " & "(" & ls_AppendedQuery & ")"
                        Case Is = True
                            ls_Formulas = ls_Formulas & " AND " & "(" & ls_AppendedQuery & ")"
                    End Select
                Else
                    ls_Formulas = "(" & ls_AppendedQuery & ")"
                End If
            End If

            If ds_Filters IsNot Nothing Then
                ' Copy duplicates both structure and rows, so the filtering below leaves
                ' ds_Filters untouched for the next run.
                lds_CrystalReports13 = ds_Filters.Copy 'we need a deep copy of the set

                ' filter out unselected values from the arraylists
                Dim dv1 As DataView
                If ds_Filters.Tables("_SelectItem1") IsNot Nothing Then

                    ' The view keeps only rows whose Sel is nonzero, and ToTable replaces the
                    ' table under the same name. For example, five rows with two checked become a
                    ' two-row table.
                    dv1 = lds_CrystalReports13.Tables("_SelectItem1").DefaultView
                    dv1.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem1")
                    lds_CrystalReports13.Tables.Add(dv1.ToTable("_SelectItem1"))
                End If

                If ds_Filters.Tables("_SelectItem2") IsNot Nothing Then
                    Dim dv2 As DataView = lds_CrystalReports13.Tables("_SelectItem2").DefaultView
                    dv2.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem2")
                    lds_CrystalReports13.Tables.Add(dv2.ToTable("_SelectItem2"))
                End If
                If ds_Filters.Tables("_SelectItem3") IsNot Nothing Then
                    Dim dv3 As DataView = lds_CrystalReports13.Tables("_SelectItem3").DefaultView
                    dv3.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem3")
                    lds_CrystalReports13.Tables.Add(dv3.ToTable("_SelectItem3"))
                End If
                If ds_Filters.Tables("_SelectItem4") IsNot Nothing Then
                    Dim dv4 As DataView = lds_CrystalReports13.Tables("_SelectItem4").DefaultView
                    dv4.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem4")
                    lds_CrystalReports13.Tables.Add(dv4.ToTable("_SelectItem4"))
                End If
                'to get the elseif to work for selecting multiple
                '   and to get or to delete individually one at a time
                If ds_Filters.Tables("_SelectItem10") IsNot Nothing Then
                    Dim dv10 As DataView = lds_CrystalReports13.Tables("_SelectItem10").DefaultView
                    dv10.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem10")
                    lds_CrystalReports13.Tables.Add(dv10.ToTable("_SelectItem10"))

                    If ds_Filters.Tables("_SelectItem5") IsNot Nothing Then
                        lds_CrystalReports13.Tables.Remove("_SelectItem5")
                    End If

                End If

                If ds_Filters.Tables("_SelectItem11") IsNot Nothing Then
                    Dim dv11 As DataView = lds_CrystalReports13.Tables("_SelectItem11").DefaultView
                    dv11.RowFilter = "Sel <> 0"  ' will select columns that are checked
                    lds_CrystalReports13.Tables.Remove("_SelectItem11")
                    lds_CrystalReports13.Tables.Add(dv11.ToTable("_SelectItem11"))

                    If ds_Filters.Tables("_SelectItem6") IsNot Nothing Then
                        lds_CrystalReports13.Tables.Remove("_SelectItem6")
                    End If

                End If


            End If

            ' Parameters and ordering go to the print routine as one-element empty arrays.
            ReDim larrayParams(0)
            ReDim larrayOrderBy(0)

            Cursor.Current = Cursors.WaitCursor
            ' The connection must be closed before its connection string is replaced, because the
            ' string cannot be changed while it is open.
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If

            conn.ConnectionString = ls_ConnectStringForReports
            conn.Open()

            ' add BQ dbs for say multicurrency

            If rbUseBQAccessDB.Checked Or rbUseBQSQLDB.Checked Then
                ' The program-database options load company information and activity defaults
                ' through the newly opened connection, and stop if a second connectivity check
                ' fails.
                If ff_ValidateConnectivity() Then ' was false and showed an error if data wasn't there
                    Call gp_GetCompanyInfo(conn)
                    Call gp_GetActivityDefaults(conn)
                Else
                    Exit Sub
                End If
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Assign values for Mid-tier accessed databases
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If rbUseBQAccessDB.Checked Or rbUseAccessDB.Checked Then
                ' For Jet, the "database" value is the file path from txtDBName. For SQL, it is
                ' the catalog name from cmbSQLDB.
                ls_CurrentDataProvider = "JET"
                ls_CurrentDataBaseDir = txtDBName.Text.Trim
                ls_CurrentDataBasePwd = txtPwd.Text.Trim

            Else    '   SQL
                ls_CurrentDataProvider = "SQL"
                ls_CurrentDataBaseDir = cmbSQLDB.Text.Trim
                ls_CurrentDataBasePwd = txtSQLUserPwd.Text.Trim
            End If

            ' if not, use it
            If rbUseAccessDB.Checked Or rbUseSQLDB.Checked Then
                ' Plain Access or SQL databases turn filtering off. The program-database options
                ' keep it on.
                lb_UseFilters = False
            End If
            ''''''''''''''''''''''''''''''
            ' Set Main Database info
            ''''''''''''''''''''''''''''''
            If pQueryID = "" Then
                ' The two calls differ only in the auto-run flag and pQueryID, which is non-empty
                ' only for automatic runs.
                gp_PrintReportNET(txtSQLUserID.Text.Trim, txtDBSQLServerName.Text.Trim, CStr(chkUseWinAuth.CheckState), ls_CurrentDataBaseDir, ls_CurrentDataProvider, ls_CurrentDataBasePwd, PRorPV, ls_File, ls_Formulas, 0, larrayParams, larrayOrderBy, "", lb_NoRecartUserPrinter, "", False, lb_UseFilters, lds_CrystalReports13, "", False, "", pPrinter)
            Else
                gp_PrintReportNET(txtSQLUserID.Text.Trim, txtDBSQLServerName.Text.Trim, CStr(chkUseWinAuth.CheckState), ls_CurrentDataBaseDir, ls_CurrentDataProvider, ls_CurrentDataBasePwd, PRorPV, ls_File, ls_Formulas, 0, larrayParams, larrayOrderBy, "", lb_NoRecartUserPrinter, "", False, lb_UseFilters, lds_CrystalReports13, "", True, pQueryID, pPrinter)
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#Region "Upgrade Support "
    Public Shared Property DefInstance() As frmReports
        Get
            ' The shared instance is created lazily and recreated after disposal, with
            ' m_InitializingDefInstance raised only while the constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmReports()
                m_InitializingDefInstance = False
            End If
            ' When fbAllowRead is False the stored instance is cleared and Nothing is returned.
            ' Otherwise the stored instance is returned.
            If Not fbAllowRead Then
                m_vb6FormDefInstance = Nothing
                DefInstance = m_vb6FormDefInstance
            Else
                DefInstance = m_vb6FormDefInstance
            End If
        End Get
        Set(ByVal Value As frmReports)
            ' Setting the property replaces the stored instance directly, with no disposal check.
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

End Class
