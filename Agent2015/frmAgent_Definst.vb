' Scans every row of the Agent table and, for each employee still active in Employee with checking
' turned on, compares the hours booked in TimeEntry with the hours their schedule expects.
' Frequency "1" checks the last working day, "2" checks the last full week, and "3" runs the daily
' check and then the weekly one. Each shortfall becomes a row in the shared Daily_AgentMsg or
' Weekly_AgentMsg table, which is bound to a grid on the frmAgentMsg default instance. That form
' is then shown, and when chkSendAutoEmail is checked every grid row is selected and its email
' routine is called. ConAG serves the Agent table, while cnGlobal serves the employee and time
' queries and is opened as needed.
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' One agent row is handled per pass of the outer reader loop: check that the employee is
    ''' active, compute expected versus booked hours for the frequency, and fall through to NextEmp.
    ''' The message row is built there only when lb_SendMessage was set. Results are shown and
    ''' optionally emailed only after all rows are read.
    ''' </summary>
    Private Sub fp_RunTCQuery()

        Dim li_TechStart As Short
        Dim dblExpected As Double
        Dim ld_DailyExpected As Object
        Dim rsNextOption As System.Data.OleDb.OleDbDataReader
        Dim rs As System.Data.OleDb.OleDbDataReader
        Dim ls_EndDate As String
        Dim ls_StartDate As String
        Dim ls_Status As String
        Dim ls_EID As String
        Dim ls_Frequency As String
        Dim ls_FreqType As String
        Dim ls_SMSTR As String

        ' The provider setting is read once and kept. It later chooses the date literal syntax:
        ' quoted dates when it is "SQL", #-delimited dates for anything else.
        If GenDeclerations.gs_DataProvider = "" Then
            GenDeclerations.gs_DataProvider = regDeclarations.gf_GetRegSetting("DataProvider", "")
        End If

        Dim da1 As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        Dim DR As System.Data.DataRow
        Dim ds1 As DataSet = New DataSet
        Dim dsEmployee As DataSet
        Dim stDay As Short
        Dim li_Today As Short
        Dim ld_WeekEnd As Date
        Dim ld_WeekStart As Date
        Dim CmdLP0 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand
        Dim ldTempDate As Date
        Dim da As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        dsEmployee = New DataSet
        ' Both shared tables are emptied first, so the grids bound to them show only this run's
        ' findings.
        GenDeclerations.Daily_AgentMsg.Clear()
        GenDeclerations.Weekly_AgentMsg.Clear()

        Dim lb_SendMessage As Boolean = False

        ' cnGlobal must be ready here, because its ConnectionString is read on the next line and
        ' it serves every employee and time-entry query below.
        gp_cnGlobal(True, "")

        Call mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "MAIN", True, cnGlobal.ConnectionString)

        ' Any exception thrown in the scan goes to the Catch at the end, which stops the run for
        ' all remaining agents.
        Try

            ' Accepts English or Finnish day names and maps them to Weekday numbering with Sunday
            ' = 1. An empty or unrecognised value means Monday.
            Select Case UCase(GenDeclerations.gs_WeekDay)
                Case "SUNDAY", "SUNNUNTAI"
                    stDay = 1
                Case "MONDAY", "MAANANTAI"
                    stDay = 2
                Case "TUESDAY", "TIISTAI"
                    stDay = 3
                Case "WEDNESDAY", "KESKIVIIKKO"
                    stDay = 4
                Case "THURSDAY", "TORSTAI"
                    stDay = 5
                Case "FRIDAY", "PERJANTAI"
                    stDay = 6
                Case "SATURDAY", "LAUANTAI"
                    stDay = 7
                Case Else
                    stDay = 2
            End Select
            ' This command object is reused inside the loop. Its text and connection switch to
            ' cnGlobal for the active-employee count and back to ConAG for the update, while the
            ' reader rs stays on the original SELECT.
            Dim rsAGent As New OleDb.OleDbCommand("SELECT * FROM Agent", ConAG)
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()
            rs = rsAGent.ExecuteReader
            Do While rs.Read

                ' The flag is reset for each agent row, so a shortfall found for the previous
                ' employee cannot produce a message for this one.
                lb_SendMessage = False
                If Trim(rs("EmployeeID")) = "" Then
                    GoTo NextEmp
                End If

                ls_EID = Trim(rs("EmployeeID"))

                Try
                    If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                    With rsAGent
                        ' The count is taken only over Employee rows whose Status is 'Active'. A
                        ' retired or unknown ID therefore gives 0.
                        .CommandText = "SELECT COUNT(*) From Employee WHERE EmployeeID='" & gf_CleanString(ls_EID) & "' AND Status = 'Active'"
                        .Connection = cnGlobal
                    End With
                    ' With no active match, the agent row's chkEmployee is set to 0 so later runs
                    ' skip it. The on-screen checkbox is cleared if this employee is selected in
                    ' cmbEmp, and Continue Do moves to the next agent. Errors here are swallowed,
                    ' so the employee then goes on to the normal checks.
                    If rsAGent.ExecuteScalar = 0 Then
                        With rsAGent
                            .CommandText = "UPDATE Agent SET chkEmployee = 0 WHERE EmployeeID = '" & gf_CleanString(ls_EID) & "'"
                            .Connection = ConAG
                            .ExecuteNonQuery()
                        End With
                        If cmbEmp.ActiveRow.Cells("EmployeeID").Value & "" = ls_EID Then
                            chkEmpID.CheckState = CheckState.Unchecked
                        End If
                        Continue Do
                    End If
                Catch ex As System.Exception
                Finally
                    cnGlobal.Close()
                End Try

                ' A null chkEmployee counts as off. Otherwise the value is passed through text
                ' into a Short, so any nonzero value such as -1 enables checking.
                If IsDBNull(rs("chkEmployee")) Then
                    li_TechStart = 0
                Else
                    li_TechStart = rs("chkEmployee") & ""
                End If

                If li_TechStart = 0 Then
                    GoTo NextEmp
                End If

                ' Check the frequency
                ls_Frequency = UCase(rs("frequency"))

                Select Case ls_Frequency
                    Case "1", "3"
                        ldTempDate = DateAndTime.Today

                        ' DailyGrace is in hours and OADate is in days, hence the division by 24.
                        ' With DailyGrace 10 the deadline is today at 10:00, and before then no
                        ' daily check is made.
                        ld_DailyExpected = System.DateTime.FromOADate(ldTempDate.ToOADate + Double.Parse(rs("DailyGrace")) / 24)
                        If Now > ld_DailyExpected Then
                            ' The search starts from yesterday, because today's time may still be
                            ' entered.
                            ld_WeekEnd = DateAndTime.Today
                            ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate - 1), DateFormat.ShortDate)
                            li_Today = Weekday(ld_WeekEnd, vbSunday)
                            dblExpected = 0
                            ' The search walks back at most seven times. Each pass takes the date
                            ' returned by fp_CheckDailyDay as the candidate and stops at the first
                            ' one whose weekday flag is 1, using that day's HrsOn value as the
                            ' expected hours. If no candidate matches, dblExpected stays 0 and no
                            ' daily message is raised.
                            For li_DATTimes = 1 To 7
                                ld_WeekEnd = fp_CheckDailyDay(li_Today, rs, ld_WeekEnd)
                                li_Today = Weekday(ld_WeekEnd, vbSunday)

                                ' Weekday numbering here is Sunday = 1 through Saturday = 7, the
                                ' same as stDay. For example, a Saturday candidate (7) with
                                ' wdsaturday = 0 matches no branch, and the loop tries again.
                                If li_Today = 1 And rs("wdsunday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnSun"))
                                    Exit For
                                ElseIf li_Today = 2 And rs("wdmonday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnMon"))
                                    Exit For
                                ElseIf li_Today = 3 And rs("wdtuesday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnTue"))
                                    Exit For
                                ElseIf li_Today = 4 And rs("wdwednesday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnWed"))
                                    Exit For
                                ElseIf li_Today = 5 And rs("wdthursday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnThu"))
                                    Exit For
                                ElseIf li_Today = 6 And rs("wdfriday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnFri"))
                                    Exit For
                                ElseIf li_Today = 7 And rs("wdsaturday") = 1 Then
                                    ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)
                                    dblExpected = 0
                                    dblExpected = Double.Parse(rs("HrsOnSat"))
                                    Exit For
                                End If


                            Next
                            ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate), DateFormat.ShortDate)

                            ' The checked day goes into the query as text built by MakeUSDATE, so
                            ' the TEDate comparison matches that single date.
                            ls_StartDate = MakeUSDATE(ld_WeekEnd)

                            ls_SMSTR = "SELECT SUM(aHours) AS SumofHours FROM TimeEntry WHERE "

                            ls_SMSTR = ls_SMSTR & "(EmployeeID = '" & gf_CleanString(Trim(rs("EmployeeID"))) & "') AND "

                            ' A null RequiresSubmission is treated like a nonzero one: only
                            ' entries with ApprovalStatus above 0 or a nonzero TEPosted are
                            ' counted. When it is 0, all entries for the day count.
                            If IsDBNull(rs("RequiresSubmission")) Then
                                ls_SMSTR = ls_SMSTR & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                            Else
                                If rs("RequiresSubmission") <> 0 Then
                                    ls_SMSTR = ls_SMSTR & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                                End If
                            End If

                            If UCase(gs_DataProvider) = "SQL" Then
                                ls_SMSTR = ls_SMSTR & "(TEDate = '" & ls_StartDate & "');"
                                da1 = New System.Data.OleDb.OleDbDataAdapter(ls_SMSTR, cnGlobal)
                            Else
                                ls_SMSTR = ls_SMSTR & "(TEDate = #" & ls_StartDate & "#);"
                                da1 = New System.Data.OleDb.OleDbDataAdapter(ls_SMSTR, cnGlobal)
                            End If

                            ' ds1 is reused for every agent, so the old TE rows are cleared.
                            ' Otherwise Fill would append them and earlier employees' sums would
                            ' be checked again.
                            If ds1.Tables("TE") IsNot Nothing Then
                                ds1.Tables("TE").Clear()
                            End If

                            da1.Fill(ds1, "TE")
                            da1.Dispose()

                            With ds1.Tables("TE")
                                ' SUM returns a single row. A null sum means no qualifying entries
                                ' ("Missing Time"). A sum below the expected hours, say 6 of 8,
                                ' gives "Incomplete Time  - (6/8) for" the date. Zero expected
                                ' hours raise nothing.
                                For i = 0 To .Rows.Count - 1

                                    If dblExpected > 0 Then
                                        If Not IsDBNull(.Rows(i).Item("SumofHours")) Then
                                            If .Rows(i).Item("SumofHours") < dblExpected Then
                                                ls_FreqType = "Daily"
                                                ls_Status = "Incomplete Time  - (" & .Rows(i).Item("SumofHours") & "/" & dblExpected & ") for " & ld_WeekEnd
                                                lb_SendMessage = True
                                            End If
                                        Else
                                            ls_FreqType = "Daily"
                                            ls_Status = "Missing Time for " & ld_WeekEnd
                                            lb_SendMessage = True
                                        End If
                                    End If

                                Next
                            End With
                            ds1.Dispose()
                        End If
                    Case "2"
