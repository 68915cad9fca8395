' The alert library's jobs, driven as Agent2015 drives them (frmAgent.AppSettings.vb cmdAlertUI_Click and
' fp_SendAlterts): the shared settings on clsBQAlert, then ShowUI or SendAlerts. The billing
' database is a small SQLite file made here; mail goes to a local SMTP server (python3-aiosmtpd).
Imports System.Data.OleDb
Imports System.IO
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports AgentAlertDll2015
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Xunit

Public Class AlertTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "alerttests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _alertDB As String = Path.Combine(_folder, "AlertDB.mdb")
    Private ReadOnly _savedPort As String = regDeclarations.gf_GetRegSetting("SMTPPort", "")
    Private _smtp As Process

    Public Sub New()
        Directory.CreateDirectory(_folder)
        Dim billing As String = Path.Combine(_folder, "Billing.mdb")
        File.WriteAllBytes(billing, New Byte() {})
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & billing)
            cn.Open()
            For Each sql As String In New String() {
                "CREATE TABLE Employee (EmployeeID TEXT(15), EmpLName TEXT(50), EmpFName TEXT(50), EmpEmail TEXT(100), EmpManager TEXT(15), Status TEXT(20), IsSub YESNO)",
                "CREATE TABLE EmployeeGroup (EGID TEXT(15), EGName TEXT(50), IsVendorGroup YESNO)",
                "CREATE TABLE EmployeeGroupDetail (EGID TEXT(15), EmployeeID TEXT(15))",
                "CREATE TABLE Client (ClientID TEXT(15), ClientCompany TEXT(100), ClientEmail TEXT(100), Status TEXT(20))",
                "CREATE TABLE ClientGroup (CGID TEXT(15), CGName TEXT(50))",
                "CREATE TABLE ClientGroupDetail (CGID TEXT(15), ClientID TEXT(15))",
                "CREATE TABLE Project (ProjectID TEXT(30), ProjectName TEXT(100), ProjectStatus TEXT(20), ClientID TEXT(15), EmployeeID TEXT(15))",
                "CREATE TABLE TimeEntry (EmployeeID TEXT(15), ProjectID TEXT(30), ActivityID TEXT(30), TEDate DATETIME, AHours DOUBLE, ApprovalStatus SMALLINT, TEBill YESNO, TEBillStatus TEXT(1))",
                "INSERT INTO Employee VALUES ('EMP01', 'Adams', 'Alice', 'alice@example.com', 'EMP02', 'Active', 0)",
                "INSERT INTO Employee VALUES ('EMP02', 'Baker', 'Brian', 'brian@example.com', NULL, 'Active', 0)",
                "INSERT INTO EmployeeGroup VALUES ('MGMT', 'Management', 0)",
                "INSERT INTO EmployeeGroupDetail VALUES ('MGMT', 'EMP02')",
                "INSERT INTO Client VALUES ('ACME', 'Acme', 'acme@example.com', 'Active')",
                "INSERT INTO Project VALUES ('ACME-01', 'Acme Website', 'Active', 'ACME', 'EMP02')",
                "INSERT INTO TimeEntry VALUES ('EMP01', 'ACME-01', 'WAITING', #12/01/2026#, 8, 1, -1, NULL)",
                "INSERT INTO TimeEntry VALUES ('EMP01', 'ACME-01', 'APPROVED', #12/02/2026#, 8, 2, -1, NULL)",
                "INSERT INTO TimeEntry VALUES ('EMP01', 'ACME-01', 'SHORT', #12/03/2026#, 0.5, 1, -1, NULL)"}
                Call New OleDbCommand(sql, cn).ExecuteNonQuery()
            Next
        End Using
        ' As frmAgent.AppSettings.vb sets them; the port comes from the registry value SMTPPort.
        clsBQAlert.pDataProvider = "JET"
        clsBQAlert.pConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & billing & ";Jet OLEDB:Database Password="
        clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _alertDB & ";Jet OLEDB:Database Password='<ALERT_DB_PASSWORD>'"
        clsBQAlert.pUseForEmail = "SMTP"
        clsBQAlert.pSMTPServer = "127.0.0.1"
        clsBQAlert.pSMTPFromEmailAddress = "agent@example.com"
        ' The alert types are loaded into a new alert database only when their XML is newer than
        ' the last load an earlier test noted.
        regDeclarations.gf_SaveRegSetting("AL2015", "GENERAL", "XMLLastUpdated", "01/01/2009")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _smtp IsNot Nothing Then
            _smtp.Kill()
            _smtp.WaitForExit()
        End If
        regDeclarations.gp_WritetoReg("SMTPPort", _savedPort)
        Directory.Delete(_folder, True)
    End Sub

    ' Opens the alert window as cmdAlertUI_Click does and closes it (and any message box) once
    ' shown. The window loads the alert types from AlertBaseTable.xml in the program folder;
    ' under the test host that is the host's folder, so a second window loads them from the
    ' test's folder, through the window's own routine.
    Private Sub OpenAlertWindow()
        Dim closer As New Timer With {.Interval = 500}
        AddHandler closer.Tick, Sub()
                                    Dim open As New List(Of Form)
                                    For Each f As Form In Application.OpenForms
                                        open.Add(f)
                                    Next
                                    For Each f As Form In open
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        Dim alert As New clsBQAlert
        alert.ShowUI()
        closer.Stop()
        Using window As New frmAgentAlert
            window.Show()
            regDeclarations.AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
            window.fp_UpdateAlertBaseTable()
            window.Close()
        End Using
    End Sub

    Private Function AlertRows(ByVal sql As String) As DataTable
        Dim table As New DataTable
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _alertDB)
            Call New OleDbDataAdapter(sql, cn).Fill(table)
        End Using
        Return table
    End Function

    ' Starts the local SMTP server on a free port and returns its mail folder.
    Private Function StartSmtp() As String
        Dim mail As String = Path.Combine(_folder, "mail")
        For Each sub_ As String In New String() {"tmp", "new", "cur"}
            Directory.CreateDirectory(Path.Combine(mail, sub_))
        Next
        Dim port As Integer = TestSupport.StartSmtp(mail, _smtp)
        regDeclarations.gp_WritetoReg("SMTPPort", port)
        Return mail
    End Function

    ' Alerts > Set Alerts of a fresh build, as the main window runs it: the alert database ships in
    ' the Agent program's output folder, so the alert window opens at once, without asking for a file.
    <Fact>
    Public Sub SetAlertsOfAFreshBuildOpensTheAlertWindowWithoutAPrompt()
        regDeclarations.AppPath = Path.Combine(RepoRoot(), "Agent2015", "bin", Path.GetFileName(AppContext.BaseDirectory.TrimEnd("/"c)))
        Agent2015.GenDeclerations.gs_ConnectString = clsBQAlert.pConnectString
        Using lCloser As New DialogCloser(), lAgent As New Agent2015.frmAgent()
            GetType(Agent2015.frmAgent).GetMethod("TB_ToolClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lAgent,
                New Object() {lAgent.TB, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(lAgent.TB.Tools("mnuAlert"))})
            Assert.Equal(New Type() {GetType(frmAgentAlert)}, lCloser.Types.ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub SendAlertsMailsTheSelectedRecordsToTheRecipientsAtMostMaxMessagesADay()
        OpenAlertWindow()
        Dim mail As String = StartSmtp()
        ' The row the alert window saves: time entries waiting for approval with at least 1 hour,
        ' to the other addresses and the employee group MGMT, at most once a day.
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _alertDB)
            cn.Open()
            Dim cmd As New OleDbCommand("INSERT INTO AlertDetails (AlertName, AlertID, CompFieldOperator, CompValue, HasEmailAddressAlert, " &
                                        "HasEGAlert, EGID, HasOtherEmailAlert, OtherEmailAddresses, EmailSubject, EmailMessageBody, HasOnScreenAlert, " &
                                        "DateOn, FilterOn1, FilterOn2, FilterOn3, FilterOn4, MaxMessages, Active, LastAlertSentOn, SendCount, IgnoreLastScanDate) " &
                                        "VALUES ('Waiting time', 4, '>=', '1', 1, 1, 'MGMT', 1, 'boss@example.com; pm@example.com', 'Time waiting', 'Please approve:', 0, " &
                                        "0, 0, 0, 0, 0, 1, 1, ?, 0, 1)", cn)
            cmd.Parameters.AddWithValue("@LastAlertSentOn", Today.AddDays(-1))
            cmd.ExecuteNonQuery()
        End Using

        clsBQAlert.SendAlerts("")

        Dim messages() As String = Directory.GetFiles(Path.Combine(mail, "new"))
        Dim recipients As New List(Of String)
        For Each file_ As String In messages
            Dim text As String = File.ReadAllText(file_)
            Assert.Contains("Subject: Time waiting", text)
            Assert.Contains("Please approve:", text)
            Assert.Contains("WAITING", text)
            Assert.DoesNotContain("APPROVED", text)
            Assert.DoesNotContain("SHORT", text)
            recipients.Add(text.Substring(text.IndexOf("X-RcptTo: ") + 10).Split(ChrW(10))(0).Trim())
        Next
        recipients.Sort()
        Assert.Equal(New String() {"boss@example.com", "brian@example.com", "pm@example.com"}, recipients.ToArray())
        Dim sent As DataRow = AlertRows("SELECT SendCount, LastAlertSentOn FROM AlertDetails").Rows(0)
        Assert.Equal(1, CInt(sent("SendCount")))
        Assert.Equal(Today, CDate(sent("LastAlertSentOn")))

        ' Once today is the limit: a second run sends nothing.
        clsBQAlert.SendAlerts("")
        Assert.Equal(3, Directory.GetFiles(Path.Combine(mail, "new")).Length)
    End Sub

    ' Clicks a tool of the alert window's toolbar or menu.
    Private Shared Sub ClickTool(ByVal window As Form, ByVal key As String)
        Dim controls As New List(Of Control) From {window}
        Dim i As Integer = 0
        Do While i < controls.Count
            controls.AddRange(controls(i).Controls.Cast(Of Control)())
            i += 1
        Loop
        controls.OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)()).First(Function(item) item.Name = key).PerformClick()
    End Sub

    ' Fills a bound box of the alert window as the user does: the value reaches the alert's row
    ' when the box is left.
    Private Shared Sub Enter(ByVal window As Form, ByVal name As String, ByVal member As String, ByVal value As Object)
        Dim box As Control = window.Controls.Find(name, True)(0)
        CallByName(box, member, CallType.Let, value)
        box.DataBindings(0).WriteValue()
    End Sub

    ' Alerts with a date range (set on the Refine tab once the new alert is saved), where dates
    ' are written in the invariant culture (a machine without a locale): the window closes and
    ' opens again showing them; deleting the first leaves the second, in AlertDB.mdb too. Message
    ' boxes are answered Yes or closed.
    <Fact>
    Public Sub AlertsWithADateRangeAreSavedReopenedAndDeleted()
        OpenAlertWindow()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim answer As Timer = TestSupport.AnswerYes()
        Try
            Using window As New frmAgentAlert
                window.Show()
                For Each name As String In New String() {"First", "Second"}
                    ClickTool(window, "kNew")
                    Enter(window, "cmbAlertType", "Value", 4)
                    Enter(window, "txtAlertName", "Text", name)
                    Enter(window, "txtValue", "Text", "1")
                    Enter(window, "txtMaxNoAlerts", "Text", "5")
                    ClickTool(window, "kSave")
                Next
                Dim grid As UltraGrid = CType(window.Controls.Find("gdViewAlerts", True)(0), UltraGrid)
                For Each row As UltraGridRow In grid.Rows
                    grid.ActiveRow = row
                    CType(window.Controls.Find("UTabMain", True)(0), UltraTabControl).Tabs("RefineanAlert").Selected = True
                    Enter(window, "chkDateOn", "Checked", True)
                    Enter(window, "cmbDateFrom", "Value", New Date(2026, 12, 1))
                    Enter(window, "cmbDateTo", "Value", New Date(2026, 12, 7))
                    ClickTool(window, "kSave")
                Next
                ClickTool(window, "kClose")
            End Using
            Assert.Equal(2, AlertRows("SELECT * FROM AlertDetails WHERE DateOn <> 0 AND DateTo IS NOT NULL").Rows.Count)
            Using window As New frmAgentAlert
                window.Show()
                Assert.Equal("First", window.Controls.Find("txtAlertName", True)(0).Text)
                Assert.Equal(New Date(2026, 12, 7), CType(window.Controls.Find("cmbDateTo", True)(0), DateTimePicker).Value)
                ClickTool(window, "kDelete")
                ClickTool(window, "kClose")
            End Using
        Finally
            answer.Dispose()
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("Second", AlertRows("SELECT AlertName FROM AlertDetails").Rows.Cast(Of DataRow)().Single()(0))

        ' A save that fails (the alert database was moved away) is reported, not dropped in silence.
        ' Closing the window closes the alert library's shared connection to the moved file.
        Using closer As New DialogCloser()
            Using window As New frmAgentAlert
                window.Show()
                File.Move(_alertDB, _alertDB & ".moved")
                Enter(window, "txtAlertName", "Text", "Third")
                ClickTool(window, "kSave")
                ClickTool(window, "kClose")
            End Using
            Assert.Contains(closer.Texts, Function(text) text.Contains("could not be saved"))
        End Using
    End Sub

End Class
