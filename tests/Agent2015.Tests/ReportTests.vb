Imports System.Diagnostics
Imports System.IO
Imports Xunit
Imports Agent2015

' The program keeps its state in globals (connections, folders, labels), so tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Rules of the report scheduler (issue 10): what a saved schedule means and which selection
''' formula a saved group filter gives.
''' </summary>
Public Class ReportTests

    ''' <summary>An empty sample report file: to the report stand-in a report is its name.</summary>
    Private Shared ReadOnly SampleReport As String = Path.Combine(RepoRoot(), "tests", "data", "Reports", "Hours.rpt")

    Private Shared Function RepoRoot() As String
        Dim ls_Dir As String = AppContext.BaseDirectory
        Do Until Directory.Exists(Path.Combine(ls_Dir, "stubs", "billing"))
            ls_Dir = Path.GetDirectoryName(ls_Dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return ls_Dir
    End Function

    <Theory>
    <InlineData("Daily", "2026-03-10", "2026-03-09")>
    <InlineData("Weekly", "2026-03-10", "2026-03-03")>
    <InlineData("Half-Month", "2026-03-20", "2026-03-05")>
    <InlineData("Quarterly", "2026-06-15", "2026-03-15")>
    <InlineData("Never", "2026-03-10", "2026-03-10")>
    Public Sub TheScheduleKeepsTheLastRunOnePeriodBeforeTheNextRunShown(ByVal freq As String, ByVal nextRun As String, ByVal lastRun As String)
        Assert.Equal(CDate(lastRun), frmReports.ff_LastRunFromNextRun(freq, CDate(nextRun)))
        Assert.Equal(CDate(nextRun), frmReports.ff_NextRunFromLastRun(freq, CDate(lastRun)))
    End Sub

    <Fact>
    Public Sub FrequenciesAreStoredAsTheirCodes()
        Assert.Equal("1", frmReports.ff_FrequencyCode("Daily"))
        Assert.Equal("7", frmReports.ff_FrequencyCode("quarterly"))
        Assert.Equal("9", frmReports.ff_FrequencyCode("Never"))
        Assert.Equal("9", frmReports.ff_FrequencyCode(""))
    End Sub

    <Fact>
    Public Sub AnEmptySavedYesNoEqualsAnUncheckedBox()
        Assert.True(frmReports.ff_SameValue(DBNull.Value, "False"))
        Assert.True(frmReports.ff_SameValue("-1", "True"))
        Assert.True(frmReports.ff_SameValue("3/5/2026", New Date(2026, 3, 5).ToString()))
        Assert.False(frmReports.ff_SameValue("Client A", "Client B"))
    End Sub

    Private Shared Function SavedRow(ByVal field As String, ByVal fromValue As String, ByVal toValue As String, ByVal andFlag As Boolean) As DataRow
        Dim t As New DataTable("Report")
        t.Columns.Add("Q7Field")
        t.Columns.Add("Q7From")
        t.Columns.Add("Q7To")
        t.Columns.Add("Q7And", GetType(Boolean))
        Return t.Rows.Add(field, fromValue, toValue, andFlag)
    End Function

    <Fact>
    Public Sub ASavedDiscreteGroupFilterBecomesAParameterFilter()
        mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"
        Dim row As DataRow = SavedRow("{ClientGroup.CGID}", "BRINOMEX_DISCRETE^West.|East", "", True)

        Dim first As String = Repdeclarations.ff_CheckFilterStringTimer_GROUP(row, 7, 0, "Discrete", SampleReport)
        Dim later As String = Repdeclarations.ff_CheckFilterStringTimer_GROUP(row, 7, -1, "Discrete", SampleReport)

        Assert.StartsWith("(", first)
        Assert.EndsWith(" IN {?PARAM7})", first)
        Assert.Equal(" AND " & first, later)
    End Sub

    <Fact>
    Public Sub AGroupFilterWithoutValuesOrWithAnOpenRangeGivesNothing()
        mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"
        Assert.Equal("", Repdeclarations.ff_CheckFilterStringTimer_GROUP(SavedRow("{ClientGroup.CGID}", "BRINOMEX_DISCRETE^", "", True), 7, -1, "Discrete", SampleReport))
        Assert.Equal("", Repdeclarations.ff_CheckFilterStringTimer_GROUP(SavedRow("{ClientGroup.CGID}", "BRINOMEX_RANGE^A1", "", True), 7, -1, "Range", SampleReport))
        Assert.Equal("", Repdeclarations.ff_CheckFilterStringTimer_GROUP(SavedRow("", "BRINOMEX_DISCRETE^West", "", True), 7, -1, "Discrete", SampleReport))
    End Sub

    <Fact>
    Public Sub ASavedOrGroupFilterIsJoinedWithOr()
        mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"
        Dim row As DataRow = SavedRow("{ClientGroup.CGID}", "BRINOMEX_RANGE^A1", "A3", False)
        Assert.StartsWith(" OR (", Repdeclarations.ff_CheckFilterStringTimer_GROUP(row, 7, -1, "Range", SampleReport))
    End Sub

    <Fact>
    Public Sub AReportFileIsFoundInTheReportsFolderOrItsSubfolders()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "agent-reports-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "Billing"))
        File.WriteAllText(Path.Combine(dir, "Billing", "Invoice.rpt"), "")
        Try
            Assert.Equal(Path.Combine(dir, "Billing", "Invoice.rpt"), Repdeclarations.gf_GetCorrectPath(dir, "\Invoice.rpt"))
            Assert.Equal("", Repdeclarations.gf_GetCorrectPath(dir, "\Missing.rpt"))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' The report scheduler, run through its own code: a new report group is saved from the screen
    ' (its report's filters in Report, the group's schedule in AutoRunSettings) and, opened again,
    ' shows the same filters and schedule.
    <Fact>
    Public Sub ANewReportGroupIsSavedAndShownAgain()
        Dim ls_Folder As String = Path.Combine(Path.GetTempPath(), "reporttests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(ls_Folder, "Reports"))
        File.WriteAllText(Path.Combine(ls_Folder, "Reports", "Hours.rpt"), "")
        Try
            GenDeclerations.gs_AgentDir = ls_Folder & "\Agent.mdb"
            Assert.True(GenDeclerations.gf_CreateNewFile())
            If GenDeclerations.ConAG.State <> ConnectionState.Open Then GenDeclerations.ConAG.Open()
            Dim ls_Bill As String = MakeBillingDB(ls_Folder)
            GenDeclerations.gs_DataProvider = "JET"
            GenDeclerations.gs_DBDir = ls_Bill
            GenDeclerations.gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Bill & ";Jet OLEDB:Database Password="
            GenDeclerations.cnGlobal.ConnectionString = GenDeclerations.gs_ConnectString
            GenDeclerations.gs_ReportDir = ls_Folder & "\Reports\"
            mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"

            Using New MessageBoxCloser()
                Dim lfrm As New frmReports()
                lfrm.Show()
                ' The report chosen in the file list.
                GenDeclerations.fs_ReportWanted = "Hours.rpt"
                lfrm.rbUseBQAccessDB.Checked = True
                lfrm.txtDBName.Text = ls_Bill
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

                Dim ls_Where As String = " FROM Report WHERE QueryName='Weekly hours' AND QueryReportName='Hours.rpt'"
                Assert.Equal("Client ID", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3Field" & ls_Where, GenDeclerations.ConAG))
                Assert.Equal("BRINOMEX_RANGE^C1", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3From" & ls_Where, GenDeclerations.ConAG))
                Assert.Equal("C9", GenDeclerations.gf_ExecuteQueryScalar("SELECT Q3To" & ls_Where, GenDeclerations.ConAG))
                Dim ls_Group As String = GenDeclerations.gf_ExecuteQueryScalar("SELECT GroupID" & ls_Where, GenDeclerations.ConAG)
                Assert.Equal("2", GenDeclerations.gf_ExecuteQueryScalar("SELECT Frequency FROM AutoRunSettings WHERE QueryID=" & ls_Group, GenDeclerations.ConAG))
                Assert.Equal(New Date(2026, 3, 9), CDate(GenDeclerations.gf_ExecuteQueryScalar("SELECT ProcessOn FROM AutoRunSettings WHERE QueryID=" & ls_Group, GenDeclerations.ConAG)))

                ' Opening the group again shows what was saved.
                Assert.Equal("Hours.rpt", lfrm.lstRepName.SelectedItem)
                Assert.Equal("C1", lfrm.cmbFrom3.Text)
                Assert.Equal("C9", lfrm.cmbTo3.Text)
                Assert.Equal("Weekly", lfrm.cmbFreq.Text)
                Assert.Equal(New Date(2026, 3, 16), lfrm.cmbProcessOn.Value.Date)
                Assert.Equal("boss@example.com", lfrm.txtEmailAddresses.Text)
                lfrm.Dispose()

                ' A scheduled run prints the report with the saved filter as its selection formula.
                Environment.SetEnvironmentVariable("AGENT_PRINT_DIR", Path.Combine(ls_Folder, "print"))
                Dim lagent As New frmAgent()
                lagent.gp_PrintFromTimer(ls_Group, "PR", "Hours.rpt", "Office")
                Dim ls_Printed As String = File.ReadAllText(Directory.GetFiles(Path.Combine(ls_Folder, "print"))(0))
                Assert.Contains("({Client.ClientID} >= 'C1' AND {Client.ClientID} <= 'C9')", ls_Printed)
                lagent.Dispose()
            End Using
        Finally
            If GenDeclerations.ConAG.State <> ConnectionState.Closed Then GenDeclerations.ConAG.Close()
            If GenDeclerations.cnGlobal.State <> ConnectionState.Closed Then GenDeclerations.cnGlobal.Close()
            Directory.Delete(ls_Folder, True)
        End Try
    End Sub

    ' A scheduled run reads its recipients (employee groups, titles) and the members of its group
    ' filters (a chosen group, a range of groups) from the billing database.
    <Fact>
    Public Sub ScheduledRecipientsAndGroupMembersComeFromTheBillingDatabase()
        Dim ls_Folder As String = Path.Combine(Path.GetTempPath(), "reporttests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(ls_Folder)
        Try
            Dim ls_Bill As String = MakeBillingDB(ls_Folder)
            Dim ls_Connect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Bill & ";Jet OLEDB:Database Password="
            GenDeclerations.cnGlobal.ConnectionString = ls_Connect
            Repdeclarations.ls_ConnectStringForReports = ls_Connect
            mdlGCustomLabels.gs_Client_CusLabels(0) = "Client"

            Using New MessageBoxCloser()
                Dim lfrm As New frmAgent()
                Assert.Equal({"alice.adams@example.com", "brian.baker@example.com"}, Sorted(lfrm.ff_groupEmailAddresses("MGMT")))
                Assert.Equal({"brian.baker@example.com", "carol.clark@example.com", "frank.fisher@example.com"}, Sorted(lfrm.ff_titleEmpAddresses("Engineer, Principal")))
                lfrm.Dispose()
            End Using

            Dim lds As New DataSet
            Repdeclarations.fp_MakeGroupDiscreteDataTableTimer(SavedRow("{ClientGroup.CGID}", "BRINOMEX_DISCRETE^KEY", "", True), "Discrete", 7, lds)
            Assert.Equal({"ACME", "BIRCH"}, lds.Tables("_SelectItem10").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).OrderBy(Function(s) s).ToArray())
            Assert.Equal(7, CInt(lds.Tables("_SelectItem10").Rows(0)("ComboOrder")))

            Repdeclarations.fp_MakeGroupDiscreteDataTableTimer(SavedRow("{ClientGroup.CGID}", "BRINOMEX_RANGE^KEY", "LOCAL", True), "Range", 7, lds)
            Assert.Equal(4, lds.Tables("_SelectItem10").Rows.Count)
        Finally
            If GenDeclerations.cnGlobal.State <> ConnectionState.Closed Then GenDeclerations.cnGlobal.Close()
            Directory.Delete(ls_Folder, True)
        End Try
    End Sub

    Private Shared Function Sorted(ByVal pList As String) As String()
        Return pList.Split(","c).OrderBy(Function(s) s).ToArray()
    End Function

    ''' <summary>The billing database stand-in, made in pFolder; its path.</summary>
    Private Shared Function MakeBillingDB(ByVal pFolder As String) As String
        Dim ls_Bill As String = Path.Combine(pFolder, "bill")
        Dim lpsi As New ProcessStartInfo("/bin/sh", """" & Path.Combine(RepoRoot(), "stubs", "billing", "make-billing-db.sh") & """ """ & ls_Bill & """") With {.UseShellExecute = False}
        lpsi.EnvironmentVariables("AGENT_SQLSERVER_DIR") = Path.Combine(pFolder, "sql")
        Process.Start(lpsi).WaitForExit()
        Return Path.Combine(ls_Bill, "Sample.mdb")
    End Function

    ''' <summary>Closes the message boxes the code shows while it is in use (they would wait for a user).</summary>
    Private Class MessageBoxCloser
        Implements IDisposable
        Private ReadOnly _timer As New System.Windows.Forms.Timer With {.Interval = 200}

        Public Sub New()
            AddHandler _timer.Tick, AddressOf CloseBoxes
            _timer.Start()
        End Sub

        Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
            For Each lForm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form)().ToList()
                If lForm.Modal Then lForm.Close()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Dispose()
        End Sub
    End Class

End Class
