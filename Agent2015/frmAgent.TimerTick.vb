' Gathers client email addresses for a list of group IDs, sets toolbar and filter visibility when
' the main tab changes, counts licensed users, and totals an employee's billable and non-billable
' hours with percentages. The timer tick compares the configured interval with fv_lastQueryTime,
' then runs the time card and expense queries, scheduled reports and alerts in turn.
' gi_TimerinProgress marks a running tick so that another tick exits at once. The methods share
' cnGlobal as their connection, and fp_BQUsers and fp_FiltersDate call gp_cnGlobal before they
' query.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports Infragistics.Win.UltraWinGrid
Imports BQInstrument2015.clsStatic
Imports Infragistics.Win
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the ClientEmail values of every client in the given comma-separated group IDs,
    ''' joined with commas. Empty or whitespace input, and any exception (after gp_ExceptionHandler
    ''' runs), make the function return Nothing.
    ''' </summary>
    Public Function ff_groupClientAddresses(ByVal ls_EmailGroups As String) As String
        Dim rs As OleDb.OleDbDataReader = Nothing
        Try
            Dim ls_sql As String
            Dim lcmd As OleDb.OleDbCommand
            Dim ls_AddressList As String
            Dim ls_Output As String
            If MyTrim(ls_EmailGroups) = "" Then Exit Function
            Dim ls_InClause As String = "("
            Dim larr_arr As String() = Split(ls_EmailGroups, ",")
            Dim i As Short
            ' Builds one positional placeholder per group ID, for example "3, 7" gives "(?,?)" and
            ' "3" gives "(?)".
            If larr_arr.Length > 1 Then
                For i = 0 To larr_arr.Length - 1
                    ls_InClause = ls_InClause & "?,"
                Next
                'Get rid of the extra comma
                ls_InClause = ls_InClause.Substring(0, ls_InClause.Length - 1)
            Else
                ls_InClause = ls_InClause & "?"
            End If
            ls_InClause = ls_InClause & ")"
            ls_sql = "SELECT Client.ClientEmail FROM Client INNER JOIN "
            ls_sql = ls_sql & "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
            ls_sql = ls_sql & "WHERE ClientGroupDetail.CGID IN " & ls_InClause & ";"
            lcmd = New OleDb.OleDbCommand(ls_sql, cnGlobal)
            ' OleDb parameters bind by position, so they are added in the same order as the
            ' placeholders; trimming lets " 7" match group 7.
            For i = 0 To larr_arr.Length - 1
                lcmd.Parameters.AddWithValue("?", larr_arr(i).Trim())
            Next
            rs = lcmd.ExecuteReader()
            Do While rs.Read()
                ' ls_AddressList starts as Nothing, which VB compares equal to "". A NULL email on
                ' the first row leaves the list empty, so the next row is treated as first.
                ' Example: rows "a@x", NULL, "", "b@x" give "a@x,b@x".
                If ls_AddressList = "" Then
                    If Not IsDBNull(rs("ClientEmail")) Then
                        ls_AddressList = rs("ClientEmail") & ""
                    End If
                Else
                    If Not IsDBNull(rs("ClientEmail")) Then
                        If rs("ClientEmail") <> "" Then
                            ls_AddressList = ls_AddressList & "," & rs("ClientEmail") & ""
                        End If
                    End If
                End If
            Loop
            ls_Output = ls_AddressList
            lcmd.Dispose()
            lcmd = Nothing
            Return ls_Output
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' The reader is closed on every path, but the command is disposed only when the query
            ' succeeds.
            If rs IsNot Nothing Then
                If rs.IsClosed = False Then rs.Close()
                If Not rs.IsClosed Then
                    rs = Nothing
                End If
            End If
        End Try
    End Function

    ''' <summary>
    ''' Every tab change first calls fp_DisableButtons, and each tab then re-enables only its own
    ''' tools. Keys must match exactly; an unlisted key leaves the employee controls as they were.
    ''' </summary>
    Private Sub ssTabAP1_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles TabMain.SelectedTabChanged
        Dim ls_SelectedTab As String
        fp_DisableButtons()
        ls_SelectedTab = TabMain.SelectedTab.Key
        If ls_SelectedTab = "Time Card Monitoring" Then
            TB.Tools("kSaveAs").SharedProps.Enabled = True
            TB.Tools("kDelete").SharedProps.Enabled = True
            TB.Tools("kSave").SharedProps.Enabled = True
            ' Reloads the display for the employee currently in the combo.
            fp_AgentDisplay(cmbEmp.Text)
            lblEmpID.Visible = True
            cmbEmp.Visible = True
            chkShowVendor.Visible = True
        ElseIf ls_SelectedTab = "Employee Hours" Then
            TB.Tools("kRefresh").SharedProps.Enabled = True
            fp_Refresh()
            lblEmpID.Visible = True
            cmbEmp.Visible = True
            chkShowVendor.Visible = True
        ElseIf ls_SelectedTab = "Application Info" Then
            fp_BQUsers()
            lblEmpID.Visible = False
            cmbEmp.Visible = False
            chkShowVendor.Visible = False
        ElseIf ls_SelectedTab = "Settings" Then
            lblEmpID.Visible = False
            cmbEmp.Visible = False
            chkShowVendor.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Counts BQUsers rows whose Misc1 is the product code followed by one of seven suffixes, and
    ''' stores the count in gi_BQUserCount and txtUsers. Exceptions are swallowed, leaving the
    ''' earlier values in place.
    ''' </summary>
    Private Sub fp_BQUsers()
        Dim ll_UserCount As Integer
        Dim lcmd_count As New OleDb.OleDbCommand
        Try
            gp_cnGlobal(True, "")
            With lcmd_count
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT Count(*) FROM BQUsers WHERE Misc1 IN ('" & My.Resources.BillQuickProductCode & "E','" & My.Resources.BillQuickProductCode & "B','" & My.Resources.BillQuickProductCode & "L','" & My.Resources.BillQuickProductCode & "P','" & My.Resources.BillQuickProductCode & "AE','" & My.Resources.BillQuickProductCode & "AB','" & My.Resources.BillQuickProductCode & "AP');"
                ' Under Option Strict Off the scalar result is converted to Integer implicitly.
                ll_UserCount = .ExecuteScalar()
            End With
            If ll_UserCount > 0 Then
                gi_BQUserCount = ll_UserCount
                txtUsers.Text = gi_BQUserCount
            Else
                gi_BQUserCount = 0
                txtUsers.Text = 0
            End If
        Catch ex As Exception
        Finally
            lcmd_count.Dispose()
            lcmd_count = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Timer handler that drives all scheduled work: it updates the countdown label, and once the
    ''' interval has passed it runs the time card and expense queries, then reports and alerts
    ''' unless the time-notification-only mode is on.
    ''' </summary>
    Private Sub tmrTC_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrTC.Tick
        Dim lDiff As Object
        Dim ldiffSec As Object
        Dim newDiff As Object
        Dim lsAgentRunEvery As Object

        ' This check sits outside the Try, so leaving here does not reach the Finally that clears
        ' the flag.
        If gi_TimerinProgress = True Then Exit Sub
        Try
            ' The interval comes from txtNotifyMinutes; a non-numeric, blank or "0" value turns
            ' the agent's checks off.
            If IsNumeric(txtNotifyMinutes.Text) = False Then Exit Sub
            lsAgentRunEvery = Trim(txtNotifyMinutes.Text)
            If lsAgentRunEvery = "" Or lsAgentRunEvery = "0" Then Exit Sub
            lDiff = DateDiff(DateInterval.Minute, fv_lastQueryTime, Now)
            ldiffSec = DateDiff(DateInterval.Second, fv_lastQueryTime, Now)
            ' Seconds left in the countdown. Example: a 5-minute interval and 130 seconds since
            ' the last query give 300 - 130 = 170, which shows as "2:50".
            newDiff = (lsAgentRunEvery * 60) - ldiffSec
            ' A negative value means the interval is overdue, so the label is pinned at 00:00 and
            ' gb_DBChanged is cleared.
            If newDiff < 0 Then
                gb_DBChanged = False
                Lblmonitor.Text = "00:00"
            Else
                gb_AfterLoad = True
                Lblmonitor.Text = CStr(newDiff \ 60) & ":" & newDiff Mod 60
            End If

            If lDiff >= CInt(lsAgentRunEvery) Then

                ' Unless ls_ForceAction is 1, gb_AfterLoad is set, which makes the time card and
                ' expense block below run.
                If ls_ForceAction <> 1 Then
                    gb_AfterLoad = True
                End If

                'If  SQL server goes down just after Monitor , there may be a hang here
                fv_lastQueryTime = Now
                Text = "BillQuick Agent is checking for " & gs_Employee_CusLabels(0) & " time card(busy)"
                NotifyIcon1.Text = "BillQuick Agent is checking for " & gs_Employee_CusLabels(0) & " time card(busy)"
                ' The flag is set before the long-running calls so a nested tick returns at once.
                gi_TimerinProgress = True
                Cursor.Current = Cursors.WaitCursor

                ' Each query has its own Try, so a failure in the time card query does not stop
                ' the expense query; errors from both are dropped.
                If fb_TimeNotificationOnly Or gb_AfterLoad Then
                    Try
                        fp_RunTCQuery()
                    Catch ex As Exception
                    End Try

                    Try
                        'EXPENSE LIST QUERY
                        fp_RunELQuery()
                    Catch ex As Exception
                    End Try
                    Cursor.Current = Cursors.Default
                    ' The clock restarts after the queries finish, so the next countdown is
                    ' measured from the end of the work.
                    fv_lastQueryTime = Now
                    ' When ls_ForceAction is 0 it is reset to -1 and the tick ends here, skipping
                    ' reports, alerts and the gb_AfterLoad reset below; the Finally still clears
                    ' the flag and restores the title.
                    If ls_ForceAction = 0 Then
                        ls_ForceAction = -1
                        Exit Sub
                    End If
                End If

                If fb_TimeNotificationOnly = False Then
                    ' Reports run when the last processing date is earlier than today's decimal
                    ' date in UTC, when gi_IsCurrentReport is set, or when gb_AfterLoad is set.
                    If gs_LastTmrProcCall < gf_GetDecimalDate(TimeZone.CurrentTimeZone.ToUniversalTime(Date.Now.Date)) Or gi_IsCurrentReport = True Or gb_AfterLoad Then
                        Text = "BillQuick Agent is checking for scheduled reports" & "(busy)"
                        NotifyIcon1.Text = "BillQuick Agent is checking for scheduled reports" & "(busy)"
                        gi_TimerinProgress = True
                        Cursor.Current = Cursors.WaitCursor

                        ' The kScheduledReportsOff state button suppresses fp_AutoReport entirely.
                        If CType(Me.TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False Then
                            ' The empty Then branch holds reports back while "run at" is checked
                            ' and its time is still ahead. Example: with 18:00 set, a tick at
                            ' 14:00 skips and one at 18:05 runs, as does a tick with
                            ' ls_ForceAction 1.
                            If chkRun.CheckState = CheckState.Checked And dtpRunAt.Value.TimeOfDay > Now.TimeOfDay And ls_ForceAction <> 1 Then
                            Else
                                Try
                                    fp_AutoReport()
                                Catch ex As Exception
                                End Try
                            End If

                        End If

                        Cursor.Current = Cursors.Default
                        gi_IsCurrentReport = False
                    End If
                    ' Once this reset has run, ls_ForceAction can no longer be 1 at the alert
                    ' test, so that test depends only on the checkbox and the time.
                    If ls_ForceAction = 1 Then
                        ls_ForceAction = -1
                    End If
                    gi_TimerinProgress = True
                    ' Alerts follow the same rule as reports, using chkRunAlerts and
                    ' dtpRunAlertsAt.
                    If chkRunAlerts.CheckState = CheckState.Checked And dtpRunAlertsAt.Value.TimeOfDay > Now.TimeOfDay And ls_ForceAction <> 1 Then

                    Else
                        Try

                            fp_SendAlterts()
                        Catch ex As Exception

                        End Try
                    End If

                End If
            End If
            ' Reached only when the tick runs to the end without an exception.
            gb_AfterLoad = False
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' Runs on every path inside the Try, including the early exits, restoring the cursor,
            ' the in-progress flag, the window title and the tray tooltip.
            Cursor.Current = Cursors.Default
            gi_TimerinProgress = False
            Text = My.Resources.ApplicationName & "     Version-     " & Application.ProductVersion
            NotifyIcon1.Text = "BillQuick Agent"
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Fills the hour boxes for the employee in cmbEmp with three sums from TimeEntry: non-billable
    ''' (TEBill = 0), billable (TEBill = -1), and billable entries whose TEBillStatus is NULL or
    ''' 'N'. An optional date range applies. From those it derives the billable and non-billable
    ''' percentages.
    ''' </summary>
    Private Sub fp_FiltersDate()

        Dim lrs_Report1 As OleDb.OleDbDataReader = Nothing
        Dim lrs_Report2 As OleDb.OleDbDataReader = Nothing
        Dim lrs_Report3 As OleDb.OleDbDataReader = Nothing
        Dim l_UnBillHrs As String
        Dim l_Bill As String
        Dim l_UnBill As String
        Dim l_Total As Double
        Dim l_PBill As Short

        Dim ls_lDate As Object
        Dim ls_uDate As Object
        Dim ls_Employee As String

        ls_lDate = Trim(CStr(datefrom.Value.Date))
        ls_uDate = Trim(CStr(dateto.Value.Date))
        ls_Employee = Trim(cmbEmp.Text)
        ' Only the employee ID is a parameter; the dates from MakeUSDATE are placed in the SQL
        ' text.
        ls_lDate = MakeUSDATE(CDate(ls_lDate))
        ls_uDate = MakeUSDATE(CDate(ls_uDate))
        ' For the SQL provider the dates are quoted strings; other providers use #date# literals.
        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then

                l_UnBillHrs = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND TEBIll = 0;"
                l_Bill = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1;"
                l_UnBill = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N');"
            Else
                l_UnBillHrs = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ?" & _
                                " AND  TEBill = 0 AND TEDate >= '" & ls_lDate & "' AND TEDate <='" & ls_uDate & "';"
                l_Bill = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=?" & _
                                " AND  TEBill = -1 AND TEDate >= '" & ls_lDate & "' AND TEDate <='" & ls_uDate & "';"
                l_UnBill = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=?" & _
                            " AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N') AND TEDate >= '" & ls_lDate & "' AND TEDate <='" & ls_uDate & "';"

            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then


                l_UnBillHrs = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND TEBIll = 0;"
                l_Bill = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1;"
                l_UnBill = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N');"

            Else

                l_UnBillHrs = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ?" & _
                                " AND  TEBill = 0 AND TEDate >= #" & ls_lDate & "# AND tedate <=#" & ls_uDate & "#;"
                l_Bill = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=?" & _
                                " AND  TEBill = -1 AND TEDate >= #" & ls_lDate & "# AND tedate <=#" & ls_uDate & "#;"
                l_UnBill = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=?" & _
                            " AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N') AND TEDate >= #" & ls_lDate & "# AND TEDate <=#" & ls_uDate & "#;"
            End If
        End If

        gp_cnGlobal(True, "")
        Try
            Dim lcmd_Report1 As New OleDb.OleDbCommand(l_UnBillHrs, cnGlobal)
            lcmd_Report1.Parameters.AddWithValue("?", ls_Employee)
            lrs_Report1 = lcmd_Report1.ExecuteReader()
            ' A SUM with no GROUP BY returns a single row, whose value is NULL when nothing
            ' matches, so "0" is shown instead.
            While lrs_Report1.Read()
                If IsDBNull(lrs_Report1.Item("UnBilledHours")) = True Then
                    txtNBTime.Text = "0"
                Else
                    txtNBTime.Text = lrs_Report1.Item("UnBilledHours") & ""
                End If
            End While
            lcmd_Report1.Dispose()
            lcmd_Report1 = Nothing
        Finally
            If lrs_Report1 IsNot Nothing Then lrs_Report1.Close()
            lrs_Report1 = Nothing
        End Try
        Try
            Dim lcmd_Report2 As New OleDb.OleDbCommand(l_Bill, cnGlobal)
            lcmd_Report2.Parameters.AddWithValue("?", ls_Employee)
            lrs_Report2 = lcmd_Report2.ExecuteReader()
            While lrs_Report2.Read()
                If IsDBNull(lrs_Report2.Item("BillableHours")) = True Then
                    txtBillHrs.Text = "0"
                Else
                    txtBillHrs.Text = lrs_Report2.Item("BillableHours") & ""
                End If
            End While
            lcmd_Report2.Dispose()
            lcmd_Report2 = Nothing
        Finally
            If lrs_Report2 IsNot Nothing Then lrs_Report2.Close()
            lrs_Report2 = Nothing
        End Try
        Try
            Dim lcmd_Report3 As New OleDb.OleDbCommand(l_UnBill, cnGlobal)
            lcmd_Report3.Parameters.AddWithValue("?", ls_Employee)
            lrs_Report3 = lcmd_Report3.ExecuteReader()
            While lrs_Report3.Read()
                If IsDBNull(lrs_Report3.Item("UnBilledHrs")) = True Then
                    lblUnBilledHrs.Text = "0"
                Else
                    lblUnBilledHrs.Text = lrs_Report3.Item("UnBilledHrs") & ""
                End If
            End While
            ' Values are rounded to two places, halves away from zero, so 7.125 becomes 7.13;
            ' txtNBTime is not rounded.
            If IsNumeric(lblUnBilledHrs.Text) Then lblUnBilledHrs.Text = Decimal.Round(CType(lblUnBilledHrs.Text.Trim(), Decimal), 2, MidpointRounding.AwayFromZero)
            If IsNumeric(txtBillHrs.Text) Then txtBillHrs.Text = Decimal.Round(CType(txtBillHrs.Text.Trim(), Decimal), 2, MidpointRounding.AwayFromZero)
            lcmd_Report3.Dispose()
            lcmd_Report3 = Nothing
        Finally
            If lrs_Report3 IsNot Nothing Then lrs_Report3.Close()
            lrs_Report3 = Nothing
        End Try
        ' The string test skips the division when both totals are zero.
        If txtBillHrs.Text = "0" And txtNBTime.Text = "0" Then
            txtpBillHrs.Text = "0"
            txtpNBTime.Text = "0"
        Else
            l_Total = CType(txtBillHrs.Text, Double) + CType(txtNBTime.Text, Double)
            ' l_PBill is a Short, so the percentage is rounded to a whole number. Example: 30
            ' billable and 10 non-billable give 75 and 25; 2 and 1 give 66.67, stored as 67,
            ' leaving 33.
            l_PBill = (100 * CType(txtBillHrs.Text, Double)) / l_Total
            txtpBillHrs.Text = l_PBill
            txtpNBTime.Text = 100 - l_PBill
        End If
    End Sub

End Class