' This label is also reached from the end of the loop body when frequency "3" has finished its
' daily part.
Weekly:
                        ldTempDate = Now()

                        ' The week ends the day before the most recent stDay on or before today.
                        ' With stDay 2 (Monday) and today a Wednesday (4), the end is today - 2 -
                        ' 1, last Sunday. With today a Sunday (1), the end is today - 1 - 5 - 1,
                        ' seven days back.
                        li_Today = Weekday(ldTempDate.Date, 1)
                        If li_Today >= stDay Then
                            ldTempDate = DateAndTime.Today
                            ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ldTempDate.ToOADate - (li_Today - stDay) - 1), DateFormat.ShortDate)
                        Else
                            ldTempDate = DateAndTime.Today
                            ld_WeekEnd = FormatDateTime(System.DateTime.FromOADate(ldTempDate.ToOADate - li_Today - (7 - stDay) - 1), DateFormat.ShortDate)
                        End If
                        ' The week is seven days inclusive. Given the Sunday end above, it starts
                        ' on the Monday six days earlier.
                        ld_WeekStart = FormatDateTime(System.DateTime.FromOADate(ld_WeekEnd.ToOADate - 6), DateFormat.ShortDate)
                        ' The 24 hours added cover the whole final day, so with WeeklyGrace 12 and
                        ' a Sunday week end, the check starts on Monday at 12:00.
                        Dim li_GraceHrs1 As Double = Double.Parse(rs("WeeklyGrace"))
                        li_GraceHrs1 += 24
                        Dim ld_GraceHrs1 As Date = DateAdd(DateInterval.Hour, li_GraceHrs1, ld_WeekEnd)

                        If Now > ld_GraceHrs1 Then
                            Dim ld_WeekEndSQL As Date = ld_WeekEnd
                            Dim ld_WeekStartSQL As Date = ld_WeekStart

                            ls_StartDate = MakeUSDATE(ld_WeekStartSQL)
                            ls_EndDate = MakeUSDATE(ld_WeekEndSQL)
                            ls_SMSTR = "SELECT SUM(aHours) as SumofHours FROM TimeEntry WHERE "
                            ls_SMSTR = ls_SMSTR & "(EmployeeID = '" & gf_CleanString(Trim(rs("EmployeeID"))) & "') AND "

                            If IsDBNull(rs("RequiresSubmission")) Then
                                ls_SMSTR = ls_SMSTR & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                            Else
                                If rs("RequiresSubmission") <> 0 Then
                                    ls_SMSTR = ls_SMSTR & " (ApprovalStatus > 0 OR TEPosted <> 0) AND "
                                End If
                            End If

                            If UCase(gs_DataProvider) = "SQL" Then
                                ' Both bounds are inclusive, so entries on the first and last days
                                ' of the week are summed.
                                ls_SMSTR = ls_SMSTR & "(TEDate >= '" & ls_StartDate & "'  AND TEDate <= '" & ls_EndDate & "');"
                            Else
                                ls_SMSTR = ls_SMSTR & "(TEDate >= #" & ls_StartDate & "#  AND TEDate <= #" & ls_EndDate & "#);"
                            End If

                            Dim rsWeekly As New System.Data.OleDb.OleDbCommand(ls_SMSTR, cnGlobal)

                            If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                            ' cnGlobal was closed by the Finally of the active-employee check, so
                            ' it is reopened here before the reader runs.
                            rsNextOption = rsWeekly.ExecuteReader

                            Do While rsNextOption.Read

                                ' The expected total is rebuilt for the result row by summing the
                                ' HrsOn value of each day whose flag is nonzero. Unlike the daily
                                ' walk, which needs a flag of exactly 1, any nonzero flag counts
                                ' here.
                                dblExpected = 0

                                If Not rs("wdsunday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnSun"))
                                End If

                                If Not rs("wdmonday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnMon"))
                                End If

                                If Not rs("wdtuesday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnTue"))
                                End If

                                If Not rs("wdwednesday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnWed"))
                                End If

                                If Not rs("wdthursday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnThu"))
                                End If

                                If Not rs("wdfriday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnFri"))
                                End If

                                If Not rs("wdsaturday") = 0 Then
                                    dblExpected = dblExpected + Double.Parse(rs("HrsOnSat"))
                                End If

                                If dblExpected > 0 Then

                                    If Not IsDBNull(rsNextOption("SumofHours")) Then

                                        ' For example, five working days at 8 hours expect 40. A
                                        ' booked sum of 32 yields "Incomplete Time  - (32/40)
                                        ' from" the start to the end date.
                                        If rsNextOption("SumofHours") < dblExpected Then
                                            ls_FreqType = "Weekly"
                                            ls_Status = "Incomplete Time  - (" & rsNextOption("SumofHours") & "/" & dblExpected & ") from " & ld_WeekStart & " to " & ld_WeekEnd
                                            lb_SendMessage = True
                                        End If

                                    Else
                                        ls_FreqType = "Weekly"
                                        ls_Status = "Missing Time from " & ld_WeekStart & " to " & ld_WeekEnd
                                        lb_SendMessage = True
                                    End If

                                End If

                            Loop
                            ' The reader is closed so that cnGlobal is free for the employee
                            ' lookup at NextEmp.
                            rsNextOption.Close()
                            rsNextOption = Nothing

                        End If
                    Case Else
                        GoTo NextEmp
                End Select

