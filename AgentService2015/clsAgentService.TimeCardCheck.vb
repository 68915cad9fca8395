' Checks each configured agent's employee for missing or short time entries and queues reminder
' rows for daily and weekly notices. fp_RunTCQuery walks the Agent table on conAG and confirms the
' employee is still active in the Employee table on cnGlobal. It then works out a daily or weekly
' due period from the agent's frequency, grace hours and per-weekday flags. It compares the summed
' TimeEntry hours for that period against the expected hours; on a shortfall it appends a row with
' the employee's and manager's e-mail to the shared Daily_AgentMsg or Weekly_AgentMsg table. Both
' tables are cleared on entry, and once every agent is read the collected rows are mailed through
' fp_EmailClick when automatic mail over SMTP is enabled.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.ReportAppServer.ClientDoc
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.DataDefModel
Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports System.Data.SqlClient

Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

	Private Sub fp_RunTCQuery()
		Dim li_WeekDayNo As Short
		Dim li_NoOfHrs As Double
		Dim ld_EndDate, ld_StartDate As Date
		Dim cmd1 As OleDbCommand
		Dim dataA As New OleDbDataAdapter
		Dim objValueHolder
		Dim ds As New System.Data.DataSet
		Dim li_RunDayNo As Short
		Dim lrsTEDate As OleDbDataReader
		Dim ll_StartDate As String
		Dim ll_EndDate As String
		Dim adoCmd As New OleDbCommand
		Dim ldataA As New OleDbDataAdapter
		Dim lds As New DataSet
		Dim strSQL As String
        Dim result As Boolean
        Dim cmd As OleDbCommand
        Dim i As Integer
        Dim j As Short
        Dim dt1 As DateTime
        Dim countDailyTE As Short
        Dim k As Integer
        Dim ls_EmployeeID As String
        Dim Reason As String
        Dim ReasonType As String
        Dim frequency As String
        Dim row As DataRow
        Dim dr As OleDbDataReader
        Dim l As Integer

        ' Prepares the shared cnGlobal connection before any query; it is closed again after each
        ' active-employee check, so later queries reopen it or let the data adapter open it.
        mdlGenDeclarations.gp_cnGlobal(True, "")

		Try
            ' Messages from a previous run are dropped so only this pass's shortfalls are mailed.
            mdlGenDeclarations.Weekly_AgentMsg.Rows.Clear()
            mdlGenDeclarations.Daily_AgentMsg.Rows.Clear()
            ' Turns the configured weekly check day, accepted in English or Finnish, into a
            ' weekday number with Sunday as 1, matching Weekday(..., vbSunday) used below; an
            ' unrecognised name falls back to Monday (2).
            Select Case UCase(mdlGenDeclarations.gs_WeekDay)
                Case "SUNDAY", "SUNNUNTAI"
                    li_WeekDayNo = 1
                Case "MONDAY", "MAANANTAI"
                    li_WeekDayNo = 2
                Case "TUESDAY", "TIISTAI"
                    li_WeekDayNo = 3
                Case "WEDNESDAY", "KESKIVIIKKO"
                    li_WeekDayNo = 4
                Case "THURSDAY", "TORSTAI"
                    li_WeekDayNo = 5
                Case "FRIDAY", "PERJANTAI"
                    li_WeekDayNo = 6
                Case "SATURDAY", "LAUANTAI"
                    li_WeekDayNo = 7
                Case Else
                    li_WeekDayNo = 2
            End Select
            cmd = New OleDbCommand("SELECT * FROM Agent", mdlGenDeclarations.conAG)
            If mdlGenDeclarations.conAG.State <> ConnectionState.Open Then mdlGenDeclarations.conAG.Open()
            ' CloseConnection makes closing dr also close conAG; the reader stays open for the
            ' whole agent loop.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While dr.Read
                ' result marks whether a shortfall was found for the current agent; it is reset
                ' for each row and again before the weekly pass of a frequency "3" agent.
                result = False
                ' A blank EmployeeID jumps straight to SkipToNext with result False, so nothing is
                ' queued for that row.
                If Trim(dr("EmployeeID")) = "" Then GoTo SkipToNext
                ls_EmployeeID = mdlGenDeclarations.gf_CleanString(Trim(dr("EmployeeID")))
                Try
                    ' Errors in this active check are swallowed by the empty Catch, so the agent
                    ' then proceeds as though the employee were active.
                    If mdlGenDeclarations.cnGlobal.State <> ConnectionState.Open Then mdlGenDeclarations.cnGlobal.Open()
                    cmd = New OleDbCommand()
                    With cmd
                        .CommandText = ("SELECT COUNT(*) From Employee WHERE EmployeeID='" & mdlGenDeclarations.gf_CleanString(ls_EmployeeID) & "' AND Status = 'Active'")
                        .Connection = mdlGenDeclarations.cnGlobal
                    End With
                    ' An inactive or unknown employee has chkEmployee cleared in Agent, so later
                    ' runs skip it at the j = 0 test, and the rest of this row is skipped; the
                    ' Finally still closes cnGlobal.
                    If cmd.ExecuteScalar = 0 Then
                        With cmd
                            .CommandText = ("UPDATE Agent SET chkEmployee = 0 WHERE EmployeeID = '" & mdlGenDeclarations.gf_CleanString(ls_EmployeeID) & "'")
                            .Connection = mdlGenDeclarations.conAG
                            .ExecuteNonQuery()
                        End With
                        Continue While
                    End If
                Catch ex As Exception
                Finally
                    mdlGenDeclarations.cnGlobal.Close()
                End Try
                ' A null chkEmployee counts as 0; only agents with a nonzero value are examined
                ' further.
                If IsDBNull(dr("chkEmployee")) Then
                    j = 0
                Else
                    j = dr("chkEmployee") & ""
                End If
                If j = 0 Then GoTo SkipToNext
                ' Frequency "1" runs the daily check, "2" the weekly check, and "3" the daily
                ' check followed by the weekly one through the jump at the end of the loop.
                frequency = UCase(dr("frequency"))
                Select Case frequency
                    Case "1", "3"
                        dt1 = Today
                        ' The daily check waits until DailyGrace hours past midnight today; for
                        ' example a grace of 10 means nothing is reported before 10:00.
                        objValueHolder = DateTime.FromOADate(dt1.ToOADate + Double.Parse(dr("DailyGrace")) / 24)
                        If Now > objValueHolder Then
                            ld_EndDate = Today
                            ' The candidate day starts at yesterday, since today's time is not yet
                            ' due.
                            ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            countDailyTE = Weekday(ld_EndDate, vbSunday)
                            li_NoOfHrs = 0
                            ' Tries at most seven candidate days: fp_CheckDailyDay returns the
                            ' date to test, and the first date whose weekday has its wd flag equal
                            ' to 1 supplies the expected hours. If none of the seven matches,
                            ' li_NoOfHrs stays 0 and no daily message is made.
                            For i = 1 To 7
                                ld_EndDate = fp_CheckDailyDay(CStr(countDailyTE), dr, ld_EndDate)
                                countDailyTE = Weekday(ld_EndDate, vbSunday)
                                ' Weekday numbers run Sunday 1 through Saturday 7, so a Monday
                                ' date (2) with wdmonday = 1 takes HrsOnMon as the day's target.
                                If countDailyTE = 1 And dr("wdsunday") = 1 Then
                                    ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                    li_NoOfHrs = 0
                                    li_NoOfHrs = Double.Parse(dr("HrsOnSun"))
                                    Exit For
                                Else
                                    If countDailyTE = 2 And dr("wdmonday") = 1 Then
                                        ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                        li_NoOfHrs = 0
                                        li_NoOfHrs = Double.Parse(dr("HrsOnMon"))
                                        Exit For
                                    Else
                                        If countDailyTE = 3 And dr("wdtuesday") = 1 Then
                                            ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                            li_NoOfHrs = 0
                                            li_NoOfHrs = Double.Parse(dr("HrsOnTue"))
                                            Exit For
                                        Else
                                            If countDailyTE = 4 And dr("wdwednesday") = 1 Then
                                                ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                                li_NoOfHrs = 0
                                                li_NoOfHrs = Double.Parse(dr("HrsOnWed"))
                                                Exit For
                                            Else
                                                If countDailyTE = 5 And dr("wdthursday") = 1 Then
                                                    ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                                    li_NoOfHrs = 0
                                                    li_NoOfHrs = Double.Parse(dr("HrsOnThu"))
                                                    Exit For
                                                Else
                                                    If countDailyTE = 6 And dr("wdfriday") = 1 Then
                                                        ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                                        li_NoOfHrs = 0
                                                        li_NoOfHrs = Double.Parse(dr("HrsOnFri"))
                                                        Exit For
                                                    Else
                                                        If countDailyTE = 7 And dr("wdsaturday") = 1 Then
                                                            ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                                                            li_NoOfHrs = 0
                                                            li_NoOfHrs = Double.Parse(dr("HrsOnSat"))
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            Next
                            ld_EndDate = FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate), DateFormat.ShortDate)
                            ' MakeUSDATE gives the literal used for TEDate; ll_StartDate holds
                            ' this single day and is also what is handed to the e-mail step.
                            ll_StartDate = MakeUSDATE(ld_EndDate)
                            strSQL = "SELECT SUM(aHours) AS SumofHours FROM TimeEntry WHERE "
                            strSQL = strSQL & "(EmployeeID = '" & mdlGenDeclarations.gf_CleanString(Trim(dr("EmployeeID"))) & "') AND "
                            ' Agents needing submission, with a null RequiresSubmission counting
                            ' as needing it, only count hours that are approved or posted.
                            If IsDBNull(dr("RequiresSubmission")) OrElse dr("RequiresSubmission") <> 0 Then
                                strSQL = strSQL & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                            End If
                            ' SQL Server gets quoted date literals; other providers get
                            ' #-delimited Access-style dates.
                            If UCase(mdlGenDeclarations.gs_DataProvider) = "SQL" Then
                                strSQL = strSQL & "(TEDate = '" & ll_StartDate & "');"
                            Else
                                strSQL = strSQL & "(TEDate = #" & ll_StartDate & "#);"
                            End If
                            dataA = New OleDbDataAdapter(strSQL, mdlGenDeclarations.cnGlobal)
                            ' Clears rows left from a previous agent so the SUM row read below
                            ' belongs to this one.
                            If ds.Tables("TE") IsNot Nothing Then ds.Tables("TE").Clear()
                            dataA.Fill(ds, "TE")
                            dataA.Dispose()
                            With ds.Tables("TE")
                                ' The aggregate query returns one row; a null SUM means no
                                ' matching entries and reports Missing Time, otherwise a sum below
                                ' target reports Incomplete Time, e.g. 6 of 8 hours gives "(6/8)".
                                ' A day with no target hours is never reported.
                                For k = 0 To .Rows.Count - 1
                                    If li_NoOfHrs > 0 Then
                                        If Not IsDBNull(.Rows(k)("SumofHours")) Then
                                            If .Rows(k)("SumofHours") < li_NoOfHrs Then
                                                ReasonType = "Daily"
                                                Reason = "Incomplete Time  - (" & CStr(.Rows(k).Item("SumofHours")) & "/" & li_NoOfHrs & ") for " & ld_EndDate
                                                result = True
                                            End If
                                        Else
                                            ReasonType = "Daily"
                                            Reason = "Missing Time for " & ld_EndDate
                                            result = True
                                        End If
                                    End If
                                Next
                            End With
                            ds.Dispose()
                        End If
                    Case "2"
