' Lets a user send reminder emails to the employees listed in three grids: daily time card status,
' weekly time card status and expense monitoring. Selected rows are turned into parallel arrays of
' display names, addresses, bodies and optional manager copies, which go to either a MAPI sender
' or an SMTP sender, chosen by GenDeclerations.gs_EmailUsing. Weekly time card bodies also get a
' seven-day hours breakdown built from the TimeEntry and Agent tables. After a successful batch,
' each recipient is counted in the EmailTracking table and a per-day batch counter in stored
' settings is raised; that counter limits unforced sends. The shared GenDeclerations.DailyView and
' WeeklyView flags, set by the tab change handler, decide which time card grid selection, search,
' printing and sending act on, and the kEmail tool runs the time card sender before the expense
' sender.
Imports System.Globalization 'for euro dates long date format
Imports System.Net.Mail
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Public Class frmAgentMsg
    ''' <summary>
    ''' The code here only reads these two shared values. They are pasted as they stand into the
    ''' TimeEntry date range of the weekly query, inside single quotes for the SQL provider and
    ''' inside # marks otherwise. ls_StartDate is also split and parsed to find the first of the
    ''' seven days reported, so the text format must suit both uses.
    ''' </summary>
    Public Shared ls_StartDate As String
    Public Shared ls_EndDate As String

    ''' <summary>
    ''' Cached instance behind DefInstance. The Load handler selects first rows through DefInstance,
    ''' so the form being shown should be the one held here for that selection to be visible.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmAgentMsg
    ''' <summary>
    ''' True only while the DefInstance getter is running the constructor.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Returns the cached form and builds a new one when none exists or the previous one was
    ''' disposed by closing. A closed form is therefore not reused: the next access yields a fresh
    ''' instance whose grids, message boxes and selections start over.
    ''' </summary>
    Public Shared Property DefInstance() As frmAgentMsg
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAgentMsg()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmAgentMsg)
            ' The setter stores whatever is passed, including Nothing, and Nothing makes the next
            ' Get build a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Applies the Checked state of the kAutoFit tool to all three grids at once. It runs at the
    ''' end of every grid's InitializeLayout as well as on the tool click, so binding any one grid
    ''' reapplies the current choice to the other two as well.
    ''' </summary>
    Private Sub fp_AutoFit()
        Dim lb_Checked As Boolean = CType(Me.TB.Tools("kAutoFit"), StateButtonTool).Checked

        If lb_Checked = True Then

            ' Row layout is switched on together with ResizeAllColumns and off together with None,
            ' so each band's layout mode always follows its fit mode.
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
            grid_ExpMonitor.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            grid_ExpMonitor.DisplayLayout.Bands(0).UseRowLayout = True
        Else

            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
            grid_ExpMonitor.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            grid_ExpMonitor.DisplayLayout.Bands(0).UseRowLayout = False

        End If

    End Sub

    ''' <summary>
    ''' Selects every row of one time card grid plus the expense grid. Daily is tested before
    ''' Weekly, so when both view flags are set only the daily grid is selected. The expense grid
    ''' does not depend on the flags at all.
    ''' </summary>
    Private Sub fp_SelectAllClick()
        Try
            Dim i As Short
            Dim x As Integer
            Cursor.Current = Cursors.WaitCursor


            If GenDeclerations.DailyView = True Then

                ' BeginUpdate and EndUpdate bracket the loop so the grid repaints once after all
                ' rows change instead of once per row.
                DailymsgGrid.BeginUpdate()

                For i = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows(i).Selected = True

                Next
                DailymsgGrid.EndUpdate()

            ElseIf GenDeclerations.WeeklyView = True Then

                WeeklymsgGrid.BeginUpdate()
                For i = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows(i).Selected = True

                Next
                WeeklymsgGrid.EndUpdate()

            End If

            ' The expense grid is touched only once it has a data source, so select-all also works
            ' before any expense data has been bound.
            If grid_ExpMonitor.DataSource IsNot Nothing Then

                grid_ExpMonitor.BeginUpdate()

                For x = 0 To grid_ExpMonitor.Rows.Count - 1

                    grid_ExpMonitor.Rows(x).Selected = True

                Next
                grid_ExpMonitor.EndUpdate()

            End If

        Catch exp As Exception

            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)

        Finally

            ' The Finally runs on success and on failure, so the wait cursor set above does not
            ' stay after an error.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Clears selections. lb_skiptime leaves both time card grids untouched and lb_skipExp leaves
    ''' the expense grid untouched. The kSelNone tool call passes neither argument, so everything
    ''' that the view flags and the expense data source allow is cleared. As in select-all, only one
    ''' of the daily and weekly grids is handled, daily first.
    ''' </summary>
    Private Sub fp_DeSelectClick(Optional ByVal lb_skipExp As Boolean = False, Optional ByVal lb_skiptime As Boolean = False)
        Try
            Dim i As Short
            Dim x As Integer
            Cursor.Current = Cursors.WaitCursor
            If lb_skiptime = False Then
                If GenDeclerations.DailyView = True Then

                    DailymsgGrid.BeginUpdate()

                    For i = 0 To DailymsgGrid.Rows.Count - 1
                        DailymsgGrid.Rows(i).Selected = False

                    Next
                    DailymsgGrid.EndUpdate()

                ElseIf GenDeclerations.WeeklyView = True Then

                    WeeklymsgGrid.BeginUpdate()

                    For i = 0 To WeeklymsgGrid.Rows.Count - 1
                        WeeklymsgGrid.Rows(i).Selected = False

                    Next
                    WeeklymsgGrid.EndUpdate()

                End If

            End If

            ' The expense grid is cleared only when it is bound and the caller did not ask to skip
            ' it.
            If (grid_ExpMonitor.DataSource IsNot Nothing) And lb_skipExp = False Then
                grid_ExpMonitor.BeginUpdate()
                For x = 0 To grid_ExpMonitor.Rows.Count - 1

                    grid_ExpMonitor.Rows(x).Selected = False

                Next
                grid_ExpMonitor.EndUpdate()

            End If
        Catch exp As Exception

            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)

        Finally

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sends time card reminders for the selected rows of the daily grid, the weekly grid or both.
    ''' It first resets and checks the per-day batch limit, then preloads hours and schedules for
    ''' the weekly rows. It then makes one pass per set view flag: fill the arrays, prompt for
    ''' missing addresses when forced, append the weekly breakdown, send, and on success record
    ''' tracking rows and raise the counter. It ends by restoring the view flag that matches the
    ''' selected tab.
    ''' </summary>
    Public Sub fp_EmailClick(Optional ByVal forceEmail As Boolean = False)

        Dim i As Short
        Dim cnt As Short
        Dim NotificationMsg As String
        Dim PkgMessage As String
        Dim ID As String
        Dim SelectSQL As String
        Dim dr As OleDb.OleDbDataReader
        Dim dtEntries As DataTable
        Dim cmd As OleDb.OleDbCommand
        Dim ListOfEmployeeIDs() As String
        Dim listOfReqSub As String
        Dim dtEmployee As DataTable
        Dim DRequest As DataRow
        Dim ws As Integer
        Dim SelectedEmail() As String
        Dim ErrorMsg() As String
        Dim ExpenseMsg() As String
        Dim MgrList() As String
        Dim SelectedEntries() As DataRow
        Dim TEError As Short
        Dim EmpID As String
        Dim StrTEDate As String
        Dim TimeCardEntryMsg() As String
        Dim WorkDHours As String
        Dim NonWorkHours As Double
        Dim rowstoProcess As Short
        Dim USDate As String
        Dim DDate As Date
        Dim trackIndex As Integer

        Dim EmployeeId As String
        Dim Status As String
        Dim Email As String
        Dim EmailSent As Short
        Dim string1 As String
        Dim UserLanguage As String
        Try

            ' cnt is the number of filled slots in the four parallel arrays built below, and it is
            ' also the recipient count passed to the senders. The weekly pass resets it because
            ' the daily pass may already have run in the same call.
            cnt = 0
            'Time Card
            'Code Added to Reset Email Count when Max.Limit of Email is Reached.
            string1 = regDeclarations.gf_GetRegSetting("LASTTCEMAILDATE", "")

            ' With no stored date, yesterday's date is used so that the comparison below differs
            ' from today and the counter starts at zero. Example: on a first run string1 becomes
            ' yesterday's decimal date, then LASTTCEMAILDATE is rewritten with today's date and
            ' NOOFTCEMAILSSENT with 0.
            If string1 = "" Then
                string1 = (DateAdd(DateInterval.Day, -1, Now))

                string1 = GenDeclerations.gf_GetDecimalDate(CDate(string1))

            End If

            ' The sent counter is a per-day counter. The first call on a new day stamps the date
            ' and resets the count before the limit is checked.
            If string1 <> GenDeclerations.gf_GetDecimalDate(Now.Date) Then
                regDeclarations.gp_WritetoReg("LASTTCEMAILDATE", GenDeclerations.gf_GetDecimalDate(Now.Date))
                regDeclarations.gp_WritetoReg("NOOFTCEMAILSSENT", "0")

            End If

            ' Both stored values are converted to Integer on assignment; with nothing stored they
            ' become 5 and 0.
            Dim MaxEmailLimit As Integer = regDeclarations.gf_GetRegSetting("MAXTCEMAILS", "5")
            Dim NoOfEmailsSent As Integer = regDeclarations.gf_GetRegSetting("NOOFTCEMAILSSENT", "0")
            If Not IsNumeric(MaxEmailLimit) And Not IsNumeric(NoOfEmailsSent) Then
                MaxEmailLimit = 100
            End If

            If Not IsNumeric(NoOfEmailsSent) Then
                NoOfEmailsSent = 0
            End If

            ' Example: MAXTCEMAILS 5 with 5 batches already sent today gives Remaining 0, so a
            ' call without forceEmail stops below with a status message and sends nothing. With 3
            ' sent, Remaining is 2 and the call proceeds.
            Dim Remaining As Integer = MaxEmailLimit - NoOfEmailsSent