' Every path for an agent row arrives here. A message row is built only when one of the checks set
' lb_SendMessage.
NextEmp:

                If lb_SendMessage Then

                    With CmdLP0
                        .CommandType = CommandType.Text
                        .Connection = cnGlobal
                    End With

                    ' The self-join adds the manager's email through EmpManager. Because it is a
                    ' LEFT JOIN, an employee with no matching manager still returns a row, with an
                    ' empty MgrEmail.
                    ls_SMSTR = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, "
                    ls_SMSTR = ls_SMSTR & " Employee.EmpFName As EmpFName, Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, "
                    ls_SMSTR = ls_SMSTR & " Employee.EmpEmail As EmpEmail, Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, "
                    ls_SMSTR = ls_SMSTR & " Employee_1.EmpEmail As MgrEmail FROM Employee LEFT JOIN Employee AS Employee_1 "
                    ls_SMSTR = ls_SMSTR & " ON Employee.EmpManager = Employee_1.EmployeeID WHERE Employee.Status='Active' "
                    ls_SMSTR = ls_SMSTR & " AND Employee.EmployeeID='" & gf_CleanString(ls_EID) & "'"

                    CmdLP0.CommandText = ls_SMSTR
                    da.SelectCommand = CmdLP0
                    ' dsEmployee is reused, so the previous employee's row is cleared before Fill.
                    ' Otherwise it would be copied into this message.
                    If dsEmployee.Tables("Employee") IsNot Nothing Then
                        dsEmployee.Tables("Employee").Clear()
                    End If

                    da.Fill(dsEmployee, "Employee")
                    ' At this point a frequency of "3" still means the daily part, because the
                    ' weekly pass sets it to "2" before jumping. The grid is bound before the row
                    ' is added, so the new grid row exists when its CC cell is set below.
                    If ls_Frequency = "1" Or ls_Frequency = "3" Then
                        frmAgentMsg.DefInstance.DailymsgGrid.DataSource = GenDeclerations.Daily_AgentMsg
                        frmAgentMsg.DefInstance.DailymsgGrid.Refresh()
                        DR = GenDeclerations.Daily_AgentMsg.NewRow

                        ' CC is an unbound checkbox column added to the grid, not to the table. It
                        ' is created once, and later passes only set its click action.
                        If Not frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns.Exists("CC") Then
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns.Add("CC", "CC Manager")
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").DataType = GetType(Boolean)
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                        End If
                        frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                    ElseIf ls_Frequency = "2" Then
                        frmAgentMsg.DefInstance.WeeklymsgGrid.DataSource = GenDeclerations.Weekly_AgentMsg
                        frmAgentMsg.DefInstance.WeeklymsgGrid.Refresh()
                        DR = GenDeclerations.Weekly_AgentMsg.NewRow

                        If Not frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns.Exists("CC") Then
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns.Add("CC", "CC Manager")
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").DataType = GetType(Boolean)
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
                        End If
                        frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
                    End If
                    With dsEmployee.Tables("Employee")
                        ' The lookup is keyed on one EmployeeID, so it normally returns one row or
                        ' none. With none, no message is added even though a shortfall was found.
                        For i = 0 To .Rows.Count - 1

                            DR("EmpLName") = dsEmployee.Tables("Employee").Rows(i).Item("EmpLName") & ""
                            DR("EmpFName") = dsEmployee.Tables("Employee").Rows(i).Item("EmpFName") & ""
                            DR("Status") = ls_Status & ""
                            DR("EmployeeID") = dsEmployee.Tables("Employee").Rows(i).Item("EmployeeID") & ""
                            DR("Frequency") = ls_FreqType & ""
                            DR("EmpEmail") = dsEmployee.Tables("Employee").Rows(i).Item("EmpEmail") & ""
                            DR("MgrEmail") = dsEmployee.Tables("Employee").Rows(i).Item("MgrEmail") & ""
                            ' IsSub is compared as text, so only a stored -1 (true) becomes -1.
                            ' Null, 0 or any other value becomes 0.
                            If dsEmployee.Tables("Employee").Rows(i).Item("IsSub") & "" = -1 Then
                                DR("IsSub") = -1
                            Else
                                DR("IsSub") = 0
                            End If
                            If ls_Frequency = "1" Or ls_Frequency = "3" Then
                                GenDeclerations.Daily_AgentMsg.Rows.Add(DR)
                                ' The row just added is the last row of the bound grid. Its CC
                                ' cell starts from the state of chkCC.
                                frmAgentMsg.DefInstance.DailymsgGrid.Rows(frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count - 1).Cells("CC").SetValue(CBool(chkCC.CheckState), False)

                            ElseIf ls_Frequency = "2" Then
                                GenDeclerations.Weekly_AgentMsg.Rows.Add(DR)
                                frmAgentMsg.DefInstance.WeeklymsgGrid.Rows(frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count - 1).Cells("CC").SetValue(CBool(chkCC.CheckState), False)
                            End If
                            DR = Nothing

                        Next
                    End With
                End If

                ' For frequency "3" the weekly check runs next for the same agent row. The
                ' frequency becomes "2" so the message goes to the weekly table and this jump is
                ' not taken again. The flag and status are cleared so the daily result is not
                ' reported twice.
                If ls_Frequency = "3" Then
                    ls_Frequency = "2"
                    lb_SendMessage = False
                    ls_Status = ""
                    GoTo Weekly
                End If

            Loop

            rs.Close()
            rs = Nothing

            ' The form's load state is tracked in gb_AgentMsgLoad. On the first load the form is
            ' shown and then hidden, and it is made visible again a few lines below. DoEvents lets
            ' the grid repaint before the form appears.
            If Daily_AgentMsg IsNot Nothing AndAlso Daily_AgentMsg.Rows.Count > 0 Then
                frmAgentMsg.DefInstance.DailymsgGrid.DataSource = GenDeclerations.Daily_AgentMsg
                If Not GenDeclerations.gb_AgentMsgLoad Then
                    frmAgentMsg.DefInstance.Show()
                    frmAgentMsg.DefInstance.utc_AlertTabs.Tabs("Daily").Selected = True
                    frmAgentMsg.DefInstance.Visible = False
                    GenDeclerations.gb_AgentMsgLoad = True
                    fi_ShowForm = True
                End If
                frmAgentMsg.DefInstance.DailymsgGrid.Refresh()
                System.Windows.Forms.Application.DoEvents()

                fi_IsFormLoaded = True
                fi_ShowForm = True
                CmdLP0 = Nothing
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                If fi_ShowForm = True Then
                    frmAgentMsg.DefInstance.Visible = True
                    frmAgentMsg.DefInstance.Show()
                    frmAgentMsg.DefInstance.utc_AlertTabs.Tabs("Daily").Selected = True
                    If frmAgentMsg.DefInstance.WindowState = FormWindowState.Minimized Then
                        frmAgentMsg.DefInstance.WindowState = FormWindowState.Normal
                    End If
                End If
            End If

            ' The weekly grid gets the same treatment. ls_StartDate and ls_EndDate hold whichever
            ' dates the loop computed last, and they are handed to frmAgentMsg.
            If Weekly_AgentMsg IsNot Nothing Then
                If Weekly_AgentMsg.Rows.Count > 0 Then
                    frmAgentMsg.DefInstance.utc_AlertTabs.Tabs("Weekly").Selected = True
                    frmAgentMsg.DefInstance.WeeklymsgGrid.DataSource = Weekly_AgentMsg
                    frmAgentMsg.ls_StartDate = ls_StartDate
                    frmAgentMsg.ls_EndDate = ls_EndDate
                    If Not GenDeclerations.gb_AgentMsgLoad Then
                        frmAgentMsg.DefInstance.Show()
                        frmAgentMsg.DefInstance.Visible = False
                        GenDeclerations.gb_AgentMsgLoad = True
                        fi_ShowForm = True
                    End If
                    frmAgentMsg.DefInstance.WeeklymsgGrid.Refresh()
                    System.Windows.Forms.Application.DoEvents()

                    fi_IsFormLoaded = True
                    fi_ShowForm = True
                    CmdLP0 = Nothing
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    If fi_ShowForm = True Then
                        frmAgentMsg.DefInstance.Visible = True
                        frmAgentMsg.DefInstance.Show()
                        If frmAgentMsg.DefInstance.WindowState = FormWindowState.Minimized Then
                            frmAgentMsg.DefInstance.WindowState = FormWindowState.Normal
                        End If
                    End If
                End If

                ' Automatic email selects every row in both grids and calls fp_EmailClick(False)
                ' only when at least one grid has rows. This runs only when the weekly table
                ' exists.
                If chkSendAutoEmail.Checked Then
                    Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

                    If frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count > 0 Then

                        For Each row In frmAgentMsg.DefInstance.WeeklymsgGrid.Rows
                            row.Selected = True
                        Next
                    End If

                    If frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count > 0 Then

                        For Each row In frmAgentMsg.DefInstance.DailymsgGrid.Rows
                            row.Selected = True
                        Next
                    End If

                    If frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count > 0 Or frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count > 0 Then
                        frmAgentMsg.DefInstance.fp_EmailClick(False)
                    End If
                End If

            End If

        Catch myError As Exception

            ' The whole scan is abandoned on the first uncaught error, which is reported through
            ' the shared handler under the "Time Card Notify Error" title.
            Call gp_ExceptionHandler(myError, False, "Time Card Notify Error", True)

        Finally

            ' Every adapter, dataset and reader is released whether or not the scan finished, and
            ' the cursor is restored to the default.
            If da1 IsNot Nothing Then
                da1.Dispose()
            End If

            If da IsNot Nothing Then
                da.Dispose()
            End If

            If ds1 IsNot Nothing Then
                ds1.Dispose()
            End If

            If dsEmployee IsNot Nothing Then
                dsEmployee.Dispose()
            End If

            If rsNextOption IsNot Nothing Then
                rsNextOption.Close()
            End If

            If rs IsNot Nothing Then
                rs.Close()
            End If

            Me.Cursor = System.Windows.Forms.Cursors.Default

        End Try

    End Sub


End Class
