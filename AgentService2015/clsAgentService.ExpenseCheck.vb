' Checks each monitored employee's expense log for the previous day, week, two weeks or month, and
' queues a notice when the measured amount is below that employee's minimum. fp_RunELQuery reads
' the monitor settings through conAG. It uses ff_Hasworkingday and the Agent table's per-weekday
' flags to decide whether to check an employee and which day to check. It then queries Expenselog
' and Employee through cnGlobal and fills the shared ExpMonitor_Msg table. ExpMonitor_Msg is
' cleared at the start of each run, so fp_EL_EmailClick, called at the end only when automatic
' expense emails are on and the mail method is SMTP, sees just this run's rows.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Net.Mail
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Collections.Generic

Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' Runs one full pass over the monitor rows. For each row it picks a period by
    ''' MonitorFrequency, applies the grace time, measures the expense amount and adds one row to
    ''' ExpMonitor_Msg on a shortfall. Any exception ends the pass inside the empty Catch; rows
    ''' already added stay in ExpMonitor_Msg and the email step is not reached.
    ''' </summary>
    Private Sub fp_RunELQuery()
        ' This procedure will query EXPENSEMONITOR table to check if any expenses have to be added.
        'If expenses for previous day, last week or last month are below the minimum, the employee is added
        'to the expense monitor message list which triggers email
        Dim l_dt_Date As Date
        Dim ll_Remainder As Integer
        Dim lb_IncludeRemb, lb_SendEmail As Boolean
        Dim ld_MinAmt, ld_TotExpAmount As Double
        Dim ld_TaskCollectionDate, ld_LastWeek, ld_FirstDayofNexWeek As Date
        Dim ls_EmpId, ls_SqlEmpId, ls_Frequency, ls_qry, ls_PassedCon, ls_LastDate As String
        Dim ldt_Temp, ldt_Mgr As DataTable
        Dim ldr_Mgr As DataRow
        Dim ld_Gracetime As Double
        Dim ll_Cnt, ll_WeekDay, ll_LoopCnt As Integer
        Dim ll_LoopDate As Date
        Try

            ls_LastDate = ""
            ExpMonitor_Msg.Clear()
            ls_PassedCon = conAG.ConnectionString
            ''population 
            ls_qry = "Select *  From ExpenseMonitor Where chkEmployee<>0;"
            ' chkEmployee<>0 limits the run to employees whose monitoring is switched on. An empty
            ' or Nothing result skips everything, including the email step.
            ldt_Temp = gf_GetDataTable(ls_qry, conAG)
            If Not ldt_Temp Is Nothing Then
                If ldt_Temp.Rows.Count > 0 Then
                    For ll_Cnt = 0 To ldt_Temp.Rows.Count - 1
                        ' Reset per employee, so a frequency that matches no Case, or an employee
                        ' with no working day, never sends. ld_TotExpAmount and ls_LastDate are
                        ' not reset, but they are only used once this flag becomes True.
                        lb_SendEmail = False
                        ls_Frequency = ldt_Temp.Rows(ll_Cnt)("MonitorFrequency") & ""
                        ls_EmpId = ldt_Temp.Rows(ll_Cnt)("EmployeeID") & ""
                        ' Single quotes are doubled because the ID is concatenated into SQL string
                        ' literals below.
                        ls_SqlEmpId = Replace(ls_EmpId, "'", "''")
                        lb_IncludeRemb = ldt_Temp.Rows(ll_Cnt)("IncludeRemb")
                        ld_MinAmt = ldt_Temp.Rows(ll_Cnt)("MinimumAmt")
                        ld_Gracetime = ldt_Temp.Rows(ll_Cnt)("Gracetime")
                        ' Maps English or Finnish day names to 1..7 with Sunday=1, matching
                        ' DateAndTime.Weekday with FirstDayOfWeek.Sunday. Empty or unknown
                        ' defaults to Monday.
                        Select Case UCase(gs_WeekDay)
                            Case "SUNDAY", "SUNNUNTAI"
                                ll_WeekDay = 1
                            Case "MONDAY", "MAANANTAI"
                                ll_WeekDay = 2
                            Case "TUESDAY", "TIISTAI"
                                ll_WeekDay = 3
                            Case "WEDNESDAY", "KESKIVIIKKO"
                                ll_WeekDay = 4
                            Case "THURSDAY", "TORSTAI"
                                ll_WeekDay = 5
                            Case "FRIDAY", "PERJANTAI"
                                ll_WeekDay = 6
                            Case "SATURDAY", "LAUANTAI"
                                ll_WeekDay = 7
                            Case Else
                                ll_WeekDay = 2
                        End Select
                        Select Case ls_Frequency.Trim
                            Case "Daily"
                                '' Need to add expense for previous date
                                If ff_Hasworkingday(ls_EmpId) Then
                                    ''Check if there is expenselog for last date
                                    ll_LoopDate = Date.Today '' initializing the loop working day
                                    ' Walks back from today one day at a time, for at most seven
                                    ' days, until the Agent table's column for that weekday is not
                                    ' "0". The column name comes from DayOfWeek, so a Saturday
                                    ' checks wdSaturday. Example: on a Monday with weekends off,
                                    ' Sunday and Saturday return "0" and l_dt_Date ends on Friday.
                                    ' If all seven return "0", l_dt_Date is left seven days back.
                                    ' A null value is not "0" and so counts as working.
                                    For ll_LoopCnt = 0 To 6 '' As expenses have to not more than a week old
                                        l_dt_Date = DateAdd(DateInterval.Day, -1, ll_LoopDate)
                                        ls_qry = "Select wd" & l_dt_Date.DayOfWeek.ToString & " From Agent Where EmployeeID='" & ls_SqlEmpId & "'"
                                        If gf_ExecuteQueryScalar(ls_qry, conAG) & "" = "0" Then
                                            ll_LoopDate = l_dt_Date
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    ' Grace time is in hours after the end of the checked day.
                                    ' l_dt_Date is at midnight, so adding Gracetime+24 hours gives
                                    ' the deadline. Example: Gracetime 4 with Friday checked gives
                                    ' Saturday 04:00. Before that moment, Continue For skips this
                                    ' employee for this run.
                                    If ld_Gracetime = 0 Then
                                        lb_SendEmail = True
                                    Else
                                        ld_Gracetime = ld_Gracetime + 24
                                        ld_TaskCollectionDate = DateAdd(DateInterval.Hour, ld_Gracetime, l_dt_Date)
                                        If ld_TaskCollectionDate >= Now Then
                                            lb_SendEmail = False
                                            Continue For
                                        Else
                                            lb_SendEmail = True
                                        End If
                                    End If
                                    ' MAX returns the largest single entry's ELCost*ELUnits, not a
                                    ' sum. Without IncludeRemb, reimbursable entries are left out.
                                    If lb_IncludeRemb Then
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & ls_SqlEmpId & "'"
                                    Else
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & ls_SqlEmpId & "'"
                                    End If

                                    ' SQL Server gets a quoted date literal; any other provider
                                    ' gets the Access-style #date# form.
                                    If gs_DataProvider.ToUpper = "SQL" Then
                                        ls_qry = ls_qry & " AND ELDate='" & MakeUSDATE(l_dt_Date) & "'"
                                    Else
                                        ls_qry = ls_qry & " AND ELDate=#" & MakeUSDATE(l_dt_Date) & "#"
                                    End If
                                    ' When no entry matches, the null scalar becomes "" after
                                    ' concatenation and Val turns it into 0, which later marks the
                                    ' expenses as missing.
                                    ld_TotExpAmount = Val(gf_ExecuteQueryScalar(ls_qry, cnGlobal) & "")
                                    ' ls_LastDate carries "(amount/minimum)" and the period into
                                    ' the Status text of the queued row.
                                    ls_LastDate = "(" & FormatCurrency(ld_TotExpAmount) & "/" & FormatCurrency(ld_MinAmt) & ") For " & l_dt_Date

                                End If
                            Case "Weekly", "Bi-Weekly"
                                '''Need to add expense for previous week
                                If ff_Hasworkingday(ls_EmpId) Then

                                    ' Today's weekday with Sunday=1, on the same scale as
                                    ' ll_WeekDay.
                                    ll_Remainder = DateAndTime.Weekday(Now.Date, FirstDayOfWeek.Sunday)
                                    ''To find out last week (Sunday-Saturday)
                                    If ll_Remainder >= ll_WeekDay Then
                                        ld_LastWeek = FormatDateTime(Date.FromOADate(Today.ToOADate - (ll_Remainder - ll_WeekDay) - 1), DateFormat.ShortDate)
                                    Else
                                        ld_LastWeek = FormatDateTime(Date.FromOADate(Today.ToOADate - ll_Remainder - (7 - ll_WeekDay) - 1), DateFormat.ShortDate)

                                    End If
                                    ' The period ends at ld_LastWeek and starts 6 days earlier for
                                    ' Weekly (7 days) or 13 days earlier for Bi-Weekly (14 days).
                                    ' Continuing the Wednesday example, a Weekly period runs
                                    ' Monday through Sunday.
                                    If ls_Frequency.Trim = "Weekly" Then
                                        ld_FirstDayofNexWeek = FormatDateTime(Date.FromOADate(ld_LastWeek.ToOADate - 6), DateFormat.ShortDate)
                                    Else
                                        ld_FirstDayofNexWeek = FormatDateTime(Date.FromOADate(ld_LastWeek.ToOADate - 13), DateFormat.ShortDate)
                                    End If


                                    ' The grace deadline is counted from the last day of the
                                    ' period, ld_LastWeek, in the same way as the daily case:
                                    ' Gracetime+24 hours after that day's midnight.
                                    If ld_Gracetime = 0 Then
                                        lb_SendEmail = True
                                    Else
                                        ld_Gracetime = ld_Gracetime + 24
                                        ld_TaskCollectionDate = DateAdd(DateInterval.Hour, ld_Gracetime, ld_LastWeek)
                                        If ld_TaskCollectionDate >= Now Then
                                            lb_SendEmail = False
                                            Continue For
                                        Else
                                            lb_SendEmail = True
                                        End If
                                    End If
                                    ld_FirstDayofNexWeek = MakeUSDATE(ld_FirstDayofNexWeek)
                                    ld_LastWeek = MakeUSDATE(ld_LastWeek)
                                    If lb_IncludeRemb Then
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & ls_SqlEmpId & "'"
                                    Else
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & ls_SqlEmpId & "'"
                                    End If
                                    ' Both ends of the range are inclusive, so every day of the 7-
                                    ' or 14-day window is covered.
                                    If UCase(gs_DataProvider) = "SQL" Then
                                        ls_qry = ls_qry & " AND (ELDate >= '" & MakeUSDATE(ld_FirstDayofNexWeek) & "'  AND ELDate <= '" & MakeUSDATE(ld_LastWeek) & "');"
                                    Else
                                        ls_qry = ls_qry & " AND (ELDate >= #" & MakeUSDATE(ld_FirstDayofNexWeek) & "#  AND ELDate <= #" & MakeUSDATE(ld_LastWeek) & "#);"
                                    End If
                                    ld_TotExpAmount = Val(gf_ExecuteQueryScalar(ls_qry, cnGlobal) & "")
                                    ls_LastDate = "(" & FormatCurrency(ld_TotExpAmount) & "/" & FormatCurrency(ld_MinAmt) & ") From " & ld_FirstDayofNexWeek & " To " & ld_LastWeek
                                End If
                            Case "Monthly"
                                '' Need to add expense for previous month

                                If ff_Hasworkingday(ls_EmpId) Then
                                    ' One month back from today. Only its month and year go into
                                    ' the query, so the whole previous calendar month is checked.
                                    ' The grace deadline, however, counts from this exact date: a
                                    ' run on the 15th counts Gracetime+24 hours from the 15th of
                                    ' the previous month.
                                    l_dt_Date = DateAdd(DateInterval.Month, -1, Date.Today)
                                    If ld_Gracetime = 0 Then
                                        lb_SendEmail = True
                                    Else
                                        ld_Gracetime = ld_Gracetime + 24
                                        ld_TaskCollectionDate = DateAdd(DateInterval.Hour, ld_Gracetime, l_dt_Date)
                                        If ld_TaskCollectionDate >= Now Then
                                            lb_SendEmail = False
                                            Continue For
                                        Else
                                            lb_SendEmail = True
                                        End If
                                    End If
                                    If lb_IncludeRemb Then
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where  EmployeeID='" & ls_SqlEmpId & "'"
                                    Else
                                        ls_qry = "Select MAX(ELCost*ELUnits) as ExpAmt From Expenselog Where Reimbursable=0 AND EmployeeID='" & ls_SqlEmpId & "'"
                                    End If
                                    ' Month() and Year() are applied to ELDate in the query text
                                    ' for both providers alike.
                                    ls_qry = ls_qry & " AND Month(ELDate)=" & l_dt_Date.Month & "  AND Year(ELDate)=" & l_dt_Date.Year
                                    ld_TotExpAmount = Val(gf_ExecuteQueryScalar(ls_qry, cnGlobal) & "")
                                    ls_LastDate = "(" & FormatCurrency(ld_TotExpAmount) & "/" & FormatCurrency(ld_MinAmt) & ") For" & l_dt_Date.Month & "/" & l_dt_Date.Year
                                End If
                        End Select

                        '' compare expense with minimum expense user set for EL user
                        If ld_TotExpAmount < ld_MinAmt Then
                            If lb_SendEmail Then
                                ''expense monitor details
                                ''query
                                ls_PassedCon = cnGlobal.ConnectionString
                                ' The self-join on EmpManager supplies the manager's email. The
                                ' LEFT JOIN keeps employees without a manager, whose MgrEmail is
                                ' then null. Only Active employees return a row, so inactive ones
                                ' are never queued.
                                ls_qry = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, "
                                ls_qry = ls_qry & " Employee.EmpFName As EmpFName, Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, "
                                ls_qry = ls_qry & " Employee.EmpEmail As EmpEmail, Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, "
                                ls_qry = ls_qry & " Employee_1.EmpEmail As MgrEmail FROM Employee LEFT JOIN Employee AS Employee_1 "
                                ls_qry = ls_qry & " ON Employee.EmpManager = Employee_1.EmployeeID WHERE Employee.Status='Active' "
                                ls_qry = ls_qry & " AND Employee.EmployeeID='" & gf_CleanString(ls_EmpId) & "'"
                                ldt_Mgr = gf_GetDataTable(ls_qry, cnGlobal)
                                If Not ldt_Mgr Is Nothing Then
                                    If ldt_Mgr.Rows.Count > 0 Then
                                        ldr_Mgr = ExpMonitor_Msg.NewRow
                                        With ldt_Mgr.Rows(0)
                                            ldr_Mgr("EmpLName") = .Item("EmpLName")
                                            ldr_Mgr("EmpFName") = .Item("EmpFName")

                                            ' An amount of exactly 0, which includes having no
                                            ' entries at all, is reported as missing; a positive
                                            ' amount below the minimum is reported as incomplete.
                                            If ld_TotExpAmount = 0 Then
                                                ldr_Mgr("Status") = "Missing Expenses " & ls_LastDate
                                            Else
                                                ldr_Mgr("Status") = "Incomplete Expenses " & ls_LastDate
                                            End If
                                            ldr_Mgr("EmployeeID") = .Item("EmployeeID")
                                            ldr_Mgr("Frequency") = ls_Frequency
                                            ldr_Mgr("EmpEmail") = .Item("EmpEmail")
                                            ldr_Mgr("IsSub") = .Item("IsSub")
                                            ldr_Mgr("MgrEmail") = .Item("MgrEmail")

                                            ' The CC value is the same global gs_CCMgrEL for every
                                            ' queued row.
                                            ldr_Mgr("CC") = gs_CCMgrEL
                                            ExpMonitor_Msg.Rows.Add(ldr_Mgr)
                                        End With
                                    End If
                                End If
                            End If
                        End If

                    Next

                    ' Emails go out once per run, after all employees are processed. They are sent
                    ' only when gb_SendAutoELEmail is set and at least one row was queued.
                    If gb_SendAutoELEmail Then
                        If ExpMonitor_Msg.Rows.Count > 0 Then
                            ' Any mail method other than SMTP writes an event log entry and leaves
                            ' the sub without sending; the queued rows stay in ExpMonitor_Msg.
                            If gs_EmailUsing <> "SMTP" Then
                                WriteToEventLog("fp_RunTCQuery - Emails could not be sent. Please switch to SMTP option. Current selected option is MAPI.", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                                Exit Sub
                            End If
                            fp_EL_EmailClick()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the employee's Agent row has at least one weekday column equal to 1. A
    ''' blank ID or no Agent row returns False. A Nothing result or an exception falls through to
    ''' the function's default False.
    ''' </summary>
    Private Function ff_Hasworkingday(ByVal ls_EmpId As String) As Boolean
        Dim ldt_EmpHour As DataTable
        Dim ls_Qry As String
        Dim ldr As DataRow
        Try
            If ls_EmpId.Trim = "" Then
                Return False
            End If
            ls_Qry = "SELECT wdSunday,wdMonday,wdTuesday,wdWednesday,wdThursday,wdFriday,wdSaturday  From Agent  WHERE EmployeeID ='" & Replace(ls_EmpId, "'", "''") & "';"
            ldt_EmpHour = gf_GetDataTable(ls_Qry, conAG)
            If Not ldt_EmpHour Is Nothing Then
                If ldt_EmpHour.Rows.Count > 0 Then
                    ldr = ldt_EmpHour.Rows(0)
                    ' Only the value 1 counts as working here, whereas the daily loop in
                    ' fp_RunELQuery treats anything other than "0" as working.
                    If ldr("wdSunday") = 1 OrElse ldr("wdMonday") = 1 OrElse ldr("wdTuesday") = 1 OrElse ldr("wdWednesday") = 1 OrElse ldr("wdThursday") = 1 OrElse ldr("wdFriday") = 1 OrElse ldr("wdSaturday") = 1 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Catch ex As Exception

        End Try
    End Function
End Class
