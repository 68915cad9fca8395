' The report scheduler (frmReports) and the scheduled runs of frmAgent, through the program's own
' code: report groups saved and shown again, a scheduled run printed (with its group filters) and
' e-mailed, the recipients it reads; and the report file's folder.
Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports Agent2015

' The program keeps its state in globals (connections, folders, labels), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ReportTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "reporttests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
        mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The viewers and the scheduler the test opened (disposed, not closed, so the scheduler's
        ' open flag is cleared here), and the main window the code made on its own.
        For Each lForm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is Child OrElse TypeOf f Is frmReports).ToList()
            If TypeOf lForm Is Child Then lForm.Close()
            lForm.Dispose()
        Next
        GenDeclerations.gb_FrmReports = False
        Agent2015.My.MyProject.Forms.frmAgent = Nothing
        If GenDeclerations.ConAG.State <> ConnectionState.Closed Then GenDeclerations.ConAG.Close()
        If GenDeclerations.cnGlobal.State <> ConnectionState.Closed Then GenDeclerations.cnGlobal.Close()
        Directory.Delete(_folder, True)
    End Sub


    ''' <summary>
    ''' The billing database stand-in, made in the test's folder and named in the settings; the
    ''' start's fp_Restart sets its connection strings. Returns its connection string.
    ''' </summary>
    Private Function MakeBillingDB() As String
        AgentAlertDll2015.regDeclarations.gp_WritetoReg("CHKSQLSERVER", "0")
        AgentAlertDll2015.regDeclarations.gp_WritetoReg("Database", TestSupport.MakeBillingDB(_folder))
        Assert.True(mdlMain.fp_Restart())
        GenDeclerations.gp_cnGlobal(True, "")
        Return GenDeclerations.gs_ConnectString
    End Function

    ''' <summary>
    ''' What a login leaves, then the report scheduler as the user fills it in: group "Weekly hours"
    ''' with report Hours.rpt on the billing database, client filter C1 to C9, weekly, next run
    ''' 16 March 2026, e-mailed to boss@example.com. Returns the open scheduler after New and its
    ''' OK; pGroupID is the new group.
    ''' </summary>
    Private Function SaveWeeklyHours(ByRef pGroupID As String) As frmReports
        Directory.CreateDirectory(Path.Combine(_folder, "Reports"))
        File.WriteAllText(Path.Combine(_folder, "Reports", "Hours.rpt"), "")
        GenDeclerations.gs_AgentDir = _folder & "\Agent.mdb"
        Assert.True(GenDeclerations.gf_CreateNewFile())
        If GenDeclerations.ConAG.State <> ConnectionState.Open Then GenDeclerations.ConAG.Open()
        MakeBillingDB()
        GenDeclerations.gs_ReportDir = _folder & "\Reports\"

        Dim lfrm As frmReports = frmReports.DefInstance
        lfrm.Show()
        ' The report chosen in the file list.
        GenDeclerations.fs_ReportWanted = "Hours.rpt"
        lfrm.rbUseBQAccessDB.Checked = True
        lfrm.txtDBName.Text = GenDeclerations.gs_DBDir
        lfrm.chk3.Checked = True
        lfrm.cmbField3.Text = "Client ID"
        lfrm.cmbFrom3.Text = "C1"
        lfrm.cmbTo3.Text = "C9"
        lfrm.chkQueryAutomate.Checked = True
        lfrm.cmbFreq.Text = "Weekly"
        lfrm.cmbProcessOn.Value = New Date(2026, 3, 16)
        lfrm.chkEmail.Checked = True
        lfrm.txtEmailAddresses.Text = "boss@example.com"
        Assert.True(lfrm.fp_SaveGroupAs("Weekly hours", "New"))
        pGroupID = GenDeclerations.gf_ExecuteQueryScalar("SELECT GroupID FROM ReportGroup WHERE GroupName='Weekly hours'", GenDeclerations.ConAG)
        Return lfrm
    End Function

    ' A new report group is saved from the screen (the report's filters in Report, the group's
    ' schedule in AutoRunSettings, the last run one week before the next) and shown again.
    <Fact>
    Public Sub ANewReportGroupIsSavedAndShownAgain()
        Using New DialogCloser()
            Dim ls_Group As String = ""
            Dim lfrm As frmReports = SaveWeeklyHours(ls_Group)

            Dim ls_Where As String = " FROM Report WHERE GroupID=" & ls_Group & " AND QueryReportName='Hours.rpt'"
            Assert.Equal("Client ID", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3Field" & ls_Where, GenDeclerations.ConAG))
            Assert.Equal("BRINOMEX_RANGE^C1", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3From" & ls_Where, GenDeclerations.ConAG))
            Assert.Equal("C9", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3To" & ls_Where, GenDeclerations.ConAG))
            Assert.Equal("2", GenDeclerations.gf_ExecuteQueryScalar("SELECT Frequency FROM AutoRunSettings WHERE QueryID=" & ls_Group, GenDeclerations.ConAG))
            Assert.Equal(New Date(2026, 3, 9), CDate(GenDeclerations.gf_ExecuteQueryScalar("SELECT ProcessOn FROM AutoRunSettings WHERE QueryID=" & ls_Group, GenDeclerations.ConAG)))

            Assert.Equal("Hours.rpt", lfrm.lstRepName.SelectedItem)
            Assert.Equal("C1", lfrm.cmbFrom3.Text)
            Assert.Equal("C9", lfrm.cmbTo3.Text)
            Assert.Equal("Weekly", lfrm.cmbFreq.Text)
            Assert.Equal(New Date(2026, 3, 16), lfrm.cmbProcessOn.Value.Date)
            Assert.Equal("boss@example.com", lfrm.txtEmailAddresses.Text)
            lfrm.Dispose()
        End Using
    End Sub

    ' Reports > View Scheduled Reports opens the scheduler on its scheduling tab, listing the
    ' report files and the saved groups; the main window waits until it is closed.
    <Fact>
    Public Sub TheSchedulerOpensWithTheReportsAndTheSavedGroups()
        Using New DialogCloser()
            Dim ls_Group As String = ""
            SaveWeeklyHours(ls_Group).Dispose()
            Dim lagent As New frmAgent()
            lagent.fp_Reports(True)
            Dim lfrm As frmReports = frmReports.DefInstance
            Assert.True(lfrm.Visible)
            Assert.False(lagent.Enabled)
            Assert.Equal("Report Scheduling and Auto Run Settings", lfrm.ssTab.SelectedTab.Key)
            Assert.Equal(1, lfrm.gridFileList.Rows.Count)
            Assert.Equal("Weekly hours", lfrm.cmbQueryName.Text)
            Assert.Equal("Hours.rpt", lfrm.lstRepName.SelectedItem)
            lfrm.Close()
            lagent.Dispose()
        End Using
    End Sub

    ' A scheduled run prints the report with the saved filters as its selection formula: the
    ' client range, and the chosen client groups as a parameter of their members.
    <Fact>
    Public Sub AScheduledRunPrintsWithTheSavedFilter()
        Using New DialogCloser()
            Dim ls_Group As String = ""
            SaveWeeklyHours(ls_Group).Dispose()
            Using lcn As New OleDb.OleDbConnection(GenDeclerations.gs_ConnectAgent)
                lcn.Open()
                Dim lCmd As New OleDb.OleDbCommand("UPDATE Report SET Q7On = -1, Q7And = -1, Q7Field = ?, Q7From = ? WHERE GroupID = ?", lcn)
                lCmd.Parameters.AddWithValue("@Q7Field", "Client Group")
                lCmd.Parameters.AddWithValue("@Q7From", "BRINOMEX_DISCRETE^KEY")
                lCmd.Parameters.AddWithValue("@GroupID", ls_Group)
                lCmd.ExecuteNonQuery()
            End Using
            Environment.SetEnvironmentVariable("AGENT_PRINT_DIR", Path.Combine(_folder, "print"))
            Dim lagent As New frmAgent()
            lagent.gp_PrintFromTimer(ls_Group, "PR", "Hours.rpt", "Office")
            Dim ls_Printed As String = File.ReadAllText(Directory.GetFiles(Path.Combine(_folder, "print"))(0))
            Assert.Contains("Printer: Office", ls_Printed)
            Assert.Contains("({Client.ClientID} >= 'C1' AND {Client.ClientID} <= 'C9')  AND ({ClientGroup.CGID} IN {?PARAM7})", ls_Printed)
            Assert.Contains("Parameter: PARAM7 = ACME; BIRCH", ls_Printed)
            lagent.Dispose()
        End Using
    End Sub

    ' A scheduled e-mail sends the exported report by SMTP to each recipient, as a PDF beside the
    ' report file; a report saved as .rpc (the group's second report here) keeps its file too.
    <Fact>
    Public Sub AScheduledReportIsEmailedWithTheReportAttached()
        Dim ls_Mailbox As String = Path.Combine(_folder, "mail")
        Dim lsmtp As Process = Nothing
        Dim ls_Port As String = CStr(TestSupport.StartSmtp(ls_Mailbox, lsmtp))
        Try
            AgentAlertDll2015.regDeclarations.gp_WritetoReg("SMTPServer", "127.0.0.1")
            AgentAlertDll2015.regDeclarations.gp_WritetoReg("SMTPPort", ls_Port)
            AgentAlertDll2015.regDeclarations.gp_WritetoReg("EmailFrom", "agent@example.com")
            AgentAlertDll2015.regDeclarations.gp_WritetoReg("Authenticate", "False")
            GenDeclerations.gs_EmailUsing = "SMTP"
            Using New DialogCloser()
                Dim ls_Group As String = ""
                SaveWeeklyHours(ls_Group).Dispose()
                Dim lds As New DataSet
                Dim ldt As DataTable = mdlMain.gf_GetDataTable("SELECT * FROM Report WHERE GroupID=" & ls_Group, GenDeclerations.gs_ConnectAgent)
                ldt.TableName = "Tab_Report"
                File.Copy(Path.Combine(_folder, "Reports", "Hours.rpt"), Path.Combine(_folder, "Reports", "Hours.rpc"))
                ldt.ImportRow(ldt.Rows(0))
                ldt.Rows(1)("QueryReportName") = "Hours.rpc"
                lds.Tables.Add(ldt)
                Repdeclarations.gp_EmailInvoices(lds, "boss@example.com", True, "The weekly hours.")
            End Using
            Assert.True(File.Exists(Path.Combine(_folder, "Reports", "Hours.rpc")))
            Dim ls_Mail As String = File.ReadAllText(Directory.GetFiles(Path.Combine(ls_Mailbox, "new"))(0))
            Assert.Contains("To: boss@example.com", ls_Mail)
            Assert.Contains("Hours.pdf", ls_Mail)
            Assert.Equal(2, Directory.GetFiles(Path.Combine(ls_Mailbox, "new")).Count(Function(f) File.ReadAllText(f).Contains("Hours.pdf")))
        Finally
            If Not lsmtp.HasExited Then lsmtp.Kill()
            lsmtp.WaitForExit()
        End Try
    End Sub

    ' A scheduled run reads its recipients (employee groups, titles) from the billing database.
    <Fact>
    Public Sub ScheduledRecipientsComeFromTheBillingDatabase()
        MakeBillingDB()
        Using New DialogCloser()
            Dim lagent As New frmAgent()
            Assert.Equal({"alice.adams@example.com", "brian.baker@example.com"}, Sorted(lagent.ff_groupEmailAddresses("MGMT")))
            Assert.Equal({"brian.baker@example.com", "carol.clark@example.com", "frank.fisher@example.com"}, Sorted(lagent.ff_titleEmpAddresses("Engineer, Principal")))
            lagent.Dispose()
        End Using

    End Sub

    ' A filter's pick list on a report database that is a SQL Server catalog takes the SQL Server
    ' form of its query (CASE where the Jet form has IIF).
    <Fact>
    Public Sub APickListOnASqlServerCatalogTakesItsCaseForm()
        MakeBillingDB()
        Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Path.Combine(_folder, "sql"))
        Try
            Dim ls_SQL As String = Repdeclarations.fp_SetSQL(mdlGCustomLabels.gs_ActivityCode_CusLabels(0) & " Billable", "1", "SQL")(0)
            Assert.StartsWith("SELECT DISTINCT CASE", ls_SQL)
            Dim ldt As DataTable = mdlMain.gf_GetDataTable(ls_SQL, "Provider=SQLOLEDB;Data Source=(local);Initial Catalog=Sample;Integrated Security = SSPI;")
            Assert.Contains("Yes (Billable Activities Only)", ldt.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        Finally
            Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AReportFileIsFoundInTheReportsFolderOrItsSubfolders()
        Directory.CreateDirectory(Path.Combine(_folder, "Billing"))
        File.WriteAllText(Path.Combine(_folder, "Billing", "Invoice.rpt"), "")
        Assert.Equal(Path.Combine(_folder, "Billing", "Invoice.rpt"), Repdeclarations.gf_GetCorrectPath(_folder, "\Invoice.rpt"))
        Assert.Equal("", Repdeclarations.gf_GetCorrectPath(_folder, "\Missing.rpt"))
    End Sub

    ' Database Options: another billing database (Access) applied to the chosen group's report is
    ' saved in its Report row (DBName, IsBQDB 1) and the report's saved filter values are cleared;
    ' then the same file applied as a plain Access database.
    <Fact>
    Public Sub AnAccessDatabaseAppliedToAGroupIsSavedForItsReport()
        Using New DialogCloser()
            Dim ls_Group As String = ""
            Dim lfrm As frmReports = SaveWeeklyHours(ls_Group)
            Dim ls_Other As String = TestSupport.MakeBillingDB(Path.Combine(_folder, "other"))
            lfrm.ssTab.Tabs("Database Options").Selected = True
            lfrm.txtDBName.Text = ls_Other
            lfrm.ApplyAccess.PerformClick()
            Dim ldt As DataTable = mdlMain.gf_GetDataTable("SELECT DBName, IsBQDB, Q3From FROM Report WHERE GroupID=" & ls_Group, GenDeclerations.gs_ConnectAgent)
            Assert.Equal(ls_Other, CStr(ldt.Rows(0)("DBName")))
            Assert.Equal(1, CInt(ldt.Rows(0)("IsBQDB")))
            Assert.Equal("", CStr(ldt.Rows(0)("Q3From")))

            ' The plain Access option (a database not of the billing application) is saved as
            ' Access too, IsBQDB 0.
            lfrm.rbUseAccessDB.Checked = True
            lfrm.ApplyAccess.PerformClick()
            ldt = mdlMain.gf_GetDataTable("SELECT DBName, IsBQDB FROM Report", GenDeclerations.gs_ConnectAgent)
            Assert.Equal(ls_Other, CStr(ldt.Rows(0)("DBName")))
            Assert.Equal(0, CInt(ldt.Rows(0)("IsBQDB")))
        End Using
    End Sub

    ' Remove Report takes one report out of a group with its saved parameter values; the group's
    ' other report keeps its own. Message boxes are answered Yes or closed.
    <Fact>
    Public Sub RemovingAReportKeepsTheOtherReportsSavedParameters()
        Dim lanswer As Timer = TestSupport.AnswerYes()
        Try
            Dim ls_Group As String = ""
            Dim lfrm As frmReports = SaveWeeklyHours(ls_Group)
            File.WriteAllText(Path.Combine(_folder, "Reports", "Invoice.rpt"), "")
            GenDeclerations.fs_ReportWanted = "Invoice.rpt"
            lfrm.fp_AddReportToGroup("Weekly hours")
            ' A saved parameter value for each report of the group.
            Dim ls_Kept As String = ""
            Using lcn As New OleDb.OleDbConnection(GenDeclerations.gs_ConnectAgent)
                lcn.Open()
                For Each lrow As DataRow In mdlMain.gf_GetDataTable("SELECT QueryID, QueryReportName FROM Report", GenDeclerations.gs_ConnectAgent).Rows
                    Dim lCmd As New OleDb.OleDbCommand("INSERT INTO AGSTable (ParamName, ParamValue) VALUES (?, ?)", lcn)
                    lCmd.Parameters.AddWithValue("@ParamName", lrow("QueryID") & "_0")
                    lCmd.Parameters.AddWithValue("@ParamValue", "Week" & Chr(254) & "12")
                    lCmd.ExecuteNonQuery()
                    If CStr(lrow("QueryReportName")) = "Invoice.rpt" Then ls_Kept = lrow("QueryID") & "_0"
                Next
            End Using
            lfrm.lstRepName.SelectedItem = "Hours.rpt"
            ClickTool(lfrm, "kRemoveReport")
            Assert.Equal({"Invoice.rpt"}, lfrm.lstRepName.Items.Cast(Of String)())
            Assert.Equal(ls_Kept, GenDeclerations.gf_ExecuteQueryScalar("SELECT ParamName FROM AGSTable", GenDeclerations.ConAG))
        Finally
            lanswer.Dispose()
        End Try
    End Sub

    ' The search box of the scheduler's toolbar finds a report file in the file list.
    <Fact>
    Public Sub TheSearchBoxFindsAReportFile()
        Directory.CreateDirectory(Path.Combine(_folder, "Reports"))
        File.WriteAllText(Path.Combine(_folder, "Reports", "Invoice.rpt"), "")
        Using New DialogCloser()
            Dim ls_Group As String = ""
            Dim lfrm As frmReports = SaveWeeklyHours(ls_Group)
            lfrm.gridFileList.ActiveRow = lfrm.gridFileList.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().First(Function(r) r.Cells(0).Text = "Hours.rpt")
            CType(lfrm.TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "Invoice"
            ClickTool(lfrm, "kSearch")
            Assert.Equal("Invoice.rpt", lfrm.gridFileList.ActiveRow.Cells(0).Text)
        End Using
    End Sub

    ' Preview shows the report in the viewer window with the screen's filter as its selection formula.
    <Fact>
    Public Sub PreviewShowsTheReportWithTheScreensFilter()
        Using New DialogCloser()
            Dim ls_Group As String = ""
            Dim lfrm As frmReports = SaveWeeklyHours(ls_Group)
            ClickTool(lfrm, "kPreview")
            Dim lviewer As CrystalDecisions.Windows.Forms.CrystalReportViewer = Nothing
            Dim ld_Until As Date = Now.AddSeconds(20)
            Do Until (lviewer IsNot Nothing AndAlso lviewer.Controls(0).Text <> "") OrElse Now > ld_Until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
                Dim lchild As Child = Application.OpenForms.OfType(Of Child)().FirstOrDefault()
                If lchild IsNot Nothing Then lviewer = lchild.CrystalReportViewer1
            Loop
            Assert.Contains("Hours.rpt", lviewer.Controls(0).Text)
            Assert.Contains("({Client.ClientID} >= 'C1' AND {Client.ClientID} <= 'C9')", lviewer.Controls(0).Text)
        End Using
    End Sub

    Private Shared Sub ClickTool(ByVal pForm As frmReports, ByVal pKey As String)
        Dim lHandler As Reflection.MethodInfo = GetType(frmReports).GetMethod("TB_ToolClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        lHandler.Invoke(pForm, New Object() {pForm.TB, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(pForm.TB.Tools(pKey))})
    End Sub

    Private Shared Function Sorted(ByVal pList As String) As String()
        Return pList.Split(","c).OrderBy(Function(s) s).ToArray()
    End Function

    ' A filter field picked in the scheduler after the start fills its From and To lists from the
    ' billing database the start named.
    <Fact>
    Public Sub AFilterFieldPickFillsItsListsAfterTheStart()
        Using New DialogCloser()
            GenDeclerations.gs_AgentDir = _folder & "\Agent.mdb"
            Assert.True(GenDeclerations.gf_CreateNewFile())
            MakeBillingDB()
            Dim lfrm As frmReports = frmReports.DefInstance
            lfrm.Show()
            lfrm.cmbField4.DroppedDown = True
            lfrm.cmbField4.Text = "Client ID"
            lfrm.cmbField4.DroppedDown = False
            Assert.Contains("ACME", CType(lfrm.cmbTo4.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
        End Using
    End Sub


    ' Reports > Report Scheduling: the scheduler opens, before any report is chosen, with no error box.
    <Fact>
    Public Sub TheSchedulerOpensWithNoErrorBox()
        GenDeclerations.gs_AgentDir = _folder & "\Agent.mdb"
        Assert.True(GenDeclerations.gf_CreateNewFile())
        MakeBillingDB()
        Directory.CreateDirectory(Path.Combine(_folder, "Reports"))
        GenDeclerations.gs_ReportDir = _folder & "\Reports\"
        Using lcloser As New DialogCloser()
            Dim lagent As New frmAgent()
            lagent.fp_Reports(False)
            Assert.True(frmReports.DefInstance.Visible)
            Assert.Equal("", String.Join(" | ", lcloser.Texts))
            lagent.Dispose()
        End Using
    End Sub

End Class
