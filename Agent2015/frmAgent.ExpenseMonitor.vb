' Scans the expense-monitor settings and raises an alert for each employee whose logged expenses
' for the last day, week, two weeks or month came in below a set minimum. Alerts go into
' ExpMonitor_Msg, which is bound to the message form's grid, and can be emailed at once.
' fp_RunELQuery drives this and calls ff_Hasworkingday to read the employee's working-day flags
' from the Agent table. Monitor settings and working days come from the ConAG database, while
' expense totals and employee details come from cnGlobal. Leave handlers check two settings
' fields, and a button moves the agent database to a new path and restarts the application.
Imports AgentAlertDll2015.DAL
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region "ExpenseMonitorSection"
    ''' <summary>
    ''' Expense Monitor alerts
    ''' </summary>
    Private Sub fp_RunELQuery()
        ' The alert table is emptied and rebound before any rows are read, so each run replaces
        ' the previous alerts instead of adding to them. Any exception ends the run silently, and
        ' rows added before the failure stay in the grid.
        Dim lb_HasWorkingday, lb_NeedtoRun As Boolean
        Dim ldDate As Date
        Dim ldtADO As DataTable
        Dim lsSQL, lsconstring, lsReimbursable As String
        Dim lsFreq, lsEmpId As String
        Dim ldCost, ldMinamt, ldGraceTime As Double

        Dim iWeekdayNum As Integer
        Dim iCurWeekdayNum As Integer
        Dim ldWeek_Todate As Date
        Dim ldTodate, ldTemp As Date
        Dim iRow As Integer

        Dim ldtTempADO As DataTable
        Dim lrow_Temp As DataRow
        Dim ls_ConStr As String
        Dim lRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        Try
            lsReimbursable = ""
            ExpMonitor_Msg.Clear()

            '- Reset data source
            frmAgentMsg.DefInstance.grid_ExpMonitor.DataSource = Nothing
            ' The grid is set to Nothing before ExpMonitor_Msg is assigned again, which makes it
            ' bind to the freshly cleared table.
            frmAgentMsg.DefInstance.grid_ExpMonitor.DataSource = ExpMonitor_Msg

            lsconstring = ConAG.ConnectionString
            ' Only monitor rows with chkEmployee set are processed, one employee per row.
            lsSQL = "Select *  From ExpenseMonitor Where chkEmployee<>0;"
            ldtADO = gf_GetDataTable(lsSQL, lsconstring)

            If Not ldtADO Is Nothing Then
                If ldtADO.Rows.Count > 0 Then
                    For iRow = 0 To ldtADO.Rows.Count - 1
                        lsFreq = ldtADO.Rows(iRow).Item("MonitorFrequency") & ""
                        lb_HasWorkingday = False

                        lsEmpId = ldtADO.Rows(iRow).Item("EmployeeID") & ""
                        ' IncludeRemb decides whether reimbursable expenses count toward the
                        ' total. When it is false, only rows with Reimbursable=0 are summed.
                        lb_NeedtoRun = ldtADO.Rows(iRow).Item("IncludeRemb")
                        ldMinamt = ldtADO.Rows(iRow).Item("MinimumAmt")
                        ldGraceTime = ldtADO.Rows(iRow).Item("Gracetime")
                        ' Weekday names are matched in English or Finnish, and a blank or
                        ' unknown name maps to Monday.
                        Select Case UCase(gs_WeekDay)

                            ' The numbers 1 to 7 run Sunday to Saturday, which matches
                            ' Weekday(..., FirstDayOfWeek.Sunday) in the weekly branch.
                            Case "SUNDAY", "SUNNUNTAI"
                                iWeekdayNum = 1

                            Case "MONDAY", "MAANANTAI"
                                iWeekdayNum = 2

                            Case "TUESDAY", "TIISTAI"
                                iWeekdayNum = 3

                            Case "WEDNESDAY", "KESKIVIIKKO"
                                iWeekdayNum = 4

                            Case "THURSDAY", "TORSTAI"
                                iWeekdayNum = 5

                            Case "FRIDAY", "PERJANTAI"
                                iWeekdayNum = 6

                            Case "SATURDAY", "LAUANTAI"
                                iWeekdayNum = 7

                            Case Else
                                iWeekdayNum = 2
                        End Select

                        ' Only the exact trimmed texts Daily, Weekly, Bi-Weekly and Monthly are
                        ' handled. Each branch runs only if the employee has at least one working
                        ' day flagged.
                        Select Case lsFreq.Trim
                            Case "Daily"
                                '- only for 1 day execute
                                If ff_Hasworkingday(lsEmpId) Then
                                    ldTemp = Date.Today
                                    ' Walks back from today, at most seven days, until it finds a
                                    ' day the employee works. ldDate ends as that day, so on a
                                    ' Monday with weekends off it is the previous Friday. Because
                                    ' ff_Hasworkingday found at least one flagged day, a match
                                    ' turns up within the seven steps.
                                    For c As Integer = 0 To 6
                                        ldDate = DateAdd(DateInterval.Day, -1, ldTemp)
                                        ' DayOfWeek.ToString gives the English day name, which
                                        ' builds column names such as wdMonday.
                                        lsSQL = "Select wd" & ldDate.DayOfWeek.ToString & " From Agent Where EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                        '- Get last day
                                        If (gf_ExecuteQueryScalar(lsSQL, ConAG) & "") = "0" Then
                                            ' -- cheched this is not working day so check previous day
                                            ldTemp = ldDate
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    If ldGraceTime = 0 Then
                                        lb_HasWorkingday = True

                                    Else
                                        ' Grace hours are counted from midnight at the start of
                                        ' the checked day, plus 24 hours. For example, yesterday
                                        ' with a grace of 2 gives today at 02:00, and until then
                                        ' the employee is skipped with Continue For.
                                        ldGraceTime = ldGraceTime + 24
                                        ldTemp = DateAdd(DateInterval.Hour, ldGraceTime, ldDate)
                                        '- check grace time is over or not comp with Header Time code
                                        If ldTemp >= Now() Then
                                            lb_HasWorkingday = False
                                            Continue For
                                        Else
                                            lb_HasWorkingday = True
                                        End If

                                    End If

                                    If lb_NeedtoRun Then
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    Else
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    End If

                                    ' Date literals are quoted for SQL Server and wrapped in # for
                                    ' other providers, and both are passed through MakeUSDATE.
                                    If gs_DataProvider.ToUpper = "SQL" Then
                                        lsSQL = lsSQL & " AND ELDate='" & MakeUSDATE(ldDate) & "'"
                                    Else
                                        lsSQL = lsSQL & " AND ELDate=#" & MakeUSDATE(ldDate) & "#"
                                    End If

                                    ' A null SUM becomes an empty string and Val turns it into 0.
                                    ' That zero later selects the "Missing" status.
                                    ldCost = Val(gf_ExecuteQueryScalar(lsSQL, cnGlobal) & "")
                                    ' Builds the status suffix in the form "(total/minimum) For
                                    ' date".
                                    lsReimbursable = "(" & FormatCurrency(ldCost) & "/" & FormatCurrency(ldMinamt) & ") For " & ldDate
                                End If
                            Case "Weekly", "Bi-Weekly"
                                If ff_Hasworkingday(lsEmpId) Then
                                    ' The period ends the day before the most recent configured
                                    ' weekday. Today being that weekday counts as the most recent
                                    ' one, so the period then ends yesterday.
                                    iCurWeekdayNum = Weekday(Now().Date, FirstDayOfWeek.Sunday)
                                    If iCurWeekdayNum >= iWeekdayNum Then
                                        ' Example with the weekday set to Monday (2) and today a
                                        ' Wednesday (4): 4 minus 2 minus 1 steps back 3 days, to
                                        ' Sunday.
                                        ldWeek_Todate = FormatDateTime(Date.FromOADate(Today.ToOADate - (iCurWeekdayNum - iWeekdayNum) - 1), DateFormat.ShortDate)
                                    Else
                                        ' Example with the weekday set to Friday (6) and today a
                                        ' Monday (2): 2 + (7 - 6) + 1 steps back 4 days, to
                                        ' Thursday, the day before last Friday.
                                        ldWeek_Todate = FormatDateTime(Date.FromOADate(Today.ToOADate - iCurWeekdayNum - (7 - iWeekdayNum) - 1), DateFormat.ShortDate)
                                    End If

                                    If lsFreq.Trim = "Weekly" Then ' get one week before then Todate
                                        ' Despite its name, ldTodate is the start of the period.
                                        ' It lies 6 days back for a 7-day span, or 13 days back
                                        ' for a 14-day span, and ldWeek_Todate is the end.
                                        ldTodate = FormatDateTime(Date.FromOADate(ldWeek_Todate.ToOADate - 6), DateFormat.ShortDate)
                                    Else ' get 2 weeks before then Todate
                                        ldTodate = FormatDateTime(Date.FromOADate(ldWeek_Todate.ToOADate - 13), DateFormat.ShortDate)
                                    End If

                                    If ldGraceTime = 0 Then
                                        lb_HasWorkingday = True
                                    Else '- check grace time is over or not comp with Header Time code
                                        ldGraceTime = ldGraceTime + 24
                                        ' The grace window starts at the period's last day, using
                                        ' the same 24-hour offset as the daily case.
                                        ldTemp = DateAdd(DateInterval.Hour, ldGraceTime, ldWeek_Todate)
                                        If ldTemp >= Now() Then
                                            lb_HasWorkingday = False
                                            Continue For
                                        Else
                                            lb_HasWorkingday = True
                                        End If
                                    End If

                                    If lb_NeedtoRun Then
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    Else
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    End If

                                    If UCase(gs_DataProvider) = "SQL" Then
                                        ' Both ends are inclusive, so the total covers every log
                                        ' date from ldTodate through ldWeek_Todate.
                                        lsSQL = lsSQL & " AND (ELDate >= '" & MakeUSDATE(ldTodate) & "' " & " AND ELDate <= '" & MakeUSDATE(ldWeek_Todate) & "');"
                                    Else
                                        lsSQL = lsSQL & " AND (ELDate >= #" & MakeUSDATE(ldTodate) & "# " & " AND ELDate <= #" & MakeUSDATE(ldWeek_Todate) & "#);"
                                    End If

                                    ldCost = Val(gf_ExecuteQueryScalar(lsSQL, cnGlobal) & "")
                                    lsReimbursable = "(" & FormatCurrency(ldCost) & "/" & FormatCurrency(ldMinamt) & ") From " _
                                    & ldTodate & " To " & ldWeek_Todate
                                End If
                            Case "Monthly"
                                If ff_Hasworkingday(lsEmpId) Then
                                    ' The month checked is the calendar month one month before
                                    ' today, and the grace window counts from the same day number
                                    ' in that month.
                                    ldDate = DateAdd(DateInterval.Month, -1, Date.Today)

                                    If ldGraceTime = 0 Then
                                        lb_HasWorkingday = True
                                    Else '- check grace time is over or not comp with Header Time code
                                        ldGraceTime = ldGraceTime + 24
                                        ldTemp = DateAdd(DateInterval.Hour, ldGraceTime, ldDate)

                                        If ldTemp >= Now() Then
                                            lb_HasWorkingday = False
                                            Continue For
                                        Else
                                            lb_HasWorkingday = True
                                        End If
                                    End If

                                    If lb_NeedtoRun Then
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    Else
                                        lsSQL = "Select SUM(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & lsEmpId.Replace("'", "''") & "'"
                                    End If

                                    ' Filtering by Month() and Year() on ELDate covers the whole
                                    ' calendar month, whatever today's day number is.
                                    lsSQL = lsSQL & " AND Month(ELDate)=" & ldDate.Month & "  AND Year(ELDate)=" & ldDate.Year

                                    ldCost = Val(gf_ExecuteQueryScalar(lsSQL, cnGlobal) & "")
                                    lsReimbursable = "(" & FormatCurrency(ldCost) & "/" & FormatCurrency(ldMinamt) & ") For " & MonthName(ldDate.Month) & "/" & ldDate.Year
                                End If
                        End Select

                        ' An alert is raised only when the total is below the minimum. A total
                        ' that equals or exceeds it moves on to the next employee.
                        If Not ldCost < ldMinamt Then
                            Continue For
                        End If

                        '- Check Agent Setup for display employee alerts or not.
                        If lb_HasWorkingday Then


                            ls_ConStr = cnGlobal.ConnectionString


                            ' The self-join on EmpManager brings in the manager's email in the
                            ' same row. An employee without a manager still comes back, with a
                            ' null MgrEmail.
                            lsSQL = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, " & _
                            " Employee.EmpFName As EmpFName, Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, " & _
                            " Employee.EmpEmail As EmpEmail, Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, " & _
                            " Employee_1.EmpEmail As MgrEmail FROM Employee LEFT JOIN Employee AS Employee_1 " & _
                            " ON Employee.EmpManager = Employee_1.EmployeeID WHERE Employee.Status='Active' "
                            ' Only active employees match, so an inactive employee produces no
                            ' alert even when below the minimum.
                            lsSQL = lsSQL & " AND Employee.EmployeeID='" & gf_CleanString(lsEmpId) & "'"
                            ldtTempADO = gf_GetDataTable(lsSQL, cnGlobal)
                            If Not ldtTempADO Is Nothing Then
                                If ldtTempADO.Rows.Count > 0 Then
                                    lrow_Temp = ExpMonitor_Msg.NewRow()

                                    lrow_Temp("EmpLName") = ldtTempADO.Rows(0).Item("EmpLName")
                                    lrow_Temp("EmpFName") = ldtTempADO.Rows(0).Item("EmpFName")
                                    ' A zero total is reported as a missing record, and any
                                    ' positive total below the minimum as an incomplete one.
                                    If ldCost = 0 Then
                                        lrow_Temp("Status") = "Missing Expense record " & lsReimbursable

                                    Else
                                        lrow_Temp("Status") = "Incomplete Expense record " & lsReimbursable
                                    End If
                                    lrow_Temp("EmployeeID") = ldtTempADO.Rows(0).Item("EmployeeID")
                                    lrow_Temp("Frequency") = lsFreq
                                    lrow_Temp("EmpEmail") = ldtTempADO.Rows(0).Item("EmpEmail")
                                    lrow_Temp("IsSub") = ldtTempADO.Rows(0).Item("IsSub")
                                    lrow_Temp("MgrEmail") = ldtTempADO.Rows(0).Item("MgrEmail")
                                    ' The CC flag is copied into every row from the checkbox as it
                                    ' stands during this run.
                                    lrow_Temp("CC") = ChkCCEL.Checked
                                    ExpMonitor_Msg.Rows.Add(lrow_Temp)

                                End If
                            End If

                        End If

                    Next

                    ' The message form is shown and restored from minimized only when at least one
                    ' alert exists.
                    If ExpMonitor_Msg.Rows.Count > 0 Then
                        frmAgentMsg.DefInstance.Visible = True
                        frmAgentMsg.DefInstance.Show()
                        If frmAgentMsg.DefInstance.WindowState = FormWindowState.Minimized Then
                            frmAgentMsg.DefInstance.WindowState = FormWindowState.Normal
                        End If
                    End If

                    If chksendAutoEmailEL.Checked Then
                        If frmAgentMsg.DefInstance.grid_ExpMonitor.Rows.Count > 0 Then
                            ' When automatic email is on, every grid row is marked selected before
                            ' fp_EL_EmailClick(False) is called.
                            For Each lRow In frmAgentMsg.DefInstance.grid_ExpMonitor.Rows
                                lRow.Selected = True
                            Next
                        End If
                        If frmAgentMsg.DefInstance.grid_ExpMonitor.Rows.Count > 0 Then
                            frmAgentMsg.DefInstance.fp_EL_EmailClick(False)
                        End If
                    End If

                End If
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the employee's Agent row has any of the seven wd flags equal to 1. It
    ''' returns False for a blank ID, a missing row or any exception, which leaves the function's
    ''' default value.
    ''' </summary>
    Private Function ff_Hasworkingday(ByVal ls_EmpId As String) As Boolean
        Dim ldtADO As DataTable
        Dim lsSQL, lsconstring As String

        Try
            ' A blank ID returns early, before any query is built.
            If ls_EmpId.Trim = "" Then
                ff_Hasworkingday = False
                Exit Function
            End If

            lsconstring = ConAG.ConnectionString
            lsSQL = "SELECT wdSunday,wdMonday,wdTuesday,wdWednesday,wdThursday,wdFriday,wdSaturday " & _
                    " From Agent " & " WHERE EmployeeID ='" & ls_EmpId.Replace("'", "''") & "';"
            ldtADO = gf_GetDataTable(lsSQL, lsconstring)

            If Not ldtADO Is Nothing AndAlso ldtADO.Rows.Count > 0 Then
                With ldtADO.Rows(0)
                    ' Each flag is compared with 1, so a value other than 1 counts as a day off.
                    If .Item("wdSunday") = 1 OrElse .Item("wdMonday") = 1 OrElse .Item("wdTuesday") = 1 OrElse .Item("wdWednesday") = 1 OrElse _
                       .Item("wdThursday") = 1 OrElse .Item("wdFriday") = 1 OrElse .Item("wdSaturday") = 1 Then
                        ff_Hasworkingday = True
                    Else
                        ff_Hasworkingday = False
                    End If
                End With
            Else
                ff_Hasworkingday = False
            End If
        Catch ex As Exception

        End Try
    End Function