' Label reached both by frequency "2" and by the jump from the end of a frequency "3" row after
' its daily check.
GoWeekly:
                        dt1 = Now
                        ' The reporting week ends the day before the most recent configured check
                        ' day. With Monday (2) as check day and a Wednesday (4) run, the first
                        ' branch gives today - 2 - 1, the previous Sunday; on a Tuesday (3) run
                        ' with Friday (6), the second gives today - 3 - 1 - 1, last Thursday.
                        li_RunDayNo = Weekday(dt1.Date, vbSunday)
                        If li_RunDayNo >= li_WeekDayNo Then
                            dt1 = Today
                            ld_EndDate = CDate(FormatDateTime(DateTime.FromOADate(dt1.ToOADate - (li_RunDayNo - li_WeekDayNo) - 1), DateFormat.ShortDate))
                        Else
                            dt1 = Today
                            ld_EndDate = CDate(FormatDateTime(DateTime.FromOADate(dt1.ToOADate - li_RunDayNo - (7 - li_WeekDayNo) - 1), DateFormat.ShortDate))
                        End If
                        ' Start is six days before end, so the range covers seven dates inclusive.
                        ld_StartDate = CDate(FormatDateTime(DateTime.FromOADate(ld_EndDate.ToOADate - 6), DateFormat.ShortDate))
                        Dim graceHrs As Double = Double.Parse(dr("WeeklyGrace"))
                        ' Adding 24 hours measures the grace from the end of the end date, not its
                        ' midnight start; a WeeklyGrace of 12 means the week is checked after noon
                        ' on the check day.
                        graceHrs += 24
                        Dim todDate As Date = DateAdd(DateInterval.Hour, graceHrs, ld_EndDate)
                        If Now > todDate Then
                            ld_EndDate = ld_EndDate
                            ld_StartDate = ld_StartDate
                            ll_StartDate = MakeUSDATE(ld_StartDate)
                            ll_EndDate = MakeUSDATE(ld_EndDate)
                            strSQL = "SELECT SUM(aHours) as SumofHours FROM TimeEntry WHERE "
                            strSQL = strSQL & "(EmployeeID = '" & mdlGenDeclarations.gf_CleanString(Trim(dr("EmployeeID"))) & "') AND "
                            If IsDBNull(dr("RequiresSubmission")) OrElse dr("RequiresSubmission") <> 0 Then
                                strSQL = strSQL & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                            End If
                            If UCase(mdlGenDeclarations.gs_DataProvider) = "SQL" Then
                                ' Both bounds are inclusive, matching the seven-day range.
                                strSQL = strSQL & "(TEDate >= '" & ll_StartDate & "'  AND TEDate <= '" & ll_EndDate & "');"
                            Else
                                strSQL = strSQL & "(TEDate >= #" & ll_StartDate & "#  AND TEDate <= #" & ll_EndDate & "#);"
                            End If
                            cmd1 = New OleDbCommand(strSQL, mdlGenDeclarations.cnGlobal)
                            If mdlGenDeclarations.cnGlobal.State <> ConnectionState.Open Then mdlGenDeclarations.cnGlobal.Open()

                            ' Closing this reader also closes cnGlobal because of CloseConnection.
                            lrsTEDate = cmd1.ExecuteReader(CommandBehavior.CloseConnection)
                            While lrsTEDate.Read
                                ' Expected weekly hours are the sum of HrsOn values for every
                                ' weekday whose wd flag is nonzero, e.g. five flagged days of 8
                                ' hours give 40; unlike the daily check, any nonzero flag counts.
                                li_NoOfHrs = 0
                                If dr("wdsunday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnSun"))
                                If dr("wdmonday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnMon"))
                                If dr("wdtuesday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnTue"))
                                If dr("wdwednesday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnWed"))
                                If dr("wdthursday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnThu"))
                                If dr("wdfriday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnFri"))
                                If dr("wdsaturday") <> 0 Then li_NoOfHrs = li_NoOfHrs + Double.Parse(dr("HrsOnSat"))
                                If li_NoOfHrs > 0 Then
                                    ' Same test as the daily check: a null sum reports Missing
                                    ' Time, a sum below the weekly target reports Incomplete Time
                                    ' with the date range.
                                    If Not IsDBNull(lrsTEDate("SumofHours")) Then
                                        If lrsTEDate("SumofHours") < li_NoOfHrs Then
                                            ReasonType = "Weekly"
                                            Reason = "Incomplete Time  - (" & CStr(lrsTEDate("SumofHours")) & "/" & li_NoOfHrs & ") from " & ld_StartDate & " to " & ld_EndDate
                                            result = True
                                        End If
                                    Else
                                        ReasonType = "Weekly"
                                        Reason = "Missing Time from " & ld_StartDate & " to " & ld_EndDate
                                        result = True
                                    End If
                                End If
                            End While
                            lrsTEDate.Close()
                            lrsTEDate = Nothing

                        End If
                End Select