10:
            ' forceEmail bypasses the limit. The kEmail tool click passes True, so in this file
            ' the limit only stops calls made with the default value.
            If Remaining < 1 And forceEmail = False Then
                lblstsBar.Text = "Maximum email limit/day reached"
                Exit Sub
            End If

            ' When both grids have selections, both are processed. The daily tab is selected and
            ' both view flags are set, so the While loop below makes a daily pass and then a
            ' weekly pass. After this block rowstoProcess is only tested against zero.
            If DailymsgGrid.Selected.Rows.Count > 0 And WeeklymsgGrid.Selected.Rows.Count > 0 Then
                rowstoProcess = DailymsgGrid.Selected.Rows.Count
                If rowstoProcess <> 0 Then
                    utc_AlertTabs.Tabs("Daily").Selected = True
                    rowstoProcess = WeeklymsgGrid.Selected.Rows.Count

                End If
                GenDeclerations.DailyView = True
                GenDeclerations.WeeklyView = True
            ElseIf GenDeclerations.DailyView = True Then
                rowstoProcess = DailymsgGrid.Selected.Rows.Count
                GenDeclerations.WeeklyView = False
            ElseIf GenDeclerations.WeeklyView = True Then
                rowstoProcess = WeeklymsgGrid.Selected.Rows.Count
                GenDeclerations.DailyView = False
            End If
            ' If neither view flag was set, rowstoProcess keeps its initial zero and the method
            ' stops here as well.
            If rowstoProcess = 0 Then
                lblstsBar.Text = "Nothing is selected."
                Exit Sub
            End If

            ' The weekly breakdown needs two tables loaded up front: summed hours per employee and
            ' date from TimeEntry, and schedule rows from Agent. Any exception here is discarded
            ' and leaves those tables unset. The per-row Try in the weekly pass then drops the
            ' breakdown for every row, while the reminders themselves still go out.
            Try

                ' The selected-row count is used as a Boolean here, so any non-zero count counts
                ' as True.
                If GenDeclerations.WeeklyView = True And WeeklymsgGrid.Selected.Rows.Count Then

                    ' Builds a quoted, comma-separated ID list for the SQL IN clauses and doubles
                    ' any embedded single quote. Example: selected IDs A1 and O'B give 'A1',
                    ' 'O''B', and a single selected ID A1 gives 'A1'.
                    For ws = 0 To WeeklymsgGrid.Selected.Rows.Count - 1
                        If ws = 0 Then
                            EmpID = "'"
                        End If
                        EmpID = EmpID & Replace(CStr(WeeklymsgGrid.Selected.Rows(ws).Cells("EmployeeID").Value & ""), "'", "''")
                        If Not ws = WeeklymsgGrid.Selected.Rows.Count - 1 And WeeklymsgGrid.Selected.Rows.Count > 1 Then
                            EmpID = EmpID & "', '"
                        Else
                            EmpID = EmpID & "'"
                        End If
                    Next ws
                    ' Two lists come back. Entries for IDs in element 0 count only when approved
                    ' or posted (ApprovalStatus > 0 OR TEPosted <> 0), while IDs in element 1
                    ' count every entry. An empty element leaves its SELECT out of the query.
                    ListOfEmployeeIDs = GenDeclerations.gf_GetEmployeeIDsForRequireSubmission(EmpID)

                    If Not ListOfEmployeeIDs(0) = "" Then


                        listOfReqSub = "SELECT TEDate, EmployeeID As EmpID, SUM(AHours) As TEHours FROM TimeEntry WHERE (ApprovalStatus > 0 OR TEPosted <> 0) AND  "

                        listOfReqSub = listOfReqSub & "EmployeeID IN (" & ListOfEmployeeIDs(0) & ") AND "

                        ' The SQL provider takes date literals in single quotes; any other
                        ' provider gets # delimiters.
                        If UCase(GenDeclerations.gs_DataProvider) = "SQL" Then
                            listOfReqSub = listOfReqSub & "(TEDate >= '" & ls_StartDate & "'  AND TEDate <= '" & ls_EndDate & "')"
                        Else
                            listOfReqSub = listOfReqSub & "(TEDate >= #" & ls_StartDate & "#  AND TEDate <= #" & ls_EndDate & "#)"

                        End If

                        ' Grouping by date and employee gives at most one row per employee per
                        ' day, with AHours summed as TEHours. The weekly loop reads only the first
                        ' match for a day, which relies on this grouping.
                        listOfReqSub = listOfReqSub & " Group By TEDATE, EmployeeID"

                    End If
                    ' The two halves are joined with UNION ALL only when both lists are non-empty;
                    ' with one list the query is a single SELECT.
                    If Not (ListOfEmployeeIDs(0) = "") And Not (ListOfEmployeeIDs(1) = "") Then
                        listOfReqSub = listOfReqSub + " UNION ALL "
                    End If

                    If Not ListOfEmployeeIDs(1) = "" Then

                        listOfReqSub = listOfReqSub & "SELECT TEDate, EmployeeID As EmpID, SUM(AHours) As TEHours FROM TimeEntry WHERE "

                        listOfReqSub = listOfReqSub & "EmployeeID IN (" & ListOfEmployeeIDs(1) & ") AND "

                        If UCase(GenDeclerations.gs_DataProvider) = "SQL" Then
                            listOfReqSub = listOfReqSub & "(TEDate >= '" & ls_StartDate & "'  AND TEDate <= '" & ls_EndDate & "')"
                        Else
                            listOfReqSub = listOfReqSub & "(TEDate >= #" & ls_StartDate & "#  AND TEDate <= #" & ls_EndDate & "#)"
                        End If
                        listOfReqSub = listOfReqSub & " Group By TEDATE, EmployeeID"

                    End If

                    'Get the selected EMployees Time completed/Incompleted Details which User Selected
                    'Fetching from Time Entry table
                    cmd = New OleDb.OleDbCommand(listOfReqSub, cnGlobal)
                    ' cnGlobal is opened on demand and left open afterwards.
                    If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                    dr = cmd.ExecuteReader
                    dtEntries = New DataTable
                    ' Load reads the whole result before the reader is closed, so the table can be
                    ' used after the connection moves on.
                    dtEntries.Load(dr)
                    dr.Close()

                    'Get the LIst of Employees to whom Email to be Sent
                    'Fetching from Agent table
                    listOfReqSub = "SELECT * FROM Agent WHERE "
                    ' EmpID is the quoted list built above. This query runs on
                    ' GenDeclerations.ConAG, which this method does not open, so that connection
                    ' must already be open. Only rows with chkEmployee = 1 are loaded, and a
                    ' selected employee without such a row later gets no breakdown.
                    listOfReqSub = listOfReqSub & "EmployeeID IN (" & EmpID & ") AND chkEmployee = 1"
                    With cmd
                        .CommandText = listOfReqSub
                        .Connection = GenDeclerations.ConAG

                    End With
                    dr = cmd.ExecuteReader
                    dtEmployee = New DataTable
                    dtEmployee.Load(dr)
                    cmd.Dispose()
                    dr.Close()
                    dr = Nothing

                End If
            Catch exp As Exception
            End Try

            ' Each pass clears its own view flag before building messages. The loop therefore runs
            ' once per set flag, daily before weekly, and ends with both flags False.
            While GenDeclerations.DailyView = True Or GenDeclerations.WeeklyView = True
                ' This is captured before the pass clears its flag, so it is True only for the
                ' weekly pass. It later decides which grid's selected rows are written to
                ' EmailTracking.
                Dim lb_WeeklyPass As Boolean = Not GenDeclerations.DailyView

                If GenDeclerations.DailyView = True Then
                    rowstoProcess = DailymsgGrid.Selected.Rows.Count
                ElseIf GenDeclerations.WeeklyView = True Then
                    rowstoProcess = WeeklymsgGrid.Selected.Rows.Count
                    If Not forceEmail Then
                        utc_AlertTabs.Tabs("Weekly").Selected = True
                    End If
                End If

                ' The arrays get rowstoProcess + 1 slots, and cnt can reach at most rowstoProcess,
                ' so every selected row fits. ErrorMsg is passed to the senders as the recipient
                ' address array and SelectedEmail as the display name array.
                ReDim SelectedEmail(rowstoProcess)
                ReDim ErrorMsg(rowstoProcess)
                ReDim ExpenseMsg(rowstoProcess)
                ReDim MgrList(rowstoProcess)

                ' A blank message box falls back to the default time card text. In either case
                ' each body is this text followed by the row's Status text, which completes the
                ' text's final status line.
                If MessageTextBox.Text.Trim.Length = 0 Then

                    NotificationMsg = ff_NotificationMessage(False)

                Else
                    NotificationMsg = MessageTextBox.Text

                End If

                If GenDeclerations.DailyView = True Then
                    GenDeclerations.DailyView = False

                    ' Rows with an address fill the next slot directly. For a row without one, a
                    ' forced call prompts for it. If no usable address results, cnt is not
                    ' advanced and the next row overwrites that slot's body, so only rows that
                    ' have addresses are sent.
                    For i = 0 To DailymsgGrid.Selected.Rows.Count - 1

                        If Trim(DailymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text) <> "" Then
                            SelectedEmail(cnt) = DailymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text
                            ExpenseMsg(cnt) = NotificationMsg & DailymsgGrid.Selected.Rows(i).Cells("Status").Text
                            ErrorMsg(cnt) = SelectedEmail(cnt)

                            ' The manager is copied only when a manager address exists and the
                            ' row's CC cell is not False.
                            If Not Trim(DailymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text) = "" And DailymsgGrid.Selected.Rows(i).Cells("CC").Value <> False Then
                                MgrList(cnt) = DailymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text
                            Else
                                MgrList(cnt) = ""
                            End If
                            cnt = cnt + 1

                        Else
                            ID = DailymsgGrid.Selected.Rows(i).Cells("EmployeeID").Text

                            ExpenseMsg(cnt) = NotificationMsg & DailymsgGrid.Selected.Rows(i).Cells("Status").Text


                            If forceEmail Then
                                ' InputBox returns an empty string when cancelled, and that is
                                ' treated as no address.
                                Email = Trim(InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & ID & "." & vbCrLf & "To avoid this message in future, please enter the email address for " & ID & " in" & " BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", My.Resources.ApplicationName))
                            Else
                                Email = String.Empty
                                lblstsBar.Text = "No email id specified for the one or more employee(s)"
                            End If


                            If Email.Length > 0 Then
                                ' The only format check is that both a dot and an at sign occur
                                ' somewhere. Example: x@y is rejected and blanked, while a.b@c is
                                ' accepted.
                                If Email.IndexOf(".") = -1 Or Email.IndexOf("@") = -1 Then
                                    MessageBox.Show("E-mail address must be valid e-mail address format." & Chr(13) & "For example 'someone@brinomex.com'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Email = ""

                                End If

                            End If

                            ' The entered address is written back into the grid cell. The
                            ' EmailTracking pass below therefore finds it, and later sends in this
                            ' session reuse it without prompting.
                            DailymsgGrid.Selected.Rows(i).Cells("EmpEmail").Value = Email
                            SelectedEmail(cnt) = Email

                            ' Unlike the direct case, no manager copy is set when the address
                            ' ended up empty.
                            If Not Trim(DailymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text) = "" And Not Email = "" And DailymsgGrid.Selected.Rows(i).Cells("CC").Value <> False Then

                                MgrList(cnt) = DailymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text

                            Else
                                MgrList(cnt) = ""
                            End If
                            If SelectedEmail(cnt).Trim.Length > 0 Then
                                ErrorMsg(cnt) = SelectedEmail(cnt)
                                cnt = cnt + 1

                            End If
                        End If
                    Next
                ElseIf GenDeclerations.WeeklyView = True Then

                    ' Clearing the flag first ends the While loop after this pass. cnt restarts
                    ' because the arrays were just redimensioned for this pass.
                    GenDeclerations.WeeklyView = False
                    cnt = 0

                    For i = 0 To WeeklymsgGrid.Selected.Rows.Count - 1

                        If Trim(WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text) <> "" Then

                            SelectedEmail(cnt) = WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text
                            ExpenseMsg(cnt) = NotificationMsg & WeeklymsgGrid.Selected.Rows(i).Cells("Status").Text
                            ErrorMsg(cnt) = SelectedEmail(cnt)


                            If Not Trim(WeeklymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text) = "" And WeeklymsgGrid.Selected.Rows(i).Cells("CC").Value <> False Then
                                MgrList(cnt) = WeeklymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text
                            Else
                                MgrList(cnt) = ""
                            End If
                            cnt = cnt + 1

                        Else
                            ID = WeeklymsgGrid.Selected.Rows(i).Cells("EmployeeID").Text

                            ExpenseMsg(cnt) = NotificationMsg & WeeklymsgGrid.Selected.Rows(i).Cells("Status").Text

                            If forceEmail Then
                                Email = Trim(InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & ID & "." & vbCrLf & "To avoid this message in future, please enter the email address for " & ID & " in" & " BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", My.Resources.ApplicationName))

                            Else
                                Email = String.Empty
                                lblstsBar.Text = "No email id specified for the one or more employee(s)"

                            End If


                            If Email.Length > 0 Then
                                If Email.IndexOf(".") = -1 Or Email.IndexOf("@") = -1 Then
                                    MessageBox.Show("E-mail address must be valid e-mail address format." & Chr(13) & "For example 'someone@brinomex.com'",
                                        "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Email = ""

                                End If

                            End If
                            WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Value = Email
                            SelectedEmail(cnt) = Email
                            If Not Trim(WeeklymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text) = "" And Not Email = "" And WeeklymsgGrid.Selected.Rows(i).Cells("CC").Value <> False Then
                                MgrList(cnt) = WeeklymsgGrid.Selected.Rows(i).Cells("MgrEmail").Text


                            Else
                                MgrList(cnt) = ""

                            End If
                            If SelectedEmail(cnt).Trim.Length > 0 Then
                                ErrorMsg(cnt) = SelectedEmail(cnt)
                                cnt = cnt + 1

                            End If
                        End If
                        ' Each weekly row builds its seven-day breakdown inside its own Try. Any
                        ' failure, such as no Agent row for the employee or an unparsable date or
                        ' hours value, is discarded, and that row's email goes out without the
                        ' breakdown.
                        Try
                            ' Only rows that ended up with an address get a breakdown, which
                            ' ensures this row has just filled slot cnt - 1.
                            If WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Value & "" <> "" Then

                                ' Eight slots hold seven days; the last slot stays empty and is
                                ' skipped when the lines are joined.
                                ReDim TimeCardEntryMsg(7)

                                'Get the Weekly Message for Timecard

                                PkgMessage = vbCrLf & vbCrLf & "Time Card Details.." & vbCrLf & vbCrLf

                                Dim DSep As String
                                ' Outside en-US, ls_StartDate is treated as month first, and its
                                ' first two parts are swapped before parsing. The first Try only
                                ' probes whether the value splits on the culture's date separator,
                                ' and any exception there falls back to '/'. Example: parts M, D
                                ' and Y become D, M and Y joined by the chosen separator, which
                                ' CDate then reads in the current culture.
                                If CultureInfo.CurrentCulture.Name <> "en-US" Then
                                    DSep = CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
                                    Try

                                        DDate = CDate(ls_StartDate.Split(CChar(DSep))(1))
                                    Catch dateExp As Exception
                                        'assign default separator '/'
                                        DSep = "/"

                                    End Try
                                    Dim dateStrrelatedtoUserCulture As String = (ls_StartDate.Split(CChar(DSep))(1)) & DSep & (ls_StartDate.Split(CChar(DSep))(0)) & DSep & (ls_StartDate.Split(CChar(DSep))(2))
                                    DDate = CDate(dateStrrelatedtoUserCulture)
                                Else
                                    ' In en-US the stored start date is parsed as it stands.
                                    DDate = CDate(ls_StartDate)
                                End If

                                EmpID = WeeklymsgGrid.Selected.Rows(i).Cells("EmployeeID").Value & ""

                                ' Takes the first Agent row for this employee. With no row,
                                ' indexing element 0 throws and the row's Try drops the breakdown.
                                DRequest = dtEmployee.Select("EmployeeID = '" & Replace(EmpID, "'", "''") & "'")(0)


                                ' ws is reused here as the day counter, running from 0 through 6.
                                ws = 0
                                Do
                                    ' The date becomes text in the current culture's default
                                    ' format and is compared as a literal with the TEDate column,
                                    ' so a day matches only when the two renderings agree.
                                    StrTEDate = DDate
                                    SelectedEntries = dtEntries.Select("EmpID='" & Replace(EmpID, "'", "''") & "' AND TEDate='" & StrTEDate & "'")

                                    ' With vbSunday as the first day, Weekday gives 1 for Sunday
                                    ' through 7 for Saturday. That number selects the matching wd
                                    ' flag and HrsOn quota columns below.
                                    Dim WS2 As Integer = Weekday(DDate, vbSunday)


                                    ' TEError codes for the day: 0 when logged hours reach the
                                    ' quota, 1 when some hours are logged but fewer, 2 when it is
                                    ' a working day with no entries, and 3 when the day is not a
                                    ' working day. Example: HrsOnMon 8 with 6 hours logged gives
                                    ' 1, 8 hours gives 0, and no row gives 2.
                                    Select Case WS2 'Select case for WEEKDAY

                                        Case 1
                                            ' A day counts as working only when its flag reads as
                                            ' the text 1; WorkDHours then holds the scheduled
                                            ' hours as text.
                                            If (DRequest("wdSunday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnSun"))

                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2

                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnSun")) Then

                                                    TEError = 0

                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                ' Non-working days show a quota of 0, whatever hours
                                                ' were logged.
                                                WorkDHours = 0

                                                TEError = 3
                                            End If
                                        Case 2
                                            If (DRequest("wdMonday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnMon"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2
                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnMon")) Then
                                                    TEError = 0
                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3

                                            End If
                                        Case 3
                                            If (DRequest("wdTuesday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnTue"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2

                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnTue")) Then
                                                    TEError = 0

                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3

                                            End If
                                        Case 4
                                            If (DRequest("wdWednesday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnWed"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2

                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnWed")) Then
                                                    TEError = 0


                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3

                                            End If
                                        Case 5
                                            If (DRequest("wdThursday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnThu"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2


                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnThu")) Then
                                                    TEError = 0


                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3


                                            End If
                                        Case 6
                                            If (DRequest("wdFriday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnFri"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2


                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnFri")) Then
                                                    TEError = 0

                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3


                                            End If
                                        Case 7
                                            If (DRequest("wdSaturday") & "" = "1") Then
                                                WorkDHours = Double.Parse(DRequest("HrsOnSat"))
                                                If SelectedEntries.Length = 0 Then
                                                    TEError = 2


                                                ElseIf Double.Parse(SelectedEntries(0)("TEHours")) >= Double.Parse(DRequest("HrsOnSat")) Then
                                                    TEError = 0


                                                Else
                                                    TEError = 1
                                                End If


                                            Else
                                                WorkDHours = 0
                                                TEError = 3


                                            End If
                                    End Select
                                    ' Each line reads day name, tab, logged hours over scheduled
                                    ' hours, then the verdict. Example: a Monday with 6 of 8 hours
                                    ' gives "Monday<tab> : 6 / 8 - Incomplete."
                                    If TEError = 0 Then
                                        TimeCardEntryMsg(ws) = DDate.DayOfWeek.ToString & vbTab & " : " & SelectedEntries(0)("TEHours") & " / "
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) + WorkDHours

                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) & " - " & "Complete."

                                    ElseIf TEError = 1 Then
                                        TimeCardEntryMsg(ws) = DDate.DayOfWeek.ToString & vbTab & " : " & SelectedEntries(0)("TEHours") & " / "
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) + WorkDHours

                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) & " - " & "Incomplete."

                                    ElseIf TEError = 2 Then

                                        ' Missing days show 0 logged because no TimeEntry row
                                        ' matched.
                                        TimeCardEntryMsg(ws) = DDate.DayOfWeek.ToString & vbTab & " : " & "0 / "
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) + WorkDHours
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) & " - " & "Missing."

                                    ElseIf TEError = 3 Then
                                        ' Hours logged on a non-working day are still shown, or 0
                                        ' when there are none.
                                        If SelectedEntries.Length = 0 Then
                                            NonWorkHours = 0
                                        Else
                                            NonWorkHours = SelectedEntries(0)("TEHours")
                                        End If
                                        TimeCardEntryMsg(ws) = DDate.DayOfWeek.ToString & vbTab & " : " & NonWorkHours & " / "
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) + WorkDHours
                                        TimeCardEntryMsg(ws) = TimeCardEntryMsg(ws) & " - " & "Non-Working Day."

                                    End If

                                    ' Advances one calendar day, so the seven iterations cover the
                                    ' week that starts at the start date.
                                    DDate = DateAdd(DateInterval.Day, 1, DDate)
                                    ws += 1
                                Loop While ws <= 6

                                ' Only filled lines are appended, each followed by a line break.
                                For ws = 0 To TimeCardEntryMsg.Length - 1
                                    If TimeCardEntryMsg(ws) <> "" Then
                                        PkgMessage = PkgMessage & TimeCardEntryMsg(ws) & vbCrLf
                                    End If
                                Next

                                UserLanguage = System.Globalization.CultureInfo.CurrentCulture.Name

                                ' DayOfWeek.ToString yields English day names, so for fi-FI they
                                ' are replaced in the finished text; other cultures keep the
                                ' English names.
                                Select Case UserLanguage
                                    Case "fi-FI"

                                        PkgMessage = PkgMessage.Replace("Sunday", "Sunnuntai")
                                        PkgMessage = PkgMessage.Replace("Monday", "Maanantai")
                                        PkgMessage = PkgMessage.Replace("Tuesday", "Tiistai")
                                        PkgMessage = PkgMessage.Replace("Wednesday", "Keskiviikko")
                                        PkgMessage = PkgMessage.Replace("Thursday", "Torstai")
                                        PkgMessage = PkgMessage.Replace("Friday", "Perjantai")
                                        PkgMessage = PkgMessage.Replace("Saturday", "Lauantai")


                                End Select
                                ' The breakdown is appended to the body in slot cnt - 1, the slot
                                ' this row has just filled.
                                If cnt >= 0 Then

                                    ExpenseMsg(cnt - 1) = ExpenseMsg(cnt - 1) & PkgMessage

                                End If
                            End If
                        Catch exp As Exception
                        End Try

                    Next
                End If
                ' Nothing is sent when no row produced an address. A gs_EmailUsing value of MAPI
                ' picks the MAPI sender and any other value picks SMTP. Both senders receive cnt
                ' as the count, so only the filled slots are used.
                If cnt > 0 Then
                    If GenDeclerations.gs_EmailUsing = "MAPI" Then
                        EmailSent = sendBRINOMEXMessages("", "", SelectedEmail, ErrorMsg, cnt, "Reminder - Your BillQuick Time Card", ExpenseMsg, MgrList)
                    Else
                        EmailSent = sendBRINOMEXMessagesViaSMTP(SelectedEmail, ErrorMsg, cnt, "Reminder - Your BillQuick Time Card", ExpenseMsg, MgrList)

                    End If
                End If

                ' Tracking and the daily counter depend on EmailSent being 1, which each sender
                ' returns only after every message of its batch went through.
                If EmailSent = 1 Then

                    If cnt > 0 Then

                        'get data from the email tracking table
                        cmd = New OleDb.OleDbCommand
                        With cmd
                            .CommandType = CommandType.Text
                            .Connection = GenDeclerations.ConAG
                        End With


                        ' The MakeUSDATE result is placed between # marks, the date literal form
                        ' used by all the EmailTracking statements here.
                        USDate = MakeUSDATE(Now)


                        Email = ""


                        ' The weekly pass records one tracking update per selected weekly row,
                        ' provided GenDeclerations.Weekly_AgentMsg holds rows. Rows missing an ID
                        ' or an address are skipped.
                        If lb_WeeklyPass AndAlso Not (GenDeclerations.Weekly_AgentMsg Is Nothing) AndAlso GenDeclerations.Weekly_AgentMsg.Rows.Count > 0 Then
                            For trackIndex = 0 To WeeklymsgGrid.Selected.Rows.Count - 1
                                EmployeeId = WeeklymsgGrid.Selected.Rows(trackIndex).Cells("EmployeeID").Text & ""
                                Email = WeeklymsgGrid.Selected.Rows(trackIndex).Cells("EmpEmail").Text & ""
                                If EmployeeId = "" Or Email = "" Then
                                    Continue For
                                End If

                                ' The ID is passed through gf_CleanString before it is pasted into
                                ' the SQL text.
                                EmployeeId = gf_CleanString(WeeklymsgGrid.Selected.Rows(trackIndex).Cells("EmployeeID").Text & "")

                                'Set Status  to zero if notiification type is time card
                                Status = WeeklymsgGrid.Selected.Rows(trackIndex).Cells("Status").Text
                                ' EmailType is 0 when the status text contains Incomplete and 1
                                ' otherwise. The String receives the number and is written into
                                ' the SQL unquoted.
                                If Status.Contains("Incomplete") Then
                                    Status = 0
                                Else
                                    Status = 1
                                End If

                                ' EmailTracking keeps one row per employee, day and type. If the
                                ' count query finds none, a row is inserted with a count of 1;
                                ' otherwise CountofEmailsSent grows by one. Example: a second
                                ' Incomplete reminder to the same employee today turns 1 into 2.
                                ' Errors from either statement are discarded.
                                SelectSQL = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID='"

                                SelectSQL = SelectSQL & EmployeeId & "' AND "
                                SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status

                                cmd.CommandText = SelectSQL

                                If cmd.ExecuteScalar = 0 Then
                                    ' Make new Sql
                                    SelectSQL = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                    SelectSQL = SelectSQL & "VALUES("
                                    SelectSQL = SelectSQL & "'" & EmployeeId & "', #" & USDate & "#, " & Status & ", 1"
                                    SelectSQL = SelectSQL & ");"
                                    cmd.CommandText = SelectSQL
                                    Try
                                        cmd.ExecuteNonQuery()
                                    Catch exp As Exception

                                    End Try

                                Else
                                    'Update
                                    SelectSQL = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID='"

                                    SelectSQL = SelectSQL & EmployeeId & "' AND "
                                    SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status

                                    cmd.CommandText = SelectSQL
                                    Try
                                        cmd.ExecuteNonQuery()
                                    Catch exp As Exception

                                    End Try

                                End If

                            Next
                        End If


                        ' The daily branch mirrors the weekly one: it reads the daily grid's
                        ' selected rows when GenDeclerations.Daily_AgentMsg holds rows.
                        If Not lb_WeeklyPass AndAlso Not (GenDeclerations.Daily_AgentMsg Is Nothing) AndAlso GenDeclerations.Daily_AgentMsg.Rows.Count > 0 Then

                            For trackIndex = 0 To DailymsgGrid.Selected.Rows.Count - 1
                                EmployeeId = DailymsgGrid.Selected.Rows(trackIndex).Cells("EmployeeID").Text & ""
                                Email = DailymsgGrid.Selected.Rows(trackIndex).Cells("EmpEmail").Text & ""


                                If EmployeeId = "" Or Email = "" Then
                                    Continue For
                                End If

                                EmployeeId = gf_CleanString(DailymsgGrid.Selected.Rows(trackIndex).Cells("EmployeeID").Text & "")

                                'Set Status  to zero if notiification type is time card
                                Status = DailymsgGrid.Selected.Rows(trackIndex).Cells("Status").Text
                                If Status.Contains("Incomplete") Then
                                    Status = 0
                                Else
                                    Status = 1
                                End If

                                SelectSQL = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID='"

                                SelectSQL = SelectSQL & EmployeeId & "' AND "
                                SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status

                                cmd.CommandText = SelectSQL

                                If cmd.ExecuteScalar = 0 Then
                                    ' Make new Sql

                                    SelectSQL = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                    SelectSQL = SelectSQL & "VALUES("
                                    SelectSQL = SelectSQL & "'" & EmployeeId & "', #" & USDate & "#, " & Status & ", 1"
                                    SelectSQL = SelectSQL & ");"
                                    cmd.CommandText = SelectSQL

                                    Try
                                        cmd.ExecuteNonQuery()

                                    Catch exp2 As Exception
                                    End Try

                                Else
                                    'Update
                                    SelectSQL = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID='"

                                    SelectSQL = SelectSQL & EmployeeId & "' AND "
                                    SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status
                                    cmd.CommandText = SelectSQL
                                    Try
                                        cmd.ExecuteNonQuery()
                                    Catch exp2 As Exception

                                    End Try

                                End If


                            Next
                        End If

                        cmd = Nothing
                        lblstsBar.Text = "Email notification sent successfully"

                        ' The counter grows by one per sent batch, not per recipient. Example: ten
                        ' employees emailed in one weekly pass add 1 toward MAXTCEMAILS, and a
                        ' click that runs both passes adds 2.
                        NoOfEmailsSent = NoOfEmailsSent + 1
                        regDeclarations.gp_WritetoReg("NOOFTCEMAILSSENT", CStr(NoOfEmailsSent))

                    End If

                End If


            End While


            ' After the loop both flags are False. The flag that matches the selected tab is
            ' restored because selection, search, printing and the next send all read these flags.
            If utc_AlertTabs.Tabs("Weekly").Selected Then
                GenDeclerations.WeeklyView = True
            Else
                GenDeclerations.DailyView = True
            End If

            If forceEmail = True Then
                forceEmail = False

            End If
        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "", True)

        End Try
    End Sub

    ''' <summary>
    ''' Expense-log counterpart of fp_EmailClick for the selected rows of grid_ExpMonitor. It keeps
    ''' its own daily counter under the EL setting keys, adds no weekly breakdown, and records
    ''' tracking rows with EmailType 2. The kEmail tool runs it right after the time card method,
    ''' and both calls are forced.
    ''' </summary>
    Public Sub fp_EL_EmailClick(Optional ByVal forceEmail As Boolean = False)

        Dim i As Short
        Dim cnt As Short
        Dim NotificationMsg As String
        Dim ID As String
        Dim SelectSQL As String
        Dim rowstoProcess As Short
        Dim cmd As OleDb.OleDbCommand
        Dim SelectedEmail() As String
        Dim ErrorMsg() As String
        Dim ExpenseMsg() As String
        Dim MgrList() As String
        Dim USDate As String
        Dim trackIndex As Integer

        Dim EmployeeId As String
        Dim Status As String
        Dim Email As String
        Dim EmailSent As Short
        Dim string1 As String

        Try

            Dim NoOfEmailsSent As Integer
            Dim ManEmailLimit As Integer
            Dim Remaining As Integer

            'Expense log
            cnt = 0

            'Reset the email count when the date changes
            string1 = regDeclarations.gf_GetRegSetting("LASTELEMAILDATE", "")

            ' With no stored date, the empty value differs from today's date, so the count is
            ' reset on first use as well.
            If string1 <> GenDeclerations.gf_GetDecimalDate(Now.Date) Then
                regDeclarations.gp_WritetoReg("LASTELEMAILDATE", GenDeclerations.gf_GetDecimalDate(Now.Date))
                regDeclarations.gp_WritetoReg("NOOFELEMAILSSENT", "0")

            End If

            NoOfEmailsSent = regDeclarations.gf_GetRegSetting("NOOFELEMAILSSENT", "0")
            ManEmailLimit = regDeclarations.gf_GetRegSetting("MAXELEMAILS", "5")

            If Not IsNumeric(ManEmailLimit) And Not IsNumeric(NoOfEmailsSent) Then
                ManEmailLimit = 100
            End If

            If Not IsNumeric(NoOfEmailsSent) Then
                NoOfEmailsSent = 0
            End If

            ' Example: MAXELEMAILS 5 with 4 batches sent today leaves Remaining 1, so one more
            ' unforced batch may go.
            Remaining = ManEmailLimit - NoOfEmailsSent

10:
            If Remaining < 1 And forceEmail = False Then
                lblstsBar.Text = "Maximum email limit/day reached"
                Exit Sub
            End If

            If grid_ExpMonitor.Selected.Rows.Count > 0 Then
                rowstoProcess = grid_ExpMonitor.Selected.Rows.Count
            End If

            ' With nothing selected here, the method returns quietly if a time card grid has a
            ' selection, because the combined kEmail click has already handled those rows. Only
            ' when no grid has a selection is "Nothing is selected" shown.
            If rowstoProcess = 0 Then
                If WeeklymsgGrid.DataSource IsNot Nothing AndAlso WeeklymsgGrid.Selected.Rows.Count > 0 Then
                    Exit Sub
                ElseIf DailymsgGrid.DataSource IsNot Nothing AndAlso DailymsgGrid.Selected.Rows.Count > 0 Then
                    Exit Sub
                End If
                lblstsBar.Text = "Nothing is selected"
                Exit Sub

            End If


            ' Uses the same slot layout as the time card method: rowstoProcess + 1 slots, ErrorMsg
            ' for addresses, SelectedEmail for display names, and cnt as the filled count.
            ReDim SelectedEmail(rowstoProcess)
            ReDim ErrorMsg(rowstoProcess)
            ReDim ExpenseMsg(rowstoProcess)
            ReDim MgrList(rowstoProcess)

            ' The expense text box holds a separate message; a blank box falls back to the expense
            ' default.
            If txt_ELMessage.Text.Trim.Length = 0 Then

                NotificationMsg = ff_NotificationMessage(True)
            Else
                NotificationMsg = txt_ELMessage.Text

            End If

            If rowstoProcess > 0 Then

                ' The expense tab is brought forward only when neither time card grid is bound, so
                ' a time card tab that is in use stays selected.
                If WeeklymsgGrid.DataSource Is Nothing AndAlso DailymsgGrid.DataSource Is Nothing Then
                    utc_AlertTabs.Tabs("Expense Monitoring").Selected = True
                End If

                For i = 0 To grid_ExpMonitor.Selected.Rows.Count - 1

                    ' Addresses are handled as in the time card grids. Direct addresses fill a
                    ' slot, missing ones are prompted for only when forced, and unusable results
                    ' leave cnt unchanged so the slot is reused.
                    If Trim(grid_ExpMonitor.Selected.Rows(i).Cells("EmpEmail").Text) <> "" Then
                        SelectedEmail(cnt) = grid_ExpMonitor.Selected.Rows(i).Cells("EmpEmail").Text
                        ExpenseMsg(cnt) = NotificationMsg & grid_ExpMonitor.Selected.Rows(i).Cells("Status").Text
                        ErrorMsg(cnt) = SelectedEmail(cnt)

                        If Not Trim(grid_ExpMonitor.Selected.Rows(i).Cells("MgrEmail").Text) = "" And grid_ExpMonitor.Selected.Rows(i).Cells("CC").Value <> False Then
                            MgrList(cnt) = grid_ExpMonitor.Selected.Rows(i).Cells("MgrEmail").Text
                        Else
                            MgrList(cnt) = ""
                        End If
                        cnt = cnt + 1

                    Else
                        ID = grid_ExpMonitor.Selected.Rows(i).Cells("EmployeeID").Text

                        ExpenseMsg(cnt) = NotificationMsg & grid_ExpMonitor.Selected.Rows(i).Cells("Status").Text
                        If forceEmail Then
                            Email = Trim(InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & ID & "." & vbCrLf & "To avoid this message in future, please enter the email address for " & ID & " in" & " BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", My.Resources.ApplicationName))
                        Else
                            Email = String.Empty
                            lblstsBar.Text = "No email id specified for the one or more employee(s)"

                        End If

                        If Email.Length > 0 Then
                            If Email.IndexOf(".") = -1 Or Email.IndexOf("@") = -1 Then
                                MessageBox.Show("E-mail address must be valid e-mail address format." & Chr(13) & "For example 'someone@brinomex.com'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Email = ""

                            End If

                        End If

                        grid_ExpMonitor.Selected.Rows(i).Cells("EmpEmail").Value = Email
                        SelectedEmail(cnt) = Email

                        If Not Trim(grid_ExpMonitor.Selected.Rows(i).Cells("MgrEmail").Text) = "" And Not Email = "" And grid_ExpMonitor.Selected.Rows(i).Cells("CC").Value <> False Then
                            MgrList(cnt) = grid_ExpMonitor.Selected.Rows(i).Cells("MgrEmail").Text

                        Else
                            MgrList(cnt) = ""

                        End If
                        If SelectedEmail(cnt).Trim.Length > 0 Then
                            ErrorMsg(cnt) = SelectedEmail(cnt)
                            cnt = cnt + 1

                        End If
                    End If


                Next

            End If
            If cnt > 0 Then
                If GenDeclerations.gs_EmailUsing = "MAPI" Then
                    ' The subject uses the custom expense log label.
                    EmailSent = sendBRINOMEXMessages("", "", SelectedEmail, ErrorMsg, cnt, "Reminder - Your BillQuick " + gs_ExpenseLog_CusLabels(0), ExpenseMsg, MgrList)
                Else
                    EmailSent = sendBRINOMEXMessagesViaSMTP(SelectedEmail, ErrorMsg, cnt, "Reminder - Your BillQuick " + gs_ExpenseLog_CusLabels(0), ExpenseMsg, MgrList)
                End If

            End If
            If EmailSent = 1 Then

                If cnt > 0 Then

                    'get data from the email tracking table
                    cmd = New OleDb.OleDbCommand
                    With cmd
                        .CommandType = CommandType.Text
                        .Connection = GenDeclerations.ConAG
                    End With


                    USDate = MakeUSDATE(Now)


                    Email = ""

                    ' Tracking requires GenDeclerations.ExpMonitor_Msg to exist and the grid to
                    ' have rows. Selected rows without an ID or an address are skipped.
                    If GenDeclerations.ExpMonitor_Msg IsNot Nothing AndAlso grid_ExpMonitor.Rows.Count > 0 Then
                        For trackIndex = 0 To grid_ExpMonitor.Selected.Rows.Count - 1

                            EmployeeId = grid_ExpMonitor.Selected.Rows(trackIndex).Cells("EmployeeID").Text & ""
                            Email = grid_ExpMonitor.Selected.Rows(trackIndex).Cells("EmpEmail").Text & ""

                            If EmployeeId = "" Or Email = "" Then
                                Continue For
                            End If

                            EmployeeId = gf_CleanString(grid_ExpMonitor.Selected.Rows(trackIndex).Cells("EmployeeID").Text & "")

                            'Set Status  to bqExpense to show in form
                            Status = 2


                            ' Uses the same count-then-insert-or-increment pattern as the time
                            ' card tracking, with EmailType 2 in every case.
                            SelectSQL = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID='"

                            SelectSQL = SelectSQL & EmployeeId & "' AND "
                            SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status

                            cmd.CommandText = SelectSQL

                            If cmd.ExecuteScalar = 0 Then
                                ' Make new Sql

                                SelectSQL = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                SelectSQL = SelectSQL & "VALUES("
                                SelectSQL = SelectSQL & "'" & EmployeeId & "', #" & USDate & "#, " & Status & ", 1"
                                SelectSQL = SelectSQL & ");"
                                cmd.CommandText = SelectSQL

                                Try
                                    cmd.ExecuteNonQuery()

                                Catch exp2 As Exception
                                End Try


                            Else
                                'Update
                                SelectSQL = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID='"

                                SelectSQL = SelectSQL & EmployeeId & "' AND "
                                SelectSQL = SelectSQL & "TrackingDate=#" & USDate & "# AND EmailType=" & Status
                                cmd.CommandText = SelectSQL
                                Try
                                    cmd.ExecuteNonQuery()

                                Catch exp2 As Exception
                                End Try


                            End If


                        Next

                        ' The per-day counter is raised inside the tracking condition above, so a
                        ' sent batch counts only when ExpMonitor_Msg exists and the grid has rows.
                        NoOfEmailsSent = NoOfEmailsSent + 1
                        regDeclarations.gp_WritetoReg("NOOFELEMAILSSENT", CStr(NoOfEmailsSent))

                        lblstsBar.Text = "Email notification sent successfully"
                        If WeeklymsgGrid.DataSource Is Nothing OrElse WeeklymsgGrid.Selected.Rows.Count > 0 Then

                            If DailymsgGrid.DataSource Is Nothing OrElse DailymsgGrid.Selected.Rows.Count > 0 Then
                                forceEmail = False
                            End If
                        End If
                    End If

                    cmd = Nothing
                End If
            End If
        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the kSearch text in EmployeeID, EmpLName or EmpFName through gp_FindRow. The
    ''' expense tab is tested by its key first, because switching to it leaves the daily and weekly
    ''' flags unchanged. Empty search text or an empty grid returns silently; a completed search
    ''' with no hit shows a message.
    ''' </summary>
    Private Sub fp_searchRow()

        If CType(TB.Tools("kSearch"), TextBoxTool).Text = "" Then

            Exit Sub
        Else
            Dim row_found As Boolean = False
            If utc_AlertTabs.SelectedTab.Key.ToString = "Expense Monitoring" Then
                If grid_ExpMonitor.Rows.Count > 0 Then
                    row_found = gp_FindRow(grid_ExpMonitor, CType(TB.Tools("kSearch"), TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
                Else
                    Exit Sub
                End If
            ElseIf GenDeclerations.DailyView Then

                If DailymsgGrid.Rows.Count >= 1 Then
                    row_found = gp_FindRow(DailymsgGrid, CType(TB.Tools("kSearch"), TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
                Else
                    Exit Sub
                End If

            ElseIf GenDeclerations.WeeklyView Then
                If WeeklymsgGrid.Rows.Count >= 1 Then
                    row_found = gp_FindRow(WeeklymsgGrid, CType(TB.Tools("kSearch"), TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
                Else
                    Exit Sub
                End If

            End If

            If row_found = False Then
                MessageBox.Show("No matching record exists for that " + gs_Employee_CusLabels(0) + ".", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Select-all for the time card grids only; unlike fp_SelectAllClick it leaves the expense grid
    ''' alone.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim i As Short
            Cursor.Current = Cursors.WaitCursor


            If GenDeclerations.DailyView = True Then

                DailymsgGrid.BeginUpdate()
                For i = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows(i).Selected = True

                Next
                DailymsgGrid.EndUpdate()

            ElseIf GenDeclerations.WeeklyView = True Then

                WeeklymsgGrid.BeginUpdate()
                For i = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows(i).Selected = True

                Next
                WeeklymsgGrid.EndUpdate()

            End If

        Catch exp As Exception

            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)

        Finally

            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Deselect-all for the time card grids only, with the daily grid taking precedence when both
    ''' flags are set.
    ''' </summary>
    Private Sub cmdDeSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim i As Short
            Cursor.Current = Cursors.WaitCursor

            If GenDeclerations.DailyView = True Then

                DailymsgGrid.BeginUpdate()

                For i = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows(i).Selected = False

                Next
                DailymsgGrid.EndUpdate()

            ElseIf GenDeclerations.WeeklyView = True Then

                WeeklymsgGrid.BeginUpdate()

                For i = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows(i).Selected = False

                Next
                WeeklymsgGrid.EndUpdate()

            End If

        Catch exp As Exception

            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)

        Finally

            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub frmAgentMsg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Prepares the form. It builds the caption from custom labels, raises gb_AgentMsgLoad (lowered
    ''' again when the form closes), restores saved geometry and the autofit state, selects first
    ''' rows, and loads the saved message texts.
    ''' </summary>
    Private Sub frmAgentMsg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            TB.Toolbars(0).Settings.CaptionPlacement = Infragistics.Win.TextPlacement.BelowImage

            Me.Text = "Incomplete " & gs_TimeEntry_CusLabels(0) & " & " & gs_ExpenseLog_CusLabels(0) & " Reminders"
            Me.BackColor = gc_formColor
            GenDeclerations.gb_AgentMsgLoad = True

            gp_SetTabs(utc_AlertTabs)
            ' Selecting the Weekly tab fires SelectedTabChanged, which sets the weekly flag and
            ' overwrites MessageTextBox with the default. The saved text is therefore loaded
            ' further down, after this step.
            utc_AlertTabs.Tabs("Weekly").Selected = True

            ' A stored State of Maximized restores a maximized window. Any other value restores
            ' the saved Top, Left, Width and Height, with the current values as defaults.
            If CDbl(regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "State", "0")) <> FormWindowState.Maximized Then
                Me.Top = regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "Top", CStr(Me.Top))
                Me.Left = regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "Left", CStr(Me.Left))
                Me.Width = regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "Width", CStr(Me.Width))
                Me.Height = regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "Height", CStr(Me.Height))
            Else
                Me.WindowState = FormWindowState.Maximized
            End If
            ' The saved AFC value defaults to 1, which converts to a checked state.
            CType(Me.TB.Tools("kAutoFit"), StateButtonTool).Checked = regDeclarations.gf_GetRegSetting(My.Resources.ProductCode, Me.Name, "AFC", "1")

            ' The sound plays only when frmAgent is not in its normal window state.
            If frmAgent.WindowState <> FormWindowState.Normal Then
                gp_playSound(regDeclarations.AppPath & "\bqsnd1.wav")
            End If

            ' First rows are selected and activated through DefInstance, which must be this
            ' instance for the selection to show.
            If DefInstance.WeeklymsgGrid.Rows.Count >= 1 Then
                DefInstance.WeeklymsgGrid.Rows(0).Selected = True
                DefInstance.WeeklymsgGrid.Rows(0).Activated = True
            End If

            If DefInstance.DailymsgGrid.Rows.Count >= 1 Then
                DefInstance.DailymsgGrid.Rows(0).Selected = True
                DefInstance.DailymsgGrid.Rows(0).Activated = True
            End If

            Dim NotificationMsg As String
            Dim NotificationMsgEL As String
            NotificationMsg = ff_NotificationMessage(False)
            NotificationMsgEL = ff_NotificationMessage(True)

            ' Saved texts default to the generated messages. A saved text that differs from its
            ' default gets one space appended on each load.
            txt_ELMessage.Text = regDeclarations.gf_GetRegSetting("MessageBodyEL", NotificationMsgEL)
            If txt_ELMessage.Text <> NotificationMsgEL Then txt_ELMessage.Text = txt_ELMessage.Text & " "

            MessageTextBox.Text = regDeclarations.gf_GetRegSetting("MessageBody", NotificationMsg)
            If MessageTextBox.Text <> NotificationMsg Then MessageTextBox.Text = MessageTextBox.Text & " "

            ' A blank saved message is replaced by the default text.
            If MessageTextBox.Text.Trim.Length = 0 Then

                MessageTextBox.Text = NotificationMsg

            End If

            If GenDeclerations.objBQInstrumentGlobal IsNot Nothing Then
                GenDeclerations.objBQInstrumentGlobal.StartUsageTrack(Me.Name)
            End If
            ' With neither time card grid bound, the expense tab is shown. Selecting it makes
            ' SelectedTabChanged reset txt_ELMessage, so the loaded text is kept and put back
            ' afterwards.
            If WeeklymsgGrid.DataSource Is Nothing AndAlso DailymsgGrid.DataSource Is Nothing Then
                Dim ls_ELMsg As String = txt_ELMessage.Text
                utc_AlertTabs.Tabs("Expense Monitoring").Selected = True
                txt_ELMessage.Text = ls_ELMsg
            End If
        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)
        Finally
            ' Application.DoEvents runs whether or not loading failed.
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Saves geometry and texts for the next Load. A minimized window is first set to Normal so its
    ''' bounds are saved with State 0. A maximized window saves only State 2 and keeps the
    ''' previously stored bounds. gb_AgentMsgLoad is cleared in Finally, even when saving fails.
    ''' </summary>
    Private Sub frmAgentMsg_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.FormClosed
        Try

            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal

            If Me.WindowState = FormWindowState.Normal Then
                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "Top", Me.Top)
                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "Height", Me.Height)
                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "Width", Me.Width)
                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "Left", Me.Left)
                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "State", "0")

            ElseIf Me.WindowState = FormWindowState.Maximized Then

                regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "State", "2")
            End If

            ' The autofit state and both message bodies are stored for Load to restore.
            regDeclarations.gf_SaveRegSetting(My.Resources.ProductCode, Me.Name, "AFC", CType(Me.TB.Tools("kAutoFit"), StateButtonTool).Checked)
            regDeclarations.gp_WritetoReg("MessageBody", MessageTextBox.Text)
            regDeclarations.gp_WritetoReg("MessageBodyEL", txt_ELMessage.Text)
        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)
        Finally
            GenDeclerations.gb_AgentMsgLoad = False
        End Try
    End Sub

    ''' <summary>
    ''' Sends one SMTP message per filled slot, from the EmailFrom setting to recAddress(i) with
    ''' Body(i), plus an optional copy to cc(i). It returns 1 once all messages are sent. A blank
    ''' sender address shows a warning and returns 0. The first failing message stops the batch,
    ''' returns 0 and names that address; messages before it have already been sent.
    ''' </summary>
    Private Function sendBRINOMEXMessagesViaSMTP(ByRef recName() As String, ByRef recAddress() As String, ByVal recCount As Short, ByVal Subject As String, ByRef Body() As String, cc() As String) As Short

        Dim i As Short
        Dim FromA As String
        Dim SmptServer As String
        Dim SmptPort As String
        Dim mailMessage As MailMessage
        Dim SMPTServerName As String
        Dim SmptClient As New SmtpClient()
        Dim Credentials As System.Net.NetworkCredential

        Try

            FromA = regDeclarations.gf_GetRegSetting("EmailFrom", "")

            ' Exit Try skips the loop and leaves the function at its default result of 0.
            If FromA.Trim = "" Then
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If
            ' Host and port are set only when their settings are non-empty; otherwise SmtpClient
            ' keeps its own defaults.
            SMPTServerName = regDeclarations.gf_GetRegSetting("SMTPServer", "")
            If SMPTServerName.Trim <> "" Then
                SmptClient.Host = SMPTServerName
                SmptServer = SMPTServerName
            End If

            Dim SmtpPortNumber As String
            SmtpPortNumber = regDeclarations.gf_GetRegSetting("SMTPPort", "")
            If SmtpPortNumber.Trim <> "" Then
                ' The port text is converted to Integer on assignment, so a non-numeric value
                ' throws into the Catch and fails the batch.
                SmptClient.Port = SmtpPortNumber
                SmptPort = SmtpPortNumber
            End If

            ' recCount is the caller's filled-slot count, so only slots 0 to recCount - 1 are
            ' sent.
            For i = 0 To recCount - 1

                ' The MailMessage constructor parses both addresses, so a malformed sender or
                ' recipient throws here and fails the batch at that message.
                mailMessage = New System.Net.Mail.MailMessage(FromA, recAddress(i), Subject, Body(i))
                If cc(i) <> "" Then
                    mailMessage.CC.Add(cc(i))
                End If

                ' UseDefaultCredentials starts False for every message; only the NTLM branch below
                ' turns it on.
                SmptClient.UseDefaultCredentials = False

                Dim SMTPAuthentication As String

                SMTPAuthentication = regDeclarations.gf_GetRegSetting("Authenticate", "False")

                ' Any Authenticate value other than the exact text False makes each message
                ' re-read the server, port, delivery method, authentication mode and SSL settings
                ' before sending.
                If SMTPAuthentication <> "False" Then

                    SMPTServerName = regDeclarations.gf_GetRegSetting("SMTPServer", "")

                    If SMPTServerName <> "" Then
                        SmptClient.Host = SMPTServerName
                    End If

                    Dim smtpv As String
                    smtpv = regDeclarations.gf_GetRegSetting("SMTPPort", "")

                    If smtpv <> "" Then
                        SmptClient.Port = smtpv
                        SmptPort = smtpv


                    End If

                    Dim DeliveryMethod As String
                    DeliveryMethod = regDeclarations.gf_GetRegSetting("DeliveryMethod", "")


                    If DeliveryMethod <> "" Then
                        ' Delivery method names are compared in upper case; an unknown name leaves
                        ' the client's current method in place.
                        Select Case UCase(DeliveryMethod)

                            Case "NETWORK"
                                SmptClient.DeliveryMethod = SmtpDeliveryMethod.Network

                            Case "SPECIFIED PICKUP DIRECTORY"
                                SmptClient.PickupDirectoryLocation = regDeclarations.gf_GetRegSetting("PickupDirectory", "")
                                SmptClient.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory

                            Case "PICK FROM IIS"
                                SmptClient.DeliveryMethod = SmtpDeliveryMethod.PickupDirectoryFromIis

                        End Select

                    End If
                    Dim Authentication As String
                    Authentication = regDeclarations.gf_GetRegSetting("Authentication", "")

                    If Authentication <> "" Then

                        Credentials = New System.Net.NetworkCredential

                        ' Authentication names are compared in upper case. ANONYMOUS and BASIC
                        ' keep default credentials off, and BASIC also sends the stored user name
                        ' and decrypted password. An unknown name leaves the client's credentials
                        ' as they were.
                        Select Case UCase(Authentication)
                            Case "ANONYMOUS"
                                SmptClient.UseDefaultCredentials = False


                            Case "BASIC"
                                SmptClient.UseDefaultCredentials = False
                                Dim str1 As String = regDeclarations.gf_GetRegSetting("UserName", "")
                                ' An empty stored user name or password leaves that credential
                                ' field unset.
                                If str1 <> "" Then Credentials.UserName = str1
                                Dim str2 As String = regDeclarations.gf_GetRegSetting("UserPassword", "")
                                If str2 <> "" Then Credentials.Password = DoDecrypt(str2)
                                SmptClient.Credentials = Credentials


                            Case "NTLM"

                                ' Setting UseDefaultCredentials to True makes the client
                                ' authenticate with the current Windows logon unless a stored
                                ' user name is given.
                                SmptClient.UseDefaultCredentials = True

                                Dim unStr As String = regDeclarations.gf_GetRegSetting("UserName", "")
                                If unStr <> "" Then Credentials.UserName = unStr

                                Dim pwdStr As String = regDeclarations.gf_GetRegSetting("UserPassword", "")
                                If pwdStr <> "" Then Credentials.Password = DoDecrypt(pwdStr)
                                If unStr <> "" Then SmptClient.Credentials = Credentials
                                SmptClient.Credentials.GetCredential(SmptServer, CInt(SmptPort), "NTLM")

                        End Select

                    End If

                    Dim useSSL As String
                    useSSL = regDeclarations.gf_GetRegSetting("UseSSL", "")
                    ' UseSSL must hold Boolean text such as True or False here. CBool of an empty
                    ' or other value throws, and the batch is reported as failed.
                    SmptClient.EnableSsl = CBool(useSSL)


                End If


                ' Each message is sent synchronously before the next one is built.
                SmptClient.Send(mailMessage)
            Next
            sendBRINOMEXMessagesViaSMTP = 1

        Catch exp As Exception
            sendBRINOMEXMessagesViaSMTP = 0
            ' i still indexes the message that failed, so the box names that recipient.
            MessageBox.Show("Email to " + recAddress(i) + " failed!" + vbCrLf + exp.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Sends the batch through a Simple MAPI session, one message per recipient. Callers here pass
    ''' empty strings for UserName and Pwd. Returns 1 only if every Send succeeds, as the SMTP
    ''' sender does.
    ''' </summary>
    Private Function sendBRINOMEXMessages(ByVal UserName As String, ByVal Pwd As String, ByRef recName() As String, ByRef recAddress() As String, ByVal recCount As Short, ByVal Subject As String, ByRef Body() As String, cc() As String) As Short

        ' The MAPI controls are created in code rather than placed on the form, so CreateControl
        ' must run on both before any property is set.
        Dim i As Short
        Dim MAPISession As AxMSMAPI.AxMAPISession
        Dim MAPIMessages As AxMSMAPI.AxMAPIMessages

        Try
            Cursor.Current = Cursors.WaitCursor

            MAPISession = New AxMSMAPI.AxMAPISession
            MAPIMessages = New AxMSMAPI.AxMAPIMessages


            'Create the controls.
            MAPISession.CreateControl()
            MAPIMessages.CreateControl()

            ' Sign on
            MAPISession.NewSession = True
            ' Opens a new session without a logon dialog, signed on with the given name and
            ' password.
            MAPISession.LogonUI = False

            MAPISession.UserName = UserName
            MAPISession.Password = Pwd

            MAPISession.SignOn()

            'Assign the MAPISessionID to the MAPIMessages control
            MAPIMessages.SessionID = MAPISession.SessionID

            'Loop through all the records..

            For i = 0 To recCount - 1
                'Compose a new message
                MAPIMessages.Compose()
                ' Per message, Compose starts fresh. Recipient 0 receives the address with
                ' RecipType 1, and a non-empty cc(i) adds recipient 1 with RecipType 2.
                ' ResolveName runs after each recipient is set.
                MAPIMessages.MsgSubject = Subject
                MAPIMessages.RecipIndex = 0

                MAPIMessages.RecipType = 1
                MAPIMessages.MsgNoteText = Body(i)

                MAPIMessages.RecipDisplayName = recName(i)
                MAPIMessages.RecipAddress = recAddress(i)
                MAPIMessages.ResolveName()
                If cc(i) <> "" Then
                    MAPIMessages.RecipIndex = 1
                    MAPIMessages.RecipType = 2
                    MAPIMessages.RecipAddress = cc(i)
                End If
                MAPIMessages.ResolveName()
                'Send message
                MAPIMessages.Send()

            Next
            sendBRINOMEXMessages = 1
            ' Sign off from the session
            MAPISession.SignOff()

        Catch exp As Exception
            ' An empty message or LOGIN HAS FAILED is reported as a mail client configuration
            ' problem. The invocation and NOT SUPPORTED messages are suppressed, and anything else
            ' goes to gp_ExceptionHandler. An exception before the loop completes leaves the
            ' result at 0.
            If exp.Message = "" Or exp.Message.ToUpper = "LOGIN HAS FAILED" Then
                MessageBox.Show("Time entry notification email failed. Please make sure Outlook is installed and configured properly.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf Not (exp.Message.ToUpper = "EXCEPTION HAS BEEN THROWN BY THE TARGET OF AN INVOCATION.") And Not (exp.Message.ToUpper = "NOT SUPPORTED") Then
                gp_ExceptionHandler(exp, False, "Email Sending Failed!", True)
            End If
            Try
                ' Sign-off is attempted only for a session with an ID, and its own errors are
                ' discarded.
                If MAPISession IsNot Nothing AndAlso MAPISession.SessionID <> 0 Then MAPISession.SignOff()
            Catch
            End Try
        Finally
            ' Both controls are disposed whether sending succeeded or failed.
            If MAPIMessages IsNot Nothing Then MAPIMessages.Dispose()
            If MAPISession IsNot Nothing Then MAPISession.Dispose()
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' A simpler time card sender for the selected rows of the current view. It has no daily limit,
    ''' no manager copy and no tracking, and it always prompts for a missing address. An invalid
    ''' entry is reported in the status bar rather than in a message box.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim i As Short
        Dim cnt As Short
        Dim NotificationMsg As String
        Dim ID As String
        Dim Email As String
        Dim EmailList() As String
        Dim EmailSent As Short
        Dim rowstoProcess As Short
        Dim Body() As String
        Dim AddressList() As String

        Try
            cnt = 0

            If GenDeclerations.DailyView Then
                rowstoProcess = DailymsgGrid.Selected.Rows.Count
            ElseIf GenDeclerations.WeeklyView Then
                rowstoProcess = WeeklymsgGrid.Selected.Rows.Count
            End If

            ' With neither view flag set, rowstoProcess stays 0 and the message is shown.
            If rowstoProcess = 0 Then
                MessageBox.Show("Nothing is selected.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ReDim EmailList(rowstoProcess)
            ReDim AddressList(rowstoProcess)
            ReDim Body(rowstoProcess)

            ' Builds the same default text as ff_NotificationMessage(False) when the box is blank.
            If MessageTextBox.Text.Trim.Length = 0 Then

                NotificationMsg = "Hello:" & vbCrLf & vbCrLf
                NotificationMsg = NotificationMsg & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
                NotificationMsg = NotificationMsg & "Thank You." & vbCrLf

                NotificationMsg = NotificationMsg & "-----------------------------------------------------------------" & vbCrLf
                NotificationMsg = NotificationMsg & "STATUS OF YOUR TIME CARD: "

            Else
                NotificationMsg = MessageTextBox.Text

            End If
            If GenDeclerations.DailyView = True Then

                For i = 0 To DailymsgGrid.Selected.Rows.Count - 1

                    If Trim(DailymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text) <> "" Then
                        EmailList(cnt) = DailymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text
                        Body(cnt) = NotificationMsg & DailymsgGrid.Selected.Rows(i).Cells("Status").Text
                        AddressList(cnt) = EmailList(cnt)

                        cnt = cnt + 1

                    Else
                        ID = DailymsgGrid.Selected.Rows(i).Cells("EmployeeID").Text

                        Body(cnt) = NotificationMsg & DailymsgGrid.Selected.Rows(i).Cells("Status").Text

                        Email = Trim(InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & ID & "." & vbCrLf & "To avoid this message in future, please enter the email address for " & ID & " in" & " BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", My.Resources.ApplicationName))

                        If Email.Length > 0 Then
                            If Email.IndexOf(".") = -1 Or Email.IndexOf("@") = -1 Then
                                lblstsBar.Text = "Please specify the email in correct email address format e.g. 'someone@brinomex.com'"
                                Email = ""

                            End If

                        End If

                        EmailList(cnt) = Email
                        If EmailList(cnt).Trim.Length > 0 Then
                            AddressList(cnt) = EmailList(cnt)

                            cnt = cnt + 1

                        End If
                    End If

                Next
            ElseIf GenDeclerations.WeeklyView = True Then

                For i = 0 To WeeklymsgGrid.Selected.Rows.Count - 1

                    If Trim(WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text) <> "" Then
                        EmailList(cnt) = WeeklymsgGrid.Selected.Rows(i).Cells("EmpEmail").Text
                        Body(cnt) = NotificationMsg & WeeklymsgGrid.Selected.Rows(i).Cells("Status").Text
                        AddressList(cnt) = EmailList(cnt)


                        cnt = cnt + 1

                    Else
                        ID = WeeklymsgGrid.Selected.Rows(i).Cells("EmployeeID").Text

                        Body(cnt) = NotificationMsg & WeeklymsgGrid.Selected.Rows(i).Cells("Status").Text
                        Email = Trim(InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & ID & "." & vbCrLf & "To avoid this message in future, please enter the email address for " & ID & " in" & " BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", My.Resources.ApplicationName))

                        If Email.Length > 0 Then
                            If Email.IndexOf(".") = -1 Or Email.IndexOf("@") = -1 Then
                                lblstsBar.Text = "Please specify the email in correct email address format e.g. 'someone@brinomex.com'"
                                Email = ""

                            End If

                        End If

                        EmailList(cnt) = Email

                        If EmailList(cnt).Trim.Length > 0 Then
                            AddressList(cnt) = EmailList(cnt)

                            cnt = cnt + 1

                        End If

                    End If


                Next

            End If
            If GenDeclerations.gs_EmailUsing = "MAPI" Then
                ' The copy array is newly created, so every element is Nothing. Nothing compares
                ' equal to an empty string in the senders' cc checks, so no copy is added.
                EmailSent = sendBRINOMEXMessages("", "", EmailList, AddressList, cnt, "Reminder - Your BillQuick Time Card", Body, New String(rowstoProcess) {})

            Else
                EmailSent = sendBRINOMEXMessagesViaSMTP(EmailList, AddressList, cnt, "Reminder - Your BillQuick Time Card", Body, New String(rowstoProcess) {})

            End If

            If EmailSent = 1 Then

                ' The sender is called even when cnt is 0, but the success text appears only when
                ' at least one address was sent.
                If cnt > 0 Then
                    lblstsBar.Text = "Email notification sent successfully"

                End If

            End If


        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the active row's EmployeeID into the kSearch text so the search box follows the grid.
    ''' Errors, for example when no row is active, are ignored.
    ''' </summary>
    Private Sub msgGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles DailymsgGrid.AfterRowActivate, WeeklymsgGrid.AfterRowActivate
        Try
            If GenDeclerations.DailyView = True Then
                If DailymsgGrid.ActiveRow.Cells("EmployeeID").Text.Trim <> "" Then
                    CType(TB.Tools("kSearch"), TextBoxTool).Text = DailymsgGrid.ActiveRow.Cells("EmployeeID").Text & ""
                End If
            ElseIf GenDeclerations.WeeklyView = True Then
                If WeeklymsgGrid.ActiveRow.Cells("EmployeeID").Text.Trim <> "" Then
                    CType(TB.Tools("kSearch"), TextBoxTool).Text = WeeklymsgGrid.ActiveRow.Cells("EmployeeID").Text & ""
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Shared by all three grids. The band must contain EmployeeID, EmpFName, EmpLName, Status,
    ''' EmpEmail, Frequency, IsSub and MgrEmail, while CC is optional. sender.name is read
    ''' late-bound so the expense grid gets its own Status caption.
    ''' </summary>
    Private Sub msgGrid_InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs) Handles DailymsgGrid.InitializeLayout, WeeklymsgGrid.InitializeLayout, grid_ExpMonitor.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 50

            .Columns("EmpFName").Header.Caption = "First Name"
            .Columns("EmpFName").Width = 90

            .Columns("EmpLName").Header.Caption = "Last Name"
            .Columns("EmpLName").Width = 90
            If sender.name.ToString = "grid_ExpMonitor" Then
                .Columns("Status").Header.Caption = gs_ExpenseCode_CusLabels(0) + " Status"
            Else
                .Columns("Status").Header.Caption = "Time Card Status"

            End If
            .Columns("Status").Width = 160

            .Columns("EmpEmail").Header.Caption = "Email"
            .Columns("EmpEmail").Width = 160


            .Columns("Frequency").Hidden = True

            .Columns("IsSub").Header.Caption = "Type"
            .Columns("IsSub").Width = 50
            ' The IsSub column shows a vendor image for the value -1 through a picture-style value
            ' list keyed VendorList. Any error here is ignored, and the column then keeps its
            ' plain display.
            Try
                Dim IsSubList As ValueList
                IsSubList = e.Layout.ValueLists.Add("VendorList")
                IsSubList.DisplayStyle = ValueListDisplayStyle.Picture

                Dim Vendoritem As ValueListItem
                Vendoritem = IsSubList.ValueListItems.Add(-1)

                Vendoritem.Appearance.Image = My.Resources.vendor
                Vendoritem.Appearance.ImageHAlign = HAlign.Center

                .Columns("IsSub").ValueList = IsSubList
                .Columns("IsSub").Header.ToolTipText = "Image displayed if user is a " + gs_Vendor_CusLabels(0)
            Catch exp As Exception

            End Try

            .Columns("MgrEmail").Header.Caption = "Manager's Email"
            .Columns("MgrEmail").Width = 160
            .Columns("MgrEmail").Hidden = True

            ' CC is shown as a clickable check box. It is the manager-copy flag that the email
            ' methods test for each row.
            If .Columns.Exists("CC") Then
                .Columns("CC").Header.Caption = "CC Manager"
                .Columns("CC").Style = ColumnStyle.CheckBox
                .Columns("CC").CellClickAction = CellClickAction.Edit
            End If
            'set all the colums as readonly except CC column
            Dim i As Integer
            ' Every other column is read-only, so CC is the only editable cell.
            For i = 0 To e.Layout.Bands(0).Columns.Count - 1
                If .Columns(i).Key <> "CC" Then .Columns(i).CellActivation = Activation.NoEdit
            Next
        End With
        ' fp_AutoFit runs last, so the autofit choice is applied after the widths set above.
        fp_SetGridlayout(e, False)
        fp_AutoFit()
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            GenDeclerations.gp_ShowHelp(8, Me)
        Catch exp As Exception
            gp_ExceptionHandler(exp, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads sender.checked late-bound and applies the same settings as fp_AutoFit, but only to the
    ''' two time card grids.
    ''' </summary>
    Private Sub chkAutoFitColumns_CheckedChanged(ByVal sender As System.Object, ByVal e As EventArgs)
        Dim check As Object
        check = sender.checked
        If check = True Then
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
        Else
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
        End If
    End Sub

    ''' <summary>
    ''' Switching tabs replaces that tab's message text with the default and discards edits. The
    ''' time card tabs set the view flags. The expense tab leaves them unchanged, so they keep
    ''' naming the last time card tab. The two message boxes are stacked, and the selected tab's box
    ''' is brought to the front.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles utc_AlertTabs.SelectedTabChanged
        Select Case utc_AlertTabs.SelectedTab.Key

            Case "Daily"
                GenDeclerations.DailyView = True
                GenDeclerations.WeeklyView = False
                MessageTextBox.Text = ff_NotificationMessage(False)

                txt_ELMessage.SendToBack()
                MessageTextBox.BringToFront()

            Case "Weekly"
                GenDeclerations.DailyView = False
                GenDeclerations.WeeklyView = True
                MessageTextBox.Text = ff_NotificationMessage(False)

                txt_ELMessage.SendToBack()
                MessageTextBox.BringToFront()

            Case "Expense Monitoring"
                txt_ELMessage.Text = ff_NotificationMessage(True)

                MessageTextBox.SendToBack()
                txt_ELMessage.BringToFront()
        End Select

    End Sub

    ''' <summary>
    ''' Returns the default body header. It ends with a STATUS OF YOUR label and a colon, so the
    ''' Status text that callers append finishes that line. The expense variant uses the custom
    ''' expense log label in two places.
    ''' </summary>
    Private Function ff_NotificationMessage(ByVal IsExpense As Boolean) As String
        Dim str As String

        If IsExpense = False Then
            str = "Hello:" & vbCrLf & vbCrLf
            str = str & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
            str = str & "Thank You." & vbCrLf
            str = str & "-----------------------------------------------------------------" & vbCrLf
            str = str & "STATUS OF YOUR TIME CARD: "
        Else
            str = "Hello:" & vbCrLf & vbCrLf
            str = str & "This email is sent to you by BillQuick Agent Expense Monitoring. Your " + gs_ExpenseLog_CusLabels(0) + " is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
            str = str & "Thank You." & vbCrLf
            str = str & "-----------------------------------------------------------------" & vbCrLf
            str = str & "STATUS OF YOUR " + gs_ExpenseLog_CusLabels(0) + ": "
        End If

        Return str
    End Function

    ''' <summary>
    ''' Search limited to the daily and weekly grids, chosen by the view flags. Empty text and empty
    ''' grids return silently, and a miss shows a message.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim row_found As Boolean = False

        If CType(TB.Tools("kSearch"), TextBoxTool).Text = "" Then

            Exit Sub
        Else
            If GenDeclerations.DailyView Then

                If DailymsgGrid.Rows.Count >= 1 Then
                    row_found = gp_FindRow(DailymsgGrid, CType(TB.Tools("kSearch"), TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
                Else
                    Exit Sub
                End If

            ElseIf GenDeclerations.WeeklyView Then
                If WeeklymsgGrid.Rows.Count >= 1 Then
                    row_found = gp_FindRow(WeeklymsgGrid, CType(TB.Tools("kSearch"), TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
                Else
                    Exit Sub
                End If
            End If
            If row_found = False Then
                MessageBox.Show("No matching record exists for that " + gs_Employee_CusLabels(0) + ".", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the default text of the message box that belongs to the selected tab.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetButton.Click
        Select Case utc_AlertTabs.SelectedTab.Key

            Case "Daily", "Weekly"
                MessageTextBox.Text = ff_NotificationMessage(False)

            Case "Expense Monitoring"
                txt_ELMessage.Text = ff_NotificationMessage(True)
        End Select
    End Sub

    ''' <summary>
    ''' Cancels typing of the double quote, hyphen, square brackets, forward slash and backslash by
    ''' marking the key as handled.
    ''' </summary>
    Private Sub txtSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Chr(34) Or e.KeyChar = "-" Or e.KeyChar = "[" Or e.KeyChar = "]" Or e.KeyChar = "/" Or e.KeyChar = "\" Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Dispatches tool clicks by tool key.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As ToolClickEventArgs) Handles TB.ToolClick
        Select Case e.Tool.Key

            Case "kAutofit"
                fp_AutoFit()

            Case "kHelp"
                Try
                    GenDeclerations.gp_ShowHelp(81, Me)
                Catch exp As Exception
                    gp_ExceptionHandler(exp, False, "BillQuick Agent", True)
                End Try

            Case "kSelectAll"
                fp_SelectAllClick()
            Case "kSelNone"
                fp_DeSelectClick()
            ' Both methods run in order and both are forced: time card reminders first, then
            ' expense reminders. The forced flag bypasses both daily limits.
            Case "kEmail"
                fp_EmailClick(True)
                fp_EL_EmailClick(True)
            Case "kClose"
                Me.Close()
            Case "kGo"
                fp_searchRow()

            ' Print preview follows the selected tab for expenses and otherwise the view flags;
            ' the header includes today's date.
            Case "kPrint"
                If utc_AlertTabs.Tabs("Expense Monitoring").Selected Then
                    InfragisticsPrintPreview(grid_ExpMonitor, "BillQuick Agent " + gs_ExpenseLog_CusLabels(0) + " Notification Screen View. - Printed on: " & Today, "Copyright BRINOMEX Software Inc.", 1)
                Else
                    If GenDeclerations.DailyView Then
                        InfragisticsPrintPreview(DailymsgGrid, "BillQuick Agent Time Card Notification Screen View. - Printed on: " & Today, "Copyright BRINOMEX Software Inc.", 1)
                    ElseIf GenDeclerations.WeeklyView Then
                        InfragisticsPrintPreview(WeeklymsgGrid, "BillQuick Agent Time Card Notification Screen View. - Printed on: " & Today, "Copyright BRINOMEX Software Inc.", 1)
                    End If
                End If
            Case "kPET"

                fp_PrintEmailTracking()
        End Select
    End Sub

    ''' <summary>
    ''' Opens the Email Tracking report over Agent.mdb in the application folder, passing empty
    ''' single-element parameter arrays. Any error ends the method silently.
    ''' </summary>
    Private Sub fp_PrintEmailTracking()

        Dim ai_PrdPar() As String, ls_PrdParVal() As String
        Dim path_database As String
        Dim path_report As String
        Try

            ReDim ai_PrdPar(0)
            ReDim ls_PrdParVal(0)
            path_database = regDeclarations.AppPath & "\Agent.mdb"
            path_report = regDeclarations.AppPath & "\Email Tracking.rpt"
            Repdeclarations.gp_PrintReportNET("", "", "", path_database, "JET", "admin", "PV", path_report, "", 0, ai_PrdPar, ls_PrdParVal, "", False, "", False, False, Nothing, "", False, "", "")
        Catch exp As Exception
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Shows a modal preview of the grid. The size is first taken from the grid's parent, but the
    ''' dialog is then maximized.
    ''' </summary>
    Public Sub InfragisticsPrintPreview(ByRef GridRefrence As UltraGrid, Optional ByVal strHeaderText As String = "", Optional ByVal strFooterText As String = "", Optional ByVal intFitToPages As Integer = 0)
        Dim printPreviewDialog As New Infragistics.Win.Printing.UltraPrintPreviewDialog
        printPreviewDialog.Document = SetPrintPreviewDocument(GridRefrence, strHeaderText, strFooterText, intFitToPages)

        printPreviewDialog.ShowIcon = False
        printPreviewDialog.Height = GridRefrence.Parent.Height
        printPreviewDialog.Width = GridRefrence.Parent.Width
        printPreviewDialog.Top = 10
        printPreviewDialog.Left = 10
        printPreviewDialog.PreviewSettings.Zoom = 1
        printPreviewDialog.ThumbnailAreaVisible = False
        printPreviewDialog.WindowState = FormWindowState.Maximized
        printPreviewDialog.ShowDialog()

    End Sub

    ''' <summary>
    ''' Builds the print document with bold, bordered header and footer text on the left, landscape
    ''' pages, and FitWidthToPages taken from the caller. The callers here pass 1 to fit the grid
    ''' width on one page.
    ''' </summary>
    Private Function SetPrintPreviewDocument(ByRef UltraGridRefrence As UltraGrid, ByVal strHeaderText As String, ByVal strFooterText As String, ByVal intFitToPages As Integer) As Infragistics.Win.UltraWinGrid.UltraGridPrintDocument
        Dim printDocument As New Infragistics.Win.UltraWinGrid.UltraGridPrintDocument
        printDocument.Grid = UltraGridRefrence
        printDocument.Header.TextLeft = strHeaderText
        printDocument.Header.Appearance.FontData.Bold = DefaultableBoolean.True
        printDocument.Header.BorderStyle = UIElementBorderStyle.Solid
        printDocument.Footer.TextLeft = strFooterText
        printDocument.Footer.Appearance.FontData.Bold = DefaultableBoolean.True
        printDocument.Footer.BorderStyle = UIElementBorderStyle.Solid
        printDocument.DefaultPageSettings.Landscape = True
        printDocument.FitWidthToPages = intFitToPages
        Return printDocument
    End Function

    ''' <summary>
    ''' Releasing Enter on any tool runs the search, not only on kSearch.
    ''' </summary>
    Private Sub TB_ToolKeyUp(ByVal sender As Object, ByVal e As ToolKeyEventArgs) Handles TB.ToolKeyUp
        If e.KeyCode = Keys.Enter Then
            fp_searchRow()
        End If
    End Sub
End Class
