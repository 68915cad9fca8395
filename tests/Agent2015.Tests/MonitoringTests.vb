' The main window's jobs (time-card and expense-log rules, the check, the reminders, employee hours,
' settings, login and licensing), run through the program's own code behind the login, against the
' billing database stand-in, an Agent database made by the program, the registry and a local SMTP
' server. Message boxes and dialogs the code opens are closed unanswered and their titles kept.
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports Xunit
Imports Agent2015
Imports AgentAlertDll2015

Public Class MonitoringTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "monitoringtests-" & Guid.NewGuid().ToString("N"))
    Private _smtp As Process
    Private ReadOnly _form As frmAgent
    Private ReadOnly _closer As New DialogCloser()
    ' The program's settings as they were before the test (put back afterwards).
    Private ReadOnly _registry As New List(Of Tuple(Of Microsoft.Win32.RegistryKey, String, String, Object))

    ''' <summary>
    ''' What a login leaves: the billing database as the company, a new Agent database, the user;
    ''' then the main window as the program opens it (its login dialog, opened from the menu's
    ''' path, is closed unanswered), with its timer stopped.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_folder)
        For Each lRoot In RegistryRoots()
            SaveRegistry(lRoot.Item1, lRoot.Item2)
        Next
        Dim ls_Bill As String = MakeBillingDB(_folder)
        GenDeclerations.gs_DataProvider = "JET"
        GenDeclerations.gs_DBDir = ls_Bill
        GenDeclerations.gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Bill & ";Jet OLEDB:Database Password="
        GenDeclerations.gs_AgentDir = _folder & "\Agent.mdb"
        Assert.True(GenDeclerations.gf_CreateNewFile())
        GenDeclerations.gp_cnGlobal(True, "")
        GenDeclerations.gs_UserID = "SUPERVISOR"
        GenDeclerations.gb_AgentMsgLoad = False
        mdlMain.gb_ClickedFromLoginMenu = True
        For Each ls_Name As String In New String() {"SendAutoEmail", "SendAutoEmailEL", "CCManager", "CCManagerEL"}
            regDeclarations.gp_WritetoReg(ls_Name, "0")
        Next
        regDeclarations.gp_WritetoReg("NotifyMinutes", "60")
        regDeclarations.gp_WritetoReg("EmailUsing", "SMTP")

        _form = Agent2015.My.MyProject.Forms.frmAgent
        _form.Show()
        Pump(Function() _form.tmrTC.Enabled)
        _form.tmrTC.Enabled = False
        Assert.Contains(GetType(frmLogin), _closer.Types)
        _closer.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _smtp IsNot Nothing AndAlso Not _smtp.HasExited Then _smtp.Kill()
        _closer.Dispose()
        For Each lForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            lForm.Dispose()
        Next
        Agent2015.My.MyProject.Forms.frmAgent = Nothing
        GenDeclerations.gb_AgentMsgLoad = False
        If GenDeclerations.ConAG.State <> ConnectionState.Closed Then GenDeclerations.ConAG.Close()
        If GenDeclerations.cnGlobal.State <> ConnectionState.Closed Then GenDeclerations.cnGlobal.Close()
        Directory.Delete(_folder, True)
        ' Values the test added are deleted one by one (deleting the keys races with Mono's delayed
        ' write of the key files).
        For Each lRoot In RegistryRoots()
            ClearRegistry(lRoot.Item1, lRoot.Item2)
        Next
        For Each lValue In _registry
            Using lKey As Microsoft.Win32.RegistryKey = lValue.Item1.CreateSubKey(lValue.Item2)
                lKey.SetValue(lValue.Item3, lValue.Item4)
            End Using
        Next
    End Sub

    ''' <summary>The program's own registry keys (AG2015 under its maker's key, per user and for the default profile).</summary>
    Private Shared Function RegistryRoots() As List(Of Tuple(Of Microsoft.Win32.RegistryKey, String))
        Dim lRoots As New List(Of Tuple(Of Microsoft.Win32.RegistryKey, String))
        For Each lBase In {Tuple.Create(Microsoft.Win32.Registry.Users, ".DEFAULT\Software"), Tuple.Create(Microsoft.Win32.Registry.CurrentUser, "Software")}
            Using lSoftware As Microsoft.Win32.RegistryKey = lBase.Item1.OpenSubKey(lBase.Item2)
                If lSoftware Is Nothing Then Continue For
                For Each ls_Maker As String In lSoftware.GetSubKeyNames()
                    Using lApp As Microsoft.Win32.RegistryKey = lSoftware.OpenSubKey(ls_Maker & "\AG2015")
                        If lApp IsNot Nothing Then lRoots.Add(Tuple.Create(lBase.Item1, lBase.Item2 & "\" & ls_Maker & "\AG2015"))
                    End Using
                Next
            End Using
        Next
        Return lRoots
    End Function

    Private Sub ClearRegistry(ByVal pHive As Microsoft.Win32.RegistryKey, ByVal pPath As String)
        Using lKey As Microsoft.Win32.RegistryKey = pHive.OpenSubKey(pPath, True)
            If lKey Is Nothing Then Return
            For Each ls_Name As String In lKey.GetValueNames()
                If Not _registry.Exists(Function(v) v.Item1 Is pHive AndAlso v.Item2 = pPath AndAlso v.Item3 = ls_Name) Then lKey.DeleteValue(ls_Name, False)
            Next
            For Each ls_Sub As String In lKey.GetSubKeyNames()
                ClearRegistry(pHive, pPath & "\" & ls_Sub)
            Next
        End Using
    End Sub

    Private Sub SaveRegistry(ByVal pHive As Microsoft.Win32.RegistryKey, ByVal pPath As String)
        Using lKey As Microsoft.Win32.RegistryKey = pHive.OpenSubKey(pPath)
            If lKey Is Nothing Then Return
            For Each ls_Name As String In lKey.GetValueNames()
                _registry.Add(Tuple.Create(pHive, pPath, ls_Name, lKey.GetValue(ls_Name)))
            Next
            For Each ls_Sub As String In lKey.GetSubKeyNames()
                SaveRegistry(pHive, pPath & "\" & ls_Sub)
            Next
        End Using
    End Sub



    Private Shared Sub Pump(ByVal pDone As Func(Of Boolean))
        Dim ld_Until As Date = Now.AddSeconds(20)
        Do Until pDone() OrElse Now > ld_Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function Scalar(ByVal pSQL As String) As Object
        Return GenDeclerations.gf_ExecuteQueryScalar(pSQL, GenDeclerations.ConAG)
    End Function

    ''' <summary>Enters an employee's time-card rules on the Time Card Monitoring tab and saves them with kSave.</summary>
    Private Function SaveRules(ByVal pEmpID As String, ByVal pDaily As Boolean, ByVal pWeekly As Boolean, ByVal pDailyGrace As String, ByVal pWeeklyGrace As String,
                               Optional ByVal pHours As String = "8", Optional ByVal pRequiresSubmission As Boolean = True) As Boolean
        _form.TabMain.SelectedTab = _form.TabMain.Tabs("Time Card Monitoring")
        _form.cmbEmp.Value = pEmpID
        _form.fp_AgentDisplay(pEmpID)
        _form.chkEmpID.Checked = True
        _form.chkRequiresSubmission.Checked = pRequiresSubmission
        _form.chkDaily.Checked = pDaily
        _form.chkWeekly.Checked = pWeekly
        _form.txtDailyGrace.Text = pDailyGrace
        _form.txtWeeklyGrace.Text = pWeeklyGrace
        For Each lBox As TextBox In New TextBox() {_form.txtMonHrs, _form.txtTueHrs, _form.txtWedHrs, _form.txtThuHrs, _form.txtFriHrs}
            lBox.Text = pHours
        Next
        If Not _form.ff_CheckData() Then Return False
        _form.fp_UpdateData()
        Return True
    End Function

    ''' <summary>Enters an employee's expense-log rules and saves them with kSave.</summary>
    Private Sub SaveExpenseRules(ByVal pEmpID As String, ByVal pFrequency As String, ByVal pMinimum As Double, ByVal pIncludeRemb As Boolean)
        Assert.True(SaveRules(pEmpID, False, True, "0", "0"))
        _form.chkEnblExpMonitoring.Checked = True
        _form.cmbFreq.Value = pFrequency
        _form.txtminAmt.Text = CStr(pMinimum)
        _form.txtExpGraceHrs.Text = "0"
        _form.chkIncludeRemb.Checked = pIncludeRemb
        Assert.True(_form.ff_CheckData(), String.Join(" | ", _closer.Texts) & " / " & _form.cmbFreq.Text)
        _form.fp_UpdateData()
    End Sub

    ''' <summary>The toolbar or menu item that shows a tool on a window (Nothing when the tool is placed nowhere).</summary>
    Private Function ToolItem(ByVal pKey As String, Optional ByVal pForm As Form = Nothing) As ToolStripItem
        Dim lControls As New List(Of Control) From {If(pForm, _form)}
        Dim li As Integer = 0
        Do While li < lControls.Count
            lControls.AddRange(lControls(li).Controls.Cast(Of Control)())
            li += 1
        Loop
        Dim lItems As List(Of ToolStripItem) = lControls.OfType(Of ToolStrip)().SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)()).ToList()
        li = 0
        Do While li < lItems.Count
            If TypeOf lItems(li) Is ToolStripDropDownItem Then lItems.AddRange(CType(lItems(li), ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem)())
            li += 1
        Loop
        Return lItems.FirstOrDefault(Function(i) i.Name = pKey)
    End Function

    Private Shared Function Listed(ByVal pTable As DataTable, ByVal pEmpID As String) As Boolean
        Return pTable IsNot Nothing AndAlso pTable.Select("EmployeeID = '" & pEmpID & "'").Length > 0
    End Function

    ''' <summary>Runs the check now (Reminders > Time and Expense Notification).</summary>
    Private Sub RunCheck()
        _form.fp_TimeCardNotify()
    End Sub

    ' Picking an employee shows that employee's saved rules; one without rules shows the defaults;
    ' Show Vendors lists the vendors too.
    <Fact>
    Public Sub PickingAnEmployeeShowsItsRules()
        Assert.True(SaveRules("EMP03", True, False, "5", "30", "7.5", False))
        _form.cmbEmp.Value = "EMP02"
        _form.fp_AgentDisplay("EMP02")
        Assert.False(_form.chkEmpID.Checked)
        Assert.Equal("24", _form.txtWeeklyGrace.Text)
        _form.fp_AgentDisplay("EMP03")
        Assert.True(_form.chkEmpID.Checked)
        Assert.True(_form.chkDaily.Checked)
        Assert.False(_form.chkWeekly.Checked)
        Assert.False(_form.chkRequiresSubmission.Checked)
        Assert.Equal("5", _form.txtDailyGrace.Text)
        Assert.Equal("7.5", _form.txtMonHrs.Text)

        Assert.Empty(GenDeclerations.gtb_AgentUser.Select("EmployeeID = 'VEN01'"))
        CType(_form.Controls.Find("chkShowVendor", True)(0), CheckBox).Checked = True
        Assert.Single(GenDeclerations.gtb_AgentUser.Select("EmployeeID = 'VEN01'"))
    End Sub

    ' The Save tool writes the rules into the Agent table (an update the second time); an empty
    ' grace is refused and nothing is written.
    <Fact>
    Public Sub SavedRulesReachTheAgentTable()
        Assert.True(SaveRules("EMP02", True, True, "2", "24"))
        Assert.True(SaveRules("EMP02", True, True, "3", "24"))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM Agent WHERE EmployeeID = 'EMP02'")))
        Assert.Equal(3, CInt(Scalar("SELECT Frequency FROM Agent WHERE EmployeeID = 'EMP02'")))
        Assert.Equal(3.0, CDbl(Scalar("SELECT DailyGrace FROM Agent WHERE EmployeeID = 'EMP02'")))
        Assert.Equal(1, CInt(Scalar("SELECT wdMonday FROM Agent WHERE EmployeeID = 'EMP02'")))
        Assert.Equal(0, CInt(Scalar("SELECT wdSunday FROM Agent WHERE EmployeeID = 'EMP02'")))

        Assert.False(SaveRules("EMP04", True, False, "", "24"))
        Assert.Contains("Please enter the daily grace hours.", _closer.Texts)
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM Agent WHERE EmployeeID = 'EMP04'")))
    End Sub

    ' Expense-log monitoring is saved into ExpenseMonitor and shown again.
    <Fact>
    Public Sub ExpenseRulesAreSavedAndShown()
        SaveExpenseRules("EMP01", "Monthly", 50, True)
        Assert.Equal("Monthly", CStr(Scalar("SELECT MonitorFrequency FROM ExpenseMonitor WHERE EmployeeID = 'EMP01'")))
        Assert.Equal(50.0, CDbl(Scalar("SELECT MinimumAmt FROM ExpenseMonitor WHERE EmployeeID = 'EMP01'")))
        _form.fp_AgentDisplay("EMP02")
        Assert.False(_form.chkEnblExpMonitoring.Checked)
        _form.fp_AgentDisplay("EMP01")
        Assert.True(_form.chkEnblExpMonitoring.Checked)
        Assert.Equal("Monthly", _form.cmbFreq.Text)
        Assert.True(_form.chkIncludeRemb.Checked)
    End Sub

    ' Copy to: with no saved rules the code explains why; with some, the copy window opens. The
    ' Delete tool is on the toolbar and opens the delete window.
    <Fact>
    Public Sub CopyAndDeleteOpenTheirWindows()
        _form.fp_SaveSettings()
        Assert.True(SaveRules("EMP01", False, True, "0", "24"))
        _form.fp_SaveSettings()
        _form.TB.Tools("kDelete").SharedProps.Enabled = True
        ToolItem("kDelete").PerformClick()
        Assert.Contains(_closer.Texts, Function(s) s.StartsWith("Please save the setting of at least one employee"))
        Assert.Contains(GetType(frmEmpRules), _closer.Types)
        Assert.Contains(GetType(frmDelete), _closer.Types)
    End Sub

    ' The check now: the employee whose last working day is short (daily rule, no grace) is listed,
    ' one with full days is not, nor one whose six hours a day meet a six-hour rule; the reminders
    ' window opens.
    <Fact>
    Public Sub CheckListsWhoFallsShort()
        Assert.True(SaveRules("EMP01", True, False, "0", "24"))
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        Assert.True(SaveRules("EMP04", True, False, "0", "24", "6", False))
        RunCheck()
        Assert.True(Listed(GenDeclerations.Daily_AgentMsg, "EMP02"))
        Assert.False(Listed(GenDeclerations.Daily_AgentMsg, "EMP01"))
        Assert.False(Listed(GenDeclerations.Daily_AgentMsg, "EMP04"))
        Assert.True(frmAgentMsg.DefInstance.Visible)
    End Sub

    ' Daily grace: the day is judged only once the grace hours of today have passed (EMP02, short
    ' without grace in CheckListsWhoFallsShort, is not listed within 48 hours' grace).
    <Fact>
    Public Sub DailyGraceDelaysTheDailyCheck()
        Assert.True(SaveRules("EMP02", True, False, "48", "24"))
        RunCheck()
        Assert.False(Listed(GenDeclerations.Daily_AgentMsg, "EMP02"))
    End Sub

    ' Weekly grace: last week is judged only once the grace hours after its end have passed; a week
    ' with a missing day and a short day falls short. One checked daily and weekly (EMP02) whose
    ' day falls short is listed daily only while the week waits.
    <Fact>
    Public Sub WeeklyGraceDelaysTheWeeklyCheck()
        Assert.True(SaveRules("EMP03", False, True, "0", "200"))
        Assert.True(SaveRules("EMP02", True, True, "0", "200"))
        RunCheck()
        Assert.False(Listed(GenDeclerations.Weekly_AgentMsg, "EMP03"))
        Assert.True(Listed(GenDeclerations.Daily_AgentMsg, "EMP02"))
        Assert.False(Listed(GenDeclerations.Weekly_AgentMsg, "EMP02"))
        Assert.True(SaveRules("EMP03", False, True, "0", "0"))
        RunCheck()
        Assert.True(Listed(GenDeclerations.Weekly_AgentMsg, "EMP03"))
    End Sub

    ' Requires submission: time never submitted nor posted counts only when submission is not required.
    <Fact>
    Public Sub RequiresSubmissionCountsOnlySubmittedTime()
        Assert.True(SaveRules("VEN01", True, False, "0", "24", "8", True))
        RunCheck()
        Assert.True(Listed(GenDeclerations.Daily_AgentMsg, "VEN01"))
        Assert.True(SaveRules("VEN01", True, False, "0", "24", "8", False))
        RunCheck()
        Assert.False(Listed(GenDeclerations.Daily_AgentMsg, "VEN01"))
    End Sub

    ' Expense minimum and frequency: last week's expenses below the minimum fall short, above do
    ' not; reimbursable expenses count only when included.
    <Fact>
    Public Sub ExpenseMinimumAndFrequencyDecide()
        SaveExpenseRules("EMP03", "Weekly", 50, True)
        SaveExpenseRules("EMP02", "Weekly", 50, False)
        SaveExpenseRules("EMP01", "Weekly", 50, True)
        RunCheck()
        Assert.True(Listed(GenDeclerations.ExpMonitor_Msg, "EMP03"))
        Assert.False(Listed(GenDeclerations.ExpMonitor_Msg, "EMP02"))
        Assert.False(Listed(GenDeclerations.ExpMonitor_Msg, "EMP01"))
        SaveExpenseRules("EMP01", "Weekly", 50, False)
        RunCheck()
        Assert.True(Listed(GenDeclerations.ExpMonitor_Msg, "EMP01"))
    End Sub

    ''' <summary>The SMTP settings point at aiosmtpd on a free local port, writing a maildir.</summary>
    Private Function StartSmtp(ByVal pMailDir As String) As Integer
        Dim li_Port As Integer = TestSupport.StartSmtp(pMailDir, _smtp)
        Dim lSettings As New frmEmailSettings
        lSettings.Show()
        lSettings.txtEmailFrom.Text = "agent@example.com"
        lSettings.txtSMTPServer.Text = "127.0.0.1"
        lSettings.txtSMTPPort.Text = CStr(li_Port)
        lSettings.chkAuthenticate.Checked = False
        lSettings.cmdOK.PerformClick()
        Return li_Port
    End Function

    Private Shared Function MailCount(ByVal pMailDir As String) As Integer
        Dim ls_New As String = Path.Combine(pMailDir, "new")
        Return If(Directory.Exists(ls_New), Directory.GetFiles(ls_New).Length, 0)
    End Function

    ' Sending the reminders by SMTP: each listed employee gets one (the manager in copy where
    ' chosen), counted in EmailTracking; the daily cap stops the automatic sending.
    <Fact>
    Public Sub RemindersGoBySmtpWithinTheDailyCap()
        Dim ls_Mail As String = Path.Combine(_folder, "mail")
        StartSmtp(ls_Mail)
        Assert.Equal("127.0.0.1", regDeclarations.gf_GetRegSetting("SMTPServer", ""))
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        Assert.True(SaveRules("EMP04", True, False, "0", "24", "8", False))

        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "0")
        _form.chkSendAutoEmail.Checked = True
        RunCheck()
        Assert.True(Listed(GenDeclerations.Daily_AgentMsg, "EMP02"))
        Assert.Equal(0, MailCount(ls_Mail))

        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
        _form.chkCC.Checked = True
        RunCheck()
        Pump(Function() MailCount(ls_Mail) >= 2)
        Assert.Equal(2, MailCount(ls_Mail))
        Dim ls_Text As String = String.Join(vbLf, Directory.GetFiles(Path.Combine(ls_Mail, "new")).Select(Function(f) File.ReadAllText(f)))
        Assert.Contains("brian.baker@example.com", ls_Text)
        Assert.Contains("Cc: alice.adams@example.com", ls_Text)
        Assert.True(CInt(Scalar("SELECT SUM(CountofEmailsSent) FROM EmailTracking WHERE EmployeeID = 'EMP02'")) >= 1)
    End Sub

    ' Daily and weekly reminders sent together by the automatic sending are each counted once in
    ' EmailTracking (EMP02 short on the last working day, EMP03 short last week).
    <Fact>
    Public Sub DailyAndWeeklyRemindersAreTrackedOnce()
        Dim ls_Mail As String = Path.Combine(_folder, "mail")
        StartSmtp(ls_Mail)
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        Assert.True(SaveRules("EMP03", False, True, "0", "0"))
        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
        _form.chkSendAutoEmail.Checked = True
        RunCheck()
        Pump(Function() MailCount(ls_Mail) >= 2)
        Assert.Equal(2, MailCount(ls_Mail))
        Assert.Equal(1, CInt(Scalar("SELECT SUM(CountofEmailsSent) FROM EmailTracking WHERE EmployeeID = 'EMP02'")))
        Assert.Equal(1, CInt(Scalar("SELECT SUM(CountofEmailsSent) FROM EmailTracking WHERE EmployeeID = 'EMP03'")))
    End Sub

    ' The weekly reminder lists the week's time card day by day; time never submitted counts for
    ' an employee who need not submit it (VEN01: 8 of 9 hours a day).
    <Fact>
    Public Sub WeeklyReminderListsTheTimeCardDays()
        Dim ls_Mail As String = Path.Combine(_folder, "mail")
        StartSmtp(ls_Mail)
        Assert.True(SaveRules("VEN01", False, True, "0", "0", "9", False))
        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
        _form.chkSendAutoEmail.Checked = True
        RunCheck()
        Pump(Function() MailCount(ls_Mail) >= 1)
        Dim ls_Text As String = File.ReadAllText(Directory.GetFiles(Path.Combine(ls_Mail, "new"))(0))
        Assert.Contains("Time Card Details", ls_Text)
        Assert.Contains("Monday" & vbTab & " : 8 / 9 - Incomplete.", ls_Text)
    End Sub

    ' Sending by MAPI: the mail client (its stand-in) gets the reminder; the reminder grid prints
    ' through a print preview; Print > Email Tracking shows the report shipped with the program on
    ' the Agent database beside it.
    <Fact>
    Public Sub RemindersGoByMapiAndPrint()
        Dim ls_Out As String = Path.Combine(_folder, "mapi")
        Environment.SetEnvironmentVariable("AGENT_MAPI_DIR", ls_Out)
        _form.optUseMAPI.PerformClick()
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
        _form.chkSendAutoEmail.Checked = True
        RunCheck()
        Environment.SetEnvironmentVariable("AGENT_MAPI_DIR", Nothing)
        Assert.True(Directory.Exists(ls_Out))
        Assert.Contains(Directory.GetFiles(ls_Out), Function(f) File.ReadAllText(f).Contains("brian.baker@example.com"))

        _closer.Clear()
        ToolItem("kPrint", frmAgentMsg.DefInstance).PerformClick()
        Assert.NotEmpty(_closer.Types)
        Dim ls_AppPath As String = regDeclarations.AppPath
        regDeclarations.AppPath = _folder
        Try
            File.Copy(Path.Combine(RepoRoot(), "Agent2015", "bin", "Debug", "Email Tracking.rpt"), Path.Combine(_folder, "Email Tracking.rpt"))
            ToolItem("kPET", frmAgentMsg.DefInstance).PerformClick()
            Pump(Function() Application.OpenForms.OfType(Of Child)().Any(Function(f) f.CrystalReportViewer1.Controls(0).Text <> ""))
            Assert.Contains("Email Tracking.rpt", Application.OpenForms.OfType(Of Child)().First().CrystalReportViewer1.Controls(0).Text)
        Finally
            regDeclarations.AppPath = ls_AppPath
        End Try
    End Sub

    ' The reminder text: an edited text is kept when the reminders window closes, Reset puts the
    ' default back; Find makes the searched employee's row the active one.
    <Fact>
    Public Sub ReminderTextAndSearch()
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        Assert.True(SaveRules("EMP04", True, False, "0", "24", "8", False))
        RunCheck()
        Dim lMsg As frmAgentMsg = frmAgentMsg.DefInstance
        lMsg.utc_AlertTabs.Tabs("Daily").Selected = True
        lMsg.MessageTextBox.Text = "Please fill in your time card."
        lMsg.Close()
        Assert.Equal("Please fill in your time card.", regDeclarations.gf_GetRegSetting("MessageBody", ""))

        RunCheck()
        lMsg = frmAgentMsg.DefInstance
        lMsg.utc_AlertTabs.Tabs("Daily").Selected = True
        lMsg.ResetButton.PerformClick()
        Assert.NotEqual("Please fill in your time card.", lMsg.MessageTextBox.Text)
        Assert.NotEqual("", lMsg.MessageTextBox.Text)

        CType(lMsg.TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "EMP04"
        ToolItem("kGo", lMsg).PerformClick()
        Assert.Equal("EMP04", CStr(lMsg.DailymsgGrid.ActiveRow.Cells("EmployeeID").Value))
    End Sub

    ' Employee hours and leave balances, with and without the date filter.
    <Fact>
    Public Sub EmployeeHoursAndBalances()
        _form.TabMain.SelectedTab = _form.TabMain.Tabs("Employee Hours")
        _form.cmbEmp.Value = "EMP04"
        _form.chkDateFilter.Checked = False
        _form.fp_Refresh()
        Assert.Equal("GEN:SICK", GenDeclerations.gs_DefaultGENSICK)
        Dim ld_All As Double = CDbl(_form.txtBillHrs.Text)
        Assert.True(ld_All > 0)
        Assert.True(CDbl(_form.txtASic.Text) < 40)
        _form.chkDateFilter.Checked = True
        _form.datefrom.Value = Today.AddDays(-3)
        _form.dateto.Value = Today
        _form.fp_Refresh()
        Assert.True(CDbl(_form.txtBillHrs.Text) < ld_All)
    End Sub

    ' Global settings reach the registry on close and are read back by the next window.
    <Fact>
    Public Sub GlobalSettingsAreSavedAndReadBack()
        _form.txtNotifyMinutes.Text = "17"
        _form.chkRun.Checked = True
        _form.chkAppendTStamp.Checked = True
        ' File > Close: the window closes for good and saves its settings (the connections, closed
        ' here, stay for the next window).
        GenDeclerations.gp_cnGlobal(False, "")
        GenDeclerations.ConAG.Close()
        _form.fp_Close()
        Assert.True(_form.IsDisposed)
        Assert.Equal("17", regDeclarations.gf_GetRegSetting("NotifyMinutes", ""))
        Assert.Equal("1", regDeclarations.gf_GetRegSetting("RunAt", ""))
        Assert.Equal("1", regDeclarations.gf_GetRegSetting("AppendTimeStampToReports", ""))
        Dim lNext As New frmAgent
        lNext.frmAgent_Load(lNext, EventArgs.Empty)
        Assert.Equal("17", lNext.txtNotifyMinutes.Text)
        Assert.True(lNext.chkRun.Checked)
        Assert.True(lNext.chkAppendTStamp.Checked)
        lNext.Dispose()
    End Sub

    ' Tools > Turn off scheduled reports: the state is kept in the settings, on and off again.
    <Fact>
    Public Sub ScheduledReportsAreTurnedOffAndOn()
        ToolItem("kScheduledReportsOff").PerformClick()
        Assert.Equal("True", regDeclarations.gf_GetRegSetting("ScheduledReportsOff", ""))
        ToolItem("kScheduledReportsOff").PerformClick()
        Assert.Equal("False", regDeclarations.gf_GetRegSetting("ScheduledReportsOff", ""))
    End Sub

    ' File > Licenses & Users: the supervisor gets the user-management window, another user is
    ' told why not.
    <Fact>
    Public Sub LicensingIsForTheSupervisorOnly()
        ToolItem("mnuLicUsr").PerformClick()
        Assert.DoesNotContain(_closer.Texts, Function(s) s.StartsWith("Only the SUPERVISOR"))
        Assert.NotEmpty(_closer.Types)
        GenDeclerations.gs_UserID = "EMP01"
        ToolItem("mnuLicUsr").PerformClick()
        Assert.Contains(_closer.Texts, Function(s) s.StartsWith("Only the SUPERVISOR"))
    End Sub

    ' Check for updates (Help menu) from the update folder just chosen with the folder button: a
    ' newer version there is copied in as AgentUpdate.exe and set to run at the next start.
    <Fact>
    Public Sub UpdateIsCopiedFromTheUpdateFolder()
        Dim ls_Updates As String = Path.Combine(_folder, "updates")
        Directory.CreateDirectory(ls_Updates)
        File.WriteAllText(Path.Combine(ls_Updates, "AgentUpdate.exe"), "update")
        Dim ls_Lines As String() = {"Major", "99", "Minor", "99", "Build", "99", "URL", "", "Download", "0", "Critical", "0", "Name", "", "List", "", "Detail", "", "New1", "", "New2", "", "New3", ""}
        File.WriteAllText(Path.Combine(ls_Updates, Agent2015.My.Resources.CompactProductCode & "Updates.txt"), String.Join(vbCrLf, ls_Lines))
        regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "RunUpdate", "0")
        Dim ls_Target As String = Path.Combine(Path.GetDirectoryName(GetType(frmAgent).Assembly.Location), "AgentUpdate.exe")
        If File.Exists(ls_Target) Then File.Delete(ls_Target)
        ' The folder dialog is answered (the folder chosen, OK) instead of closed.
        _closer.Dispose()
        Dim lPick As New Timer With {.Interval = 100}
        AddHandler lPick.Tick, Sub()
                                   Dim lDialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If lDialog Is Nothing Then Return
                                   lPick.Dispose()
                                   Dim lTree As TreeView = lDialog.Controls.OfType(Of TreeView)().First()
                                   CType(lTree.GetType().GetField("parentDialog", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(lTree), FolderBrowserDialog).SelectedPath = ls_Updates
                                   lDialog.AcceptButton.PerformClick()
                               End Sub
        lPick.Start()
        _form.TabMain.SelectedTab = _form.TabMain.Tabs("Application Info")
        CType(_form.Controls.Find("cmdAutoUpdate", True)(0), Button).PerformClick()
        Using New DialogCloser()
            ToolItem("mnuCheckUpdates").PerformClick()
        End Using
        Assert.True(File.Exists(ls_Target))
        Assert.Equal("1", regDeclarations.gf_GetRegSetting("AG2015", "GENERAL", "RunUpdate", ""))
        File.Delete(ls_Target)
    End Sub

    ' Login from the menu: an unknown user and a wrong password are refused with the code's
    ' messages.
    <Fact>
    Public Sub LoginRefusesWrongUserAndPassword()
        GenDeclerations.gp_cnGlobal(True, "")
        Assert.Equal(GenDeclerations.ReturnCode.Good, _form.gf_setSecuritySettings(0, "SUPERVISOR", mdlStandard.DoEncrypt("boss") & "|1|", ""))
        Assert.Equal(GenDeclerations.ReturnCode.Good, _form.gf_setSecuritySettings(0, "EMP01", mdlStandard.DoEncrypt("secret") & "|1|", ""))
        Dim lLogin As New frmLogin
        lLogin.Show()
        lLogin.txtUserID.Text = "nobody"
        lLogin.cmdok.PerformClick()
        Assert.Contains(_closer.Texts, Function(s) s.StartsWith("Login is denied to this user."))
        lLogin.txtUserID.Text = "alice"
        lLogin.txtPwd.Text = "wrong"
        lLogin.cmdok.PerformClick()
        Assert.Contains("The password does not match the User ID.", _closer.Texts)
        Assert.False(lLogin.gb_success)
        lLogin.Dispose()
    End Sub

    ' Registration (File > Registration): without a licence the code refuses to register.
    <Fact>
    Public Sub RegistrationNeedsALicence()
        ToolItem("mnuRegistration").PerformClick()
        Assert.Contains("Licensing cannot be validated! To Register product needs to be licensed first.", _closer.Texts)
    End Sub

    ' About shows the splash window with the version; the tray hides and restores the window.
    <Fact>
    Public Sub AboutAndTray()
        ToolItem("mnuAbout").PerformClick()
        Assert.True(frmsplash.DefInstance.Visible)
        _form.Close()
        Assert.False(_form.Visible)
        Assert.False(_form.IsDisposed)
        _form.mpoprestore.PerformClick()
        Assert.True(_form.Visible)
    End Sub

    ' Application Info: the billing application's logged-in users are counted (the window closed
    ' the billing connection on load) and listed; the e-mail method and the application settings
    ' reach the registry.
    <Fact>
    Public Sub ApplicationInfoSettings()
        _form.TabMain.SelectedTab = _form.TabMain.Tabs("Application Info")
        Assert.Equal("3", _form.txtUsers.Text)
        _form.cmdUsers.PerformClick()
        Assert.True(bqusers.DefInstance.Visible)

        _form.optUseMAPI.PerformClick()
        Assert.Equal("MAPI", regDeclarations.gf_GetRegSetting("EmailUsing", ""))
        Assert.False(_form.cmdSMTPSettings.Enabled)
        _form.optUseSMTP.PerformClick()
        Assert.Equal("SMTP", GenDeclerations.gs_EmailUsing)

        _form.chkSkipWarning.Checked = False
        Assert.Equal("0", regDeclarations.gf_GetRegSetting("AG2015", "GENERAL", "SkipWarning", ""))
    End Sub

    ' The background loop: once the monitoring interval (here a minute) has passed since the last
    ' check, a timer tick runs the check.
    <Fact>
    Public Sub TimerRunsTheCheck()
        Assert.True(SaveRules("EMP02", True, False, "0", "24"))
        GenDeclerations.Daily_AgentMsg.Clear()
        _form.txtNotifyMinutes.Text = "1"
        _form.tmrTC.Enabled = True
        Pump(Function() Listed(GenDeclerations.Daily_AgentMsg, "EMP02"))
        _form.tmrTC.Enabled = False
        Assert.True(Listed(GenDeclerations.Daily_AgentMsg, "EMP02"), _form.Lblmonitor.Text & " " & String.Join(" | ", _closer.Texts))
    End Sub


    ' An employee without expense-log rules, picked after one with them, shows no frequency and
    ' is saved without one.
    <Fact>
    Public Sub EmployeeWithoutExpenseRulesShowsNoFrequency()
        SaveExpenseRules("EMP01", "Monthly", 50, True)
        Assert.True(SaveRules("EMP02", False, True, "0", "24"))
        Assert.Equal("", _form.cmbFreq.Text)
        Assert.Equal("", CStr(Scalar("SELECT MonitorFrequency FROM ExpenseMonitor WHERE EmployeeID = 'EMP02'")))
    End Sub

    ' The reminder text edited in the reminders window is shown again when a weekly check opens
    ' the window anew (after a start: no view chosen yet) and goes out in the reminder.
    <Fact>
    Public Sub EditedReminderTextIsShownAgainAndMailed()
        Dim ls_Mail As String = Path.Combine(_folder, "mail")
        StartSmtp(ls_Mail)
        Assert.True(SaveRules("EMP03", False, True, "0", "0"))
        RunCheck()
        frmAgentMsg.DefInstance.MessageTextBox.Text = "Please fill in your time card."
        frmAgentMsg.DefInstance.Close()
        GenDeclerations.DailyView = False
        GenDeclerations.WeeklyView = False
        regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
        _form.chkSendAutoEmail.Checked = True
        RunCheck()
        Assert.Equal("Please fill in your time card. ", frmAgentMsg.DefInstance.MessageTextBox.Text)
        Pump(Function() MailCount(ls_Mail) >= 1)
        Assert.Contains("Please fill in your time card.", File.ReadAllText(Directory.GetFiles(Path.Combine(ls_Mail, "new"))(0)))
    End Sub

End Class
