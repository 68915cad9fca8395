' Sends time-card reminder emails to the employees listed in the class-level Daily_AgentMsg and
' Weekly_AgentMsg tables, in up to two passes per call: daily first, weekly second. A per-day run
' counter kept in the registry settings LASTTCEMAILDATE, NOOFTCEMAILSSENT and MAXTCEMAILS gates
' the whole method, and it is reset when the stored date is not today. For weekly recipients it
' reads summed TimeEntry hours over ls_StartDate to ls_EndDate on cnGlobal and Agent workday
' settings on conAG, then appends a seven-day breakdown to each body. Each pass fills parallel
' recipient, body and CC arrays and passes them to sendBRINOMEXMessagesViaSMTP, and a result of 1
' updates EmailTracking counts. Callers must fill both tables and set ls_StartDate and ls_EndDate
' first; a run that completes bumps the counter and empties both tables.
Option Explicit On

Imports System.Data.OleDb

Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

    Public Sub fp_EmailClick()
        Try
            ' Despite its name, this is the number of array slots filled so far in the current
            ' pass. It is also the next free index and the count passed to the sender. It starts
            ' at 0 for the daily pass and is set back to 0 when the weekly pass begins.
            Dim li_ResendNotificationHr As Short = 0

            ' An empty result means no date has been stored yet; yesterday's date is then used so
            ' that the comparison below differs from today and the counter is reset.
            Dim ls_LastTCEMailDate As String = gf_GetRegSetting("LASTTCEMAILDATE", "")

            If ls_LastTCEMailDate = "" Then
                ' DateAdd returns a Date that is put into a String and converted back with CDate
                ' on the next line. Only the value from gf_GetDecimalDate is kept.
                ls_LastTCEMailDate = DateAdd(DateInterval.Day, -1, Now)
                ls_LastTCEMailDate = gf_GetDecimalDate(CDate(ls_LastTCEMailDate))
            End If

            ' On the first run of a new day, today's date is stored and the counter is set to 0.
            ' Later runs that day keep the count that is already stored.
            If ls_LastTCEMailDate <> gf_GetDecimalDate(Now.Date) Then
                gp_WritetoReg("LASTTCEMAILDATE", gf_GetDecimalDate(Now.Date))
                gp_WritetoReg("NOOFTCEMAILSSENT", "0")
            End If

            Dim ls_EventMessage As String
            Dim li_DailyEmailCount As Integer
            ' The maximum is read with "5" as the second argument. A stored value that is not
            ' numeric falls back to 100 on the next line, and a non-numeric sent count falls back
            ' to 0.
            Dim ls_MaxTCEmails As String = gf_GetRegSetting("MAXTCEMAILS", "5")
            Dim ls_NoOfTCEmailsSent As String = gf_GetRegSetting("NOOFTCEMAILSSENT", "0")
            Dim li_MaxTCEmails As Integer = If(IsNumeric(ls_MaxTCEmails), CInt(ls_MaxTCEmails), 100)
            Dim li_NoOfTCEmailsSent As Integer = If(IsNumeric(ls_NoOfTCEmailsSent), CInt(ls_NoOfTCEmailsSent), 0)

            If Not IsNumeric(li_MaxTCEmails) And Not IsNumeric(li_NoOfTCEmailsSent) Then
                li_MaxTCEmails = 100
            End If

            If Not IsNumeric(li_NoOfTCEmailsSent) Then
                li_NoOfTCEmailsSent = 0
            End If

            ' This is the number of runs left today. With a maximum of 5 and 3 already counted, 2
            ' remain and the method goes on; with 5 counted it is 0, and the method logs and
            ' returns.
            li_DailyEmailCount = li_MaxTCEmails - li_NoOfTCEmailsSent

            If li_DailyEmailCount < 1 Then
                ls_EventMessage = "No more Time entry notification emails will be sent today."
                ls_EventMessage &= vbCrLf & "Service has already sent the maximum (" & li_MaxTCEmails & ") emails for the day."

                ' The message goes to the event log as Information, so a capped day shows up there
                ' without being reported as an error.
                WriteToEventLog(ls_EventMessage, "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                Exit Sub
            End If

            Dim ls_sql As String
            Dim cmdAgent As OleDbCommand

            Dim dtDailyEMPs As DataTable
            Dim drDailyEMPs As OleDbDataReader
            Dim dtWeeklyEMPs As DataTable

            Dim li_Count As Short
            Dim cnt As Short
            Dim intResult As Short

            Dim lb_bDaily As Boolean = True
            Dim lb_bWeekly As Boolean = True

            'if daily and weekly Time entry notification exists
            If Daily_AgentMsg.Rows.Count > 0 And Weekly_AgentMsg.Rows.Count > 0 Then
                ' When both tables have rows, li_Count ends up holding the weekly row count,
                ' because the check on the next line is true whenever the daily count was nonzero.
                ' The loop below resets li_Count for each pass anyway.
                li_Count = Daily_AgentMsg.Rows.Count

                If li_Count <> 0 Then
                    li_Count = Weekly_AgentMsg.Rows.Count
                End If

                lb_bDaily = True
                lb_bWeekly = True
            ElseIf Daily_AgentMsg.Rows.Count > 0 Then
                li_Count = Daily_AgentMsg.Rows.Count
                lb_bWeekly = False
            ElseIf Weekly_AgentMsg.Rows.Count > 0 Then
                li_Count = Weekly_AgentMsg.Rows.Count
                lb_bDaily = False
            End If
            ' This is reached with li_Count still at its default of 0 only when both tables are
            ' empty, so there is nothing to send and nothing to track.
            If li_Count = 0 Then
                Exit Sub
            End If

            Dim empIDList As String
            ' Holds one employee ID per "?" placeholder in empIDList, in the same order. OleDb
            ' binds parameters by position, not by name.
            Dim empIDValues As New List(Of String)
            ' Any failure in this block is logged and the run goes on. dtDailyEMPs and dtWeeklyEMPs then stay
            ' Nothing, each weekly breakdown fails inside its own Try, and weekly emails go out
            ' without day details.
            Try
                ' The Boolean And the Integer row count combine into a nonzero value only when the
                ' weekly pass is on and the weekly table has rows. The queries therefore run only
                ' for weekly recipients.
                If lb_bWeekly And Weekly_AgentMsg.Rows.Count Then
                    For li_Row As Integer = 0 To Weekly_AgentMsg.Rows.Count - 1

                        ' Builds one placeholder per weekly row, separated by commas. Three rows
                        ' give "?, ?, ?", and a single row gives "?" with no trailing comma.
                        If li_Row = 0 Then empIDList = ""
                        empIDList &= "?"
                        empIDValues.Add(Weekly_AgentMsg.Rows(li_Row).Item("EmployeeID") & "")
                        If li_Row <> Weekly_AgentMsg.Rows.Count - 1 And Weekly_AgentMsg.Rows.Count > 1 Then
                            empIDList &= ", "
                        End If
                    Next


                    ''# creates daily summary 
                    ls_sql = "SELECT TEDate, EmployeeID As EmpID, SUM(AHours) As TEHours FROM TimeEntry WHERE "
                    ' The same placeholder list is used in both queries below, so the parameters
                    ' added once to cmdAgent serve both queries.
                    ls_sql &= "EmployeeID IN (" & empIDList & ") AND "
                    ' The date range is inclusive at both ends. An "SQL" provider gets quoted date
                    ' literals, and any other provider gets #-delimited literals.
                    If UCase(gs_DataProvider) = "SQL" Then
                        ls_sql &= "(TEDate >= '" & ls_StartDate & "' " & " AND TEDate <= '" & ls_EndDate & "')"
                    Else
                        ls_sql &= "(TEDate >= #" & ls_StartDate & "# " & " AND TEDate <= #" & ls_EndDate & "#)"
                    End If
                    ' Grouping gives one row per employee per date with the summed AHours as
                    ' TEHours. The day loop later looks up each day in dtDailyEMPs by EmpID and
                    ' TEDate.
                    ls_sql &= " Group By TEDATE, EmployeeID"

                    cmdAgent = New OleDbCommand(ls_sql, cnGlobal)
                    For Each ls_EmpIDValue As String In empIDValues
                        cmdAgent.Parameters.AddWithValue("?", ls_EmpIDValue)
                    Next
                    ' Only cnGlobal is opened here. The Agent query and the EmailTracking commands
                    ' run on conAG, which is not opened in this method.
                    If cnGlobal.State <> ConnectionState.Open Then
                        cnGlobal.Open()
                    End If

                    drDailyEMPs = cmdAgent.ExecuteReader()
                    dtDailyEMPs = New DataTable
                    ' DataTable.Load reads the whole result, so the reader can be closed before
                    ' cmdAgent is reused for the second query.
                    dtDailyEMPs.Load(drDailyEMPs)
                    drDailyEMPs.Close()

                    ls_sql = "SELECT * FROM Agent WHERE "
                    ' Only Agent rows with ChkEmployee = 1 are loaded. A weekly employee without
                    ' such a row has no drEMP below, and their breakdown is skipped.
                    ls_sql &= "EmployeeID IN (" & empIDList & ") AND ChkEmployee = 1"

                    With cmdAgent
                        ' The parameters collection is not cleared, so the employee IDs added
                        ' above fill the placeholders of this query too.
                        .CommandText = ls_sql
                        .Connection = conAG
                    End With

                    drDailyEMPs = cmdAgent.ExecuteReader()
                    dtWeeklyEMPs = New DataTable
                    dtWeeklyEMPs.Load(drDailyEMPs)

                    ' The command is disposed before the reader is closed. Both tables are already
                    ' loaded at this point, so only in-memory data is used from here on.
                    cmdAgent.Dispose()
                    drDailyEMPs.Close()
                    drDailyEMPs = Nothing
                End If
            Catch ex As Exception
                WriteToEventLog("fp_EmailClick - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            End Try

            Dim ls_EmpAgentStatus As String
            Dim ls_TEDate As String
            Dim arrWorkDays() As String
            Dim iDayCount As Integer
            Dim arrAgentMessage() As String
            Dim arrAgentEmpID() As String
            Dim arrAgentEmail() As String
            Dim arrAgentCCEmail() As String
            Dim ld_tempo As Date
            Dim ls_DateSeparator As String
            Dim lb_WeeklyPass As Boolean = False
            ' The loop makes at most two passes. Each pass clears its own flag, so the daily pass
            ' runs first when lb_bDaily is set, and the weekly pass runs on the next iteration.
            Do While lb_bDaily = True Or lb_bWeekly = True

                If lb_bDaily = True Then
                    ' The arrays are sized from the table of the pass that is about to run.
                    li_Count = Daily_AgentMsg.Rows.Count
                ElseIf lb_bWeekly = True Then
                    li_Count = Weekly_AgentMsg.Rows.Count

                End If

                ' ReDim takes an upper bound, so a count of 4 gives slots 0 to 4. The old contents
                ' are discarded, so the weekly pass does not see the daily values.
                ReDim arrAgentMessage(li_Count)
                ReDim arrAgentEmpID(li_Count)
                ReDim arrAgentEmail(li_Count)
                ReDim arrAgentCCEmail(li_Count)

                ''creates sub, body and cc email string prior to Email Body

                Dim ls_EmailSubject As String = ""
                ' The text read here starts every body; each row's Status text is appended to it
                ' below.
                ls_EmailSubject = gf_GetRegSetting("MessageBody", "")
                If ls_EmailSubject Is Nothing Then
                    ls_EmailSubject = ""
                End If


                If ls_EmailSubject Is Nothing Or ls_EmailSubject.Trim = "" Then
                    ' When the registry setting is blank, the text from
                    ' ff_NotificationMessage(False) is used as the common start of the body.
                    ls_EmailSubject = ff_NotificationMessage(False)
                End If


                If lb_bDaily = True Then
                    ' Clearing the flag first ensures that the next loop iteration takes the
                    ' weekly branch, or ends the loop if weekly is off.
                    lb_bDaily = False
                    For cnt = 0 To Daily_AgentMsg.Rows.Count - 1
                        ' Rows with a blank EmpEmail take no slot, so the filled slots stay
                        ' contiguous. For example, 5 rows with one blank email leave the counter
                        ' at 4.
                        If Trim(Daily_AgentMsg.Rows(cnt).Item("EmpEmail") & "") <> "" Then
                            ' arrAgentMessage and arrAgentEmpID both get the employee's email
                            ' address; arrAgentEmail gets the body text.
                            arrAgentMessage(li_ResendNotificationHr) = Daily_AgentMsg.Rows(cnt).Item("EmpEmail").ToString()
                            arrAgentEmail(li_ResendNotificationHr) = ls_EmailSubject & Daily_AgentMsg.Rows(cnt).Item("Status").ToString

                            ''copy corresponding Emails into array
                            arrAgentEmpID(li_ResendNotificationHr) = arrAgentMessage(li_ResendNotificationHr)


                            ''copy corresponding CC emails into array
                            If Trim(Daily_AgentMsg.Rows(cnt).Item("MgrEmail").ToString) <> "" And Daily_AgentMsg.Rows(cnt).Item("CC").ToString Then
                                ' The manager is copied only when MgrEmail is not blank and the CC
                                ' column converts to True. A CC value that cannot convert to
                                ' Boolean throws, and the outer handler then ends the whole
                                ' method.
                                arrAgentCCEmail(li_ResendNotificationHr) = Daily_AgentMsg.Rows(cnt).Item("MgrEmail").ToString
                            Else
                                arrAgentCCEmail(li_ResendNotificationHr) = ""
                            End If

                            li_ResendNotificationHr = li_ResendNotificationHr + 1
                        End If
                    Next cnt
                ElseIf lb_bWeekly = True Then
                    lb_bWeekly = False
                    ' lb_WeeklyPass stays True after this point, so the tracking step after the
                    ' send knows which table to record.
                    lb_WeeklyPass = True

                    ' Restarts slot numbering so that weekly recipients fill the freshly sized
                    ' arrays from index 0.
                    li_ResendNotificationHr = 0


                    For cnt = 0 To Weekly_AgentMsg.Rows.Count - 1
                        ' This uses the same blank-email rule as the daily pass, so slots stay
                        ' aligned with the rows that were actually filled.
                        If Trim(Weekly_AgentMsg.Rows(cnt).Item("EmpEmail") & "") <> "" Then
                            arrAgentMessage(li_ResendNotificationHr) = Weekly_AgentMsg.Rows(cnt).Item("EmpEmail").ToString()
                            arrAgentEmail(li_ResendNotificationHr) = ls_EmailSubject & Weekly_AgentMsg.Rows(cnt).Item("Status").ToString

                            ''copy corresponding Emails into array
                            arrAgentEmpID(li_ResendNotificationHr) = arrAgentMessage(li_ResendNotificationHr)

                            ''copy corresponding CC emails into array
                            If Trim(Weekly_AgentMsg.Rows(cnt).Item("MgrEmail")).ToString <> "" And Weekly_AgentMsg.Rows(cnt).Item("CC").ToString Then
                                arrAgentCCEmail(li_ResendNotificationHr) = Weekly_AgentMsg.Rows(cnt).Item("MgrEmail").ToString
                            Else
                                arrAgentCCEmail(li_ResendNotificationHr) = ""
                            End If

                            li_ResendNotificationHr = li_ResendNotificationHr + 1
                        End If
                        ' Any failure in the breakdown is discarded, for example when there is no
                        ' Agent row, when dtWeeklyEMPs or dtDailyEMPs is Nothing, or when hours
                        ' cannot be parsed. That recipient's body then keeps only the start text
                        ' and status.
                        Try
                            If Trim(Weekly_AgentMsg.Rows(cnt).Item("EmpEmail") & "") <> "" Then

                                ' Slots 0 to 6 get one line per day. Slot 7 stays Nothing and is
                                ' skipped when the lines are joined, because Nothing compares
                                ' equal to "".
                                ReDim arrWorkDays(7)


                                ' ls_sql is reused here as a text buffer for the breakdown, not as
                                ' a query.
                                ls_sql = vbNewLine & vbNewLine & "Time Card Details.." & vbNewLine & vbNewLine

                                ' Outside en-US, ls_StartDate is treated as month, day, year. The
                                ' first two parts are swapped before CDate, so MM/DD/YYYY becomes
                                ' DD/MM/YYYY.
                                If System.Globalization.CultureInfo.CurrentCulture.Name <> "en-US" Then
                                    ls_DateSeparator = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DateSeparator
                                    Try
                                        ' This is a probe of the culture's separator. Any
                                        ' exception, such as too few parts after splitting,
                                        ' switches the separator to "/" for the rebuild on the
                                        ' following line.
                                        ld_tempo = CDate(ls_StartDate.Split(CChar(ls_DateSeparator))(1))
                                    Catch dsr As Exception
                                        ls_DateSeparator = "/"

                                    End Try
                                    ld_tempo = CDate(ls_StartDate.Split(CChar(ls_DateSeparator))(1) & ls_DateSeparator & ls_StartDate.Split(CChar(ls_DateSeparator))(0) & ls_DateSeparator & ls_StartDate.Split(CChar(ls_DateSeparator))(2))
                                Else
                                    ' Under en-US the start date string is parsed as it stands.
                                    ld_tempo = CDate(ls_StartDate)
                                End If

                                ls_EmpAgentStatus = Weekly_AgentMsg.Rows(cnt).Item("EmployeeID") & ""
                                ' Select returns an array, and (0) throws when no Agent row
                                ' matches. The per-row Catch then skips the breakdown for this
                                ' employee.
                                Dim drEMP As DataRow = dtWeeklyEMPs.Select("EmployeeID = '" & ls_EmpAgentStatus & "'")(0)

                                ' Covers seven consecutive days starting at the start date,
                                ' whatever weekday that is. ld_tempo moves forward one day at the
                                ' end of each pass.
                                For il As Integer = 0 To 6
                                    Dim dr() As DataRow
                                    ' The Date is converted to a string in the current culture and
                                    ' then used in the filter. dr is empty when no hours were
                                    ' summed for that employee and day.
                                    ls_TEDate = ld_tempo

                                    dr = dtDailyEMPs.Select("EmpID='" & ls_EmpAgentStatus & "' AND TEDate='" & ls_TEDate & "'")


                                    ' Weekday returns 1 for Sunday through 7 for Saturday, so each
                                    ' Case reads that day's wd flag and HrsOn target.
                                    iDayCount = Weekday(ld_tempo)
                                    Dim li_result As Short
                                    Dim ls_HoldHours As String
                                    Select Case iDayCount
                                        Case Is = 1
                                            ' The codes are: 0 Complete when entered hours reach
                                            ' the target, 1 Incomplete when they fall short, 2
                                            ' Missing when there is no entry, and 3 when the wd
                                            ' flag is not "1". For example, a target of 8 with 6.5
                                            ' entered gives 1, and 8 entered gives 0.
                                            If (drEMP("wdSunday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnSun"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnSun")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ' On a non-working day the target shown is 0 and the
                                                ' comparison is skipped, even if hours were entered.
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                        Case Is = 2
                                            If (drEMP("wdMonday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnMon"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnMon")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3

                                            End If

                                        Case Is = 3
                                            If (drEMP("wdTuesday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnTue"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnTue")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                        Case Is = 4
                                            If (drEMP("wdWednesday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnWed"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnWed")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                        Case Is = 5
                                            If (drEMP("wdThursday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnThu"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnThu")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                        Case Is = 6
                                            If (drEMP("wdFriday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnFri"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnFri")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If

                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                        Case Is = 7
                                            If (drEMP("wdSaturday") & "") = "1" Then
                                                ls_HoldHours = Double.Parse(drEMP("HrsOnSat"))
                                                If dr.Length = 0 Then
                                                    ''Not yet entered
                                                    li_result = 2
                                                Else
                                                    If Double.Parse(dr(0)("TEHours")) >= Double.Parse(drEMP("HrsOnSat")) Then
                                                        ''Complete
                                                        li_result = 0
                                                    Else
                                                        ''Incomplete
                                                        li_result = 1
                                                    End If
                                                End If
                                            Else
                                                ls_HoldHours = 0
                                                li_result = 3
                                            End If

                                    End Select
                                    ' Each line has the form "Monday<TAB> : entered / target -
                                    ' Status.", for example "Monday : 6.5 / 8 - Incomplete.".
                                    If li_result = 0 Then
                                        ''Complete
                                        arrWorkDays(il) = ld_tempo.DayOfWeek.ToString & vbTab & " : " & dr(0).Item("TEHours") & " / "
                                        arrWorkDays(il) = arrWorkDays(il) & ls_HoldHours
                                        arrWorkDays(il) = arrWorkDays(il) & " - Complete."
                                    ElseIf li_result = 1 Then
                                        arrWorkDays(il) = ld_tempo.DayOfWeek.ToString & vbTab & " : " & dr(0).Item("TEHours") & " / "
                                        arrWorkDays(il) = arrWorkDays(il) & ls_HoldHours
                                        arrWorkDays(il) = arrWorkDays(il) & " - Incomplete."
                                    ElseIf li_result = 2 Then
                                        ' No TimeEntry row exists for this day, so the entered
                                        ' hours are written as a literal 0.
                                        arrWorkDays(il) = ld_tempo.DayOfWeek.ToString & vbTab & " : " & "0 / "
                                        arrWorkDays(il) = arrWorkDays(il) & ls_HoldHours
                                        arrWorkDays(il) = arrWorkDays(il) & " - Missing."
                                    ElseIf li_result = 3 Then
                                        Dim ls_tehours As Double
                                        ' Hours entered on a non-working day are still shown,
                                        ' against a target of 0.
                                        If dr.Length = 0 Then
                                            ls_tehours = 0
                                        Else
                                            ls_tehours = dr(0).Item("TEHours")
                                        End If
                                        arrWorkDays(il) = ld_tempo.DayOfWeek.ToString & vbTab & " : " & ls_tehours & " / "
                                        arrWorkDays(il) = arrWorkDays(il) & ls_HoldHours
                                        arrWorkDays(il) = arrWorkDays(il) & " - Non-Working Day."
                                    End If

                                    ' Moves to the next calendar day. The Weekday lookup on the
                                    ' next pass follows from this.
                                    ld_tempo = DateAdd(DateInterval.Day, 1, ld_tempo)

                                Next
                                For il As Integer = 0 To arrWorkDays.Length - 1
                                    If arrWorkDays(il) <> "" Then
                                        ls_sql &= arrWorkDays(il) & vbNewLine
                                    End If
                                Next
                                ' DayOfWeek.ToString always gives English day names, so under
                                ' fi-FI they are replaced with Finnish names in the finished text.
                                If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                                    ls_sql = ls_sql.Replace("Sunday", "Sunnuntai")
                                    ls_sql = ls_sql.Replace("Monday", "Maanantai")
                                    ls_sql = ls_sql.Replace("Tuesday", "Tiistai")
                                    ls_sql = ls_sql.Replace("Wednesday", "Keskiviikko")
                                    ls_sql = ls_sql.Replace("Thursday", "Torstai")
                                    ls_sql = ls_sql.Replace("Friday", "Perjantai")
                                    ls_sql = ls_sql.Replace("Saturday", "Lauantai")

                                End If

                                ' A row that reaches here had a nonblank email, so the counter was
                                ' just incremented, and slot counter - 1 is this employee's body.
                                ' The breakdown is appended there.
                                If li_ResendNotificationHr >= 0 Then
                                    arrAgentEmail(li_ResendNotificationHr - 1) = arrAgentEmail(li_ResendNotificationHr - 1) & ls_sql
                                End If


                            End If
                        Catch ex As Exception

                        End Try

                    Next cnt
                End If

                ' The counter passed here is the number of filled slots; later slots stay Nothing.
                ' The subject is fixed, and any value other than 1 skips tracking for this pass.
                intResult = sendBRINOMEXMessagesViaSMTP(arrAgentMessage, arrAgentEmpID, li_ResendNotificationHr, "Reminder - Your BillQuick Time Card", arrAgentEmail, arrAgentCCEmail)
                If intResult = 1 Then
                    ' Tracking runs only when this pass actually filled at least one recipient.
                    If li_ResendNotificationHr > 0 Then
                        Dim ls_CleanedEmployeeID As String
                        Dim cmdEmailTracking As New OleDbCommand
                        Dim intEmpCount As Integer

                        ' Every tracking query runs on conAG, so conAG must be open when this
                        ' method is called.
                        With cmdEmailTracking
                            .CommandType = CommandType.Text
                            .Connection = conAG
                        End With

                        'Insert record into EmailTracking table
                        Dim lstrTrackingDateUS As String = MakeUSDATE(Now.Date)
                        Dim lstrEmailType As String

                        ' Each pass that sends successfully tracks only its own table.
                        If lb_WeeklyPass And Not Weekly_AgentMsg Is Nothing And Weekly_AgentMsg.Rows.Count > 0 Then
                            For intEmpCount = 0 To Weekly_AgentMsg.Rows.Count - 1
                                ls_CleanedEmployeeID = Weekly_AgentMsg.Rows(intEmpCount).Item("EmployeeID") & ""
                                ' Only rows with a blank EmployeeID are skipped. Rows whose
                                ' EmpEmail was blank, and so were not emailed, are still tracked.
                                If ls_CleanedEmployeeID = "" Then GoTo NxtEmpIDInTable

                                ls_CleanedEmployeeID = gf_CleanString(Weekly_AgentMsg.Rows(intEmpCount).Item("EmployeeID"))
                                lstrEmailType = Weekly_AgentMsg.Rows(intEmpCount).Item("Status").ToString

                                ' The check is case-sensitive. Status text containing "Incomplete"
                                ' is recorded as EmailType 0, and everything else as 1.
                                If lstrEmailType.Contains("Incomplete") Then
                                    lstrEmailType = 0
                                Else
                                    lstrEmailType = 1
                                End If

                                ' There is one tracking row per employee, date and type. The count
                                ' decides between inserting the first row and incrementing an
                                ' existing one.
                                ls_sql = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID='" & ls_CleanedEmployeeID & "' AND "
                                ls_sql &= "TrackingDate=#" & lstrTrackingDateUS & "# AND EmailType=" & lstrEmailType
                                cmdEmailTracking.CommandText = ls_sql

                                ' Errors from this count query are not caught locally. They reach
                                ' the outer handler, which skips the counter update and the
                                ' clearing of both tables.
                                If cmdEmailTracking.ExecuteScalar = 0 Then
                                    ls_sql = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                    ' A new row starts with CountofEmailsSent = 1 for the first
                                    ' email of this type today.
                                    ls_sql &= "VALUES('" & ls_CleanedEmployeeID & "', #" & lstrTrackingDateUS & "#, " & lstrEmailType & ", 1"
                                    ls_sql &= ");"
                                    cmdEmailTracking.CommandText = ls_sql

                                    Try
                                        ' A failed insert is ignored, and the loop goes on to the
                                        ' next employee.
                                        cmdEmailTracking.ExecuteNonQuery()
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' A later email of the same type on the same day increases the
                                    ' existing count by 1 instead of adding a row.
                                    ls_sql = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID='" & ls_CleanedEmployeeID & "' AND "
                                    ls_sql &= "TrackingDate=#" & lstrTrackingDateUS & "# AND EmailType=" & lstrEmailType
                                    cmdEmailTracking.CommandText = ls_sql
                                    Try
                                        cmdEmailTracking.ExecuteNonQuery()
                                    Catch ex As Exception

                                    End Try

                                End If

' The GoTo for a blank EmployeeID lands here to continue with the next row.
NxtEmpIDInTable:
                            Next
                        End If

                        ' The daily table is tracked only while lb_WeeklyPass is still False, that
                        ' is, only by the daily pass. It follows the same count, insert and update
                        ' rules as the weekly block above.
                        If Not lb_WeeklyPass And Not Daily_AgentMsg Is Nothing And Daily_AgentMsg.Rows.Count > 0 Then
                            For intEmpCount = 0 To Daily_AgentMsg.Rows.Count - 1
                                ls_CleanedEmployeeID = Daily_AgentMsg.Rows(intEmpCount).Item("EmployeeID") & ""
                                ' Rows without an EmployeeID are skipped, in the same way as in
                                ' the weekly block.
                                If ls_CleanedEmployeeID = "" Then GoTo NxtEmpIDInDailyTable

                                ls_CleanedEmployeeID = gf_CleanString(Daily_AgentMsg.Rows(intEmpCount).Item("EmployeeID"))
                                lstrEmailType = Daily_AgentMsg.Rows(intEmpCount).Item("Status").ToString

                                If lstrEmailType.Contains("Incomplete") Then
                                    lstrEmailType = 0
                                Else
                                    lstrEmailType = 1
                                End If

                                ls_sql = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID='" & ls_CleanedEmployeeID & "' AND "
                                ls_sql &= "TrackingDate=#" & lstrTrackingDateUS & "# AND EmailType=" & lstrEmailType
                                cmdEmailTracking.CommandText = ls_sql

                                ' A zero count means no tracking row exists yet for this employee,
                                ' date and type, so one is inserted with a count of 1.
                                If cmdEmailTracking.ExecuteScalar = 0 Then
                                    ls_sql = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                    ls_sql &= "VALUES('" & ls_CleanedEmployeeID & "', #" & lstrTrackingDateUS & "#, " & lstrEmailType & ", 1"
                                    ls_sql &= ");"
                                    cmdEmailTracking.CommandText = ls_sql

                                    Try
                                        cmdEmailTracking.ExecuteNonQuery()
                                    Catch ex As Exception

                                    End Try
                                Else
                                    ' An existing row for the same employee, date and type has its
                                    ' count raised by one.
                                    ls_sql = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID='" & ls_CleanedEmployeeID & "' AND "
                                    ls_sql &= "TrackingDate=#" & lstrTrackingDateUS & "# AND EmailType=" & lstrEmailType
                                    cmdEmailTracking.CommandText = ls_sql
                                    Try
                                        cmdEmailTracking.ExecuteNonQuery()
                                    Catch ex As Exception

                                    End Try

                                End If

' The GoTo for a blank daily EmployeeID lands here to continue with the next row.
NxtEmpIDInDailyTable:
                            Next
                        End If

                        cmdEmailTracking = Nothing

                    End If

                End If
            Loop

            ' The registry counter goes up by one per completed call, not per email, and whether
            ' or not the send succeeded. With MAXTCEMAILS at 5, the sixth call on the same day
            ' stops at the cap check.
            li_NoOfTCEmailsSent += 1
            gp_WritetoReg("NOOFTCEMAILSSENT", li_NoOfTCEmailsSent)

            'Clear the datatable to serve the next function
            Daily_AgentMsg.Rows.Clear()
            ' Both tables are emptied only on this normal path; an exception leaves their rows in
            ' place for the next call.
            Weekly_AgentMsg.Rows.Clear()

        Catch ex As System.Exception
            ' Any uncaught failure is logged as an error, and both the counter update and the
            ' table clearing above are skipped.
            WriteToEventLog("fp_EmailClick - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
        End Try
    End Sub

End Class