#End Region

    ''' <summary>
    ''' On leaving the field, a valid number is stored under MAXELEMAILS and a blank field becomes
    ''' 100. Text that is not numeric is cleared and the field takes focus again, so nothing is
    ''' saved.
    ''' </summary>
    Private Sub txtELMaxEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtELMaxEmail.Leave
        If Not txtELMaxEmail.Text.Trim = "" Then
            If IsNumeric(txtELMaxEmail.Text.Trim) Then
                ' This first write keeps any surrounding spaces. The write further down stores the
                ' trimmed value over it.
                gp_WritetoReg("MAXELEMAILS", txtELMaxEmail.Text)

            Else
                MessageBox.Show("Please enter a valid number in the maximum email limit field.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtELMaxEmail.Text = ""
                txtELMaxEmail.Focus()
                Exit Sub
            End If
        Else
            ' Filling in 100 means the numeric check below passes and 100 is saved.
            txtELMaxEmail.Text = 100
        End If

        If IsNumeric(txtELMaxEmail.Text.Trim) Then
            gp_WritetoReg("MAXELEMAILS", txtELMaxEmail.Text.Trim)
        Else
            gp_WritetoReg("MAXELEMAILS", "5")
        End If

    End Sub

    ''' <summary>
    ''' On leaving the field, a blank amount becomes 0 and the value is shown as currency with two
    ''' decimals, so 12.5 shows as 12.50 with the local currency sign.
    ''' </summary>
    Private Sub txtminAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtminAmt.Leave
        Try
            If txtminAmt.Text.Trim = "" Then
                txtminAmt.Text = 0
            End If
            ' CDbl also accepts text already shown as currency, so leaving the field twice keeps
            ' the same value. Text that cannot be converted raises an error that is ignored, and
            ' the text stays unchanged.
            txtminAmt.Text = FormatCurrency(CDbl(txtminAmt.Text), 2)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a new .mdb agent database, saves its path and restarts the application so
    ''' the new location takes effect. Cancelling either the file dialog or the confirmation leaves
    ''' everything unchanged.
    ''' </summary>
    Private Sub bt_AgentDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_AgentDB.Click
        Dim lsOldPath As String
        Dim odlgPerOpenFile As System.Windows.Forms.OpenFileDialog
        Dim lsNewPath As String
        Dim lsNetpath As String
        Try
            lsOldPath = txt_AgentDB.Text.Trim
            odlgPerOpenFile = New System.Windows.Forms.OpenFileDialog
            odlgPerOpenFile.Filter = "Agent Files(*.mdb)|*.mdb"
            odlgPerOpenFile.Title = "Open Agent database"
            ' The dialog opens at the location reported by the current agent connection's
            ' DataSource.
            odlgPerOpenFile.InitialDirectory = ConAG.DataSource
            odlgPerOpenFile.DefaultExt = ".mdb"
            If odlgPerOpenFile.ShowDialog() = DialogResult.OK Then
                If MessageBox.Show("In order to change database location you need to restart Agent." & vbCrLf & _
                    "Do you want continue?", My.Resources.ApplicationName, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    lsNewPath = odlgPerOpenFile.FileName
                    If lsNewPath.Trim().Length = 0 Then
                        txt_AgentDB.Text = lsOldPath
                    Else
                        ' A path whose first backslash comes after index 0, such as
                        ' X:\data\agent.mdb, has its drive part (X:) turned into a network path
                        ' and the rest appended. A path that starts with a backslash is kept as it
                        ' is.
                        If lsNewPath.IndexOf("\") > 0 Then
                            lsNetpath = GetUNCFromMappedDrive(lsNewPath.Substring(0, lsNewPath.IndexOf("\")))
                            lsNetpath = lsNetpath & lsNewPath.Substring(lsNewPath.IndexOf("\"))
                        Else
                            lsNetpath = lsNewPath
                        End If
                        txt_AgentDB.Text = lsNetpath
                    End If
                    odlgPerOpenFile.Dispose()
                    ' If the resolved path is empty, the old path is restored so a blank location
                    ' is never saved.
                    If txt_AgentDB.Text.Trim().Length = 0 Then
                        txt_AgentDB.Text = lsOldPath
                    End If
                    gs_AgentDir = txt_AgentDB.Text
                    ' The path is written to the registry before the restart, since the restarted
                    ' application reads its database location from there.
                    gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                    gp_SetDBtoRegistry(gs_AgentDir, "")
                    ' Application.Restart ends this instance, so nothing after this call runs in
                    ' it.
                    Application.Restart()
                End If
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

End Class