' Every agent row reaches this point, including skipped ones, so result alone decides whether a
' message row is built.
SkipToNext:
                If result = True Then
                    With adoCmd
                        .CommandType = CommandType.Text
                        .Connection = mdlGenDeclarations.cnGlobal
                    End With
                    ' The self-join fetches the employee's details plus the manager's e-mail; the
                    ' LEFT JOIN keeps employees without a manager, leaving MgrEmail null, which
                    ' the & "" below turns into an empty string.
                    strSQL = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, Employee.EmpFName As EmpFName, "
                    strSQL = strSQL & "Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, Employee.EmpEmail As EmpEmail, "
                    strSQL = strSQL & "Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, Employee_1.EmpEmail As MgrEmail "
                    strSQL = strSQL & "FROM Employee LEFT JOIN Employee AS Employee_1 ON Employee.EmpManager = Employee_1.EmployeeID "
                    strSQL = strSQL & "WHERE Employee.Status='Active' AND Employee.EmployeeID='" & mdlGenDeclarations.gf_CleanString(ls_EmployeeID) & "';"
                    adoCmd.CommandText = strSQL
                    ldataA.SelectCommand = adoCmd
                    ' Clears the previous agent's employee rows before refilling the table.
                    If lds.Tables("Employee") IsNot Nothing Then lds.Tables("Employee").Clear()
                    ldataA.Fill(lds, "Employee")
                    ' The target table follows the current pass: frequency "1" and the daily pass
                    ' of "3" go to Daily_AgentMsg, frequency "2" and the weekly pass of "3" to
                    ' Weekly_AgentMsg.
                    If frequency = "1" Or frequency = "3" Then
                        row = mdlGenDeclarations.Daily_AgentMsg.NewRow()
                    ElseIf frequency = "2" Then
                        row = mdlGenDeclarations.Weekly_AgentMsg.NewRow()
                    End If
                    With lds.Tables("Employee")
                        ' The query is filtered to one active employee ID, so this normally adds
                        ' one row, and none if the employee is no longer active.
                        For l = 0 To .Rows.Count - 1
                            row("EmpLName") = lds.Tables("Employee").Rows(l).Item("EmpLName") & ""
                            row("EmpFName") = lds.Tables("Employee").Rows(l).Item("EmpFName") & ""
                            row("Status") = Reason & ""
                            row("EmployeeID") = lds.Tables("Employee").Rows(l).Item("EmployeeID") & ""
                            row("Frequency") = ReasonType & ""
                            row("EmpEmail") = lds.Tables("Employee").Rows(l).Item("EmpEmail") & ""
                            row("MgrEmail") = lds.Tables("Employee").Rows(l).Item("MgrEmail") & ""
                            ' IsSub is compared with -1, the value a true Boolean field takes in
                            ' Access and classic VB; any other value maps to False.
                            If lds.Tables("Employee").Rows(l).Item("IsSub") & "" = -1 Then
                                row("IsSub") = True
                            Else
                                row("IsSub") = False
                            End If
                            If frequency = "1" Or frequency = "3" Then
                                mdlGenDeclarations.Daily_AgentMsg.Rows.Add(row)
                                ' CC is set on the row just appended, so each message carries the
                                ' configured manager copy address.
                                mdlGenDeclarations.Daily_AgentMsg.Rows(mdlGenDeclarations.Daily_AgentMsg.Rows.Count - 1).Item("CC") = mdlGenDeclarations.gs_CCMgr
                            ElseIf frequency = "2" Then
                                mdlGenDeclarations.Weekly_AgentMsg.Rows.Add(row)
                                mdlGenDeclarations.Weekly_AgentMsg.Rows(mdlGenDeclarations.Weekly_AgentMsg.Rows.Count - 1).Item("CC") = mdlGenDeclarations.gs_CCMgr
                            End If
                            row = Nothing
                        Next
                    End With
                End If
                ' A frequency "3" agent re-enters the weekly branch with frequency set to "2" and
                ' result reset, so its weekly message lands in Weekly_AgentMsg; with frequency now
                ' "2" it does not loop again.
                If frequency = "3" Then
                    frequency = "2"
                    result = False
                    GoTo GoWeekly
                End If
            End While
            ' Closing dr also closes conAG.
            dr.Close()
            dr = Nothing
            If mdlGenDeclarations.gb_SendAutoEmail Then
                If mdlGenDeclarations.Weekly_AgentMsg.Rows.Count > 0 Or mdlGenDeclarations.Daily_AgentMsg.Rows.Count > 0 Then
                    ' Only the SMTP option sends; any other setting logs an information entry and
                    ' returns with the rows left in the tables.
                    If mdlGenDeclarations.gs_EmailUsing <> "SMTP" Then
                        mdlGenDeclarations.WriteToEventLog("fp_RunTCQuery - Emails could not be sent. Please switch to SMTP option. Current selected option is MAPI.", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                        Exit Sub
                    Else
                        ' Hands fp_EmailClick the dates of the last agent processed through the
                        ' class-level fields.
                        ls_StartDate = ll_StartDate
                        ls_EndDate = ll_EndDate
                        fp_EmailClick()
                        Exit Sub
                    End If
                End If
            End If
			Exit Sub
		Catch ex As Exception
			' An unhandled error ends the whole run after logging, so agents after the failing one
			' are not checked and no mail is sent.
			mdlGenDeclarations.WriteToEventLog("fp_RunTCQuery - " & ex.Message, "", EventLogEntryType.Error, "BillQuick")
		Finally
			' Cleanup runs on every exit path, including the early Exit Sub returns.
			If dataA IsNot Nothing Then dataA.Dispose()
			If ldataA IsNot Nothing Then ldataA.Dispose()
			If ds IsNot Nothing Then ds.Dispose()
			If lds IsNot Nothing Then lds.Dispose()
			If lrsTEDate IsNot Nothing Then
				lrsTEDate.Close()
			End If
			If dr IsNot Nothing Then
				dr.Close()
			End If
		End Try
	End Sub

End Class
