' Runs scheduled report jobs from an OleDb database and manages saved filter tables for the agent
' form. fp_AutoReport reads each automated report's run settings and decides per row, from the
' last processed date and the frequency, whether the report is due. A due report is printed or
' previewed through gp_PrintFromTimer, emailed through gp_EmailInvoices, and its row's ProcessOn
' is stamped with today's date. The method shares fi_InProcess, tmrTC and fb_Isload with the rest
' of the form: the timer is off while a run is in progress and is switched back on only once
' fi_formLoadCompleted is set. fp_ResetDataTable drops the per-combo filter table from ds_Filters,
' moving the asset job type and asset tables into ds_FiltersSaved instead of discarding them.
Imports System.Data.OleDb

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Walks each automated report's settings row once per call. A row that is not due, past its
    ''' end date, inactive or has an unknown frequency is skipped through lblExit. A missing Report
    ''' link, a user refusal at startup or a print error ends the whole run through lblExit2. Due
    ''' rows get ProcessOn set to today, so the same row does not fire twice on one day.
    ''' </summary>
    Private Sub fp_AutoReport()

        'PURPOSE: Auto Report
        'PARAMETERS: None
        'RETURNS: None

        Dim ldt_Run As DateTime
        ' Report rows whose GroupID matches the current settings row's QueryID; used only to check
        ' that the link exists.
        Dim dr_QueryIDs() As DataRow
        ' Frequency text or numeric code; a null Frequency is treated as DAILY.
        Dim ldblInterval As String
        ' Whole days from the last ProcessOn date to now; every frequency rule compares against
        ' it.
        Dim daysDiff As Integer
        Dim yearDays As Integer
        Dim monthDays As Integer
        Dim cyclesDiff As Integer
        ' Days elapsed minus the length of the ProcessOn year plus one, so it reaches 1 exactly
        ' when a full year has passed.
        Dim yearCyclesDiff As Integer
        Dim li_lastRow As Integer
        Dim monthsDiff As Integer
        Dim lst_AddedMonths As DateTime
        Dim li_QueryID As Integer
        ' Declared as Object so it can start as Nothing; holds "PR", "PV", "PRPV" or "None" before
        ' being passed to gp_PrintFromTimer.
        Dim ls_ReportType As Object
        Dim ls_Printer As String
        Dim ls_Email As String
        Dim ls_EmailEG As String
        Dim ls_strEmailAddress As String
        Dim ls_EmailMessage As String
        Dim ls_UpdateDate As String
        Dim cmdUpdateDailyCount As OleDbCommand

        ' Timer ticks can arrive while a run is still working; a nonzero flag means a run is
        ' already active, so this call returns at once.
        If fi_InProcess <> 0 Then Exit Sub

        Try

            Dim dAdapter As New OleDbDataAdapter
            Dim dataset As New DataSet
            Dim cmd_Update As New OleDbCommand

            'UPDATE THE LAST PROCESSED DATE

            tmrTC.Enabled = False
            ' The timer is stopped and the busy flag raised before any database work. Both are
            ' restored at lblExit2 and again in Finally, so an exception still clears the flag.
            fi_InProcess = True

            ' Every report's GroupID is loaded once, so each settings row can be checked against
            ' it without another query.
            Dim ls_Command As String = "SELECT GroupID FROM Report;"
            dAdapter = New OleDbDataAdapter(ls_Command, ConAG)

            If dataset.Tables("QueryID") Is Nothing = False Then
                dataset.Tables("QueryID").Clear()
            End If
            dAdapter.Fill(dataset, "QueryID")
            dAdapter.Dispose()

            ' Only reports flagged QueryAutomate are joined with their AutoRunSettings rows; the
            ' join on GroupID = QueryID ties each settings row to its report name and inactive
            ' flag.
            ls_Command = "SELECT AutoRunSettings.*, QueryReportName, Report.Isinactive "
            ls_Command = ls_Command & "FROM Report INNER JOIN AutoRunSettings ON Report.GroupID = AutoRunSettings.QueryID "
            ls_Command = ls_Command & "WHERE Report.QueryAutomate=True;  "
            dAdapter = New OleDbDataAdapter(ls_Command, ConAG)

            If dataset.Tables("AutoSetng") Is Nothing = False Then
                dataset.Tables("AutoSetng").Clear()
            End If
            dAdapter.Fill(dataset, "AutoSetng")
            dAdapter.Dispose()
            ' If any row was last processed before today and the user is opening the app, the user
            ' may decline. Declining skips all processing but still runs the cleanup at lblExit2.
            If dataset.Tables("AutoSetng").Select("ProcessOn<'" & Today & "'").Length > 0 Then
                If fb_Isload = True Then 'User launching app
                    If MessageBox.Show("You have scheduled reports(s) which need to be printed, previewed or emailed." & vbCrLf & _
                                          vbCrLf & "Would you like to process them now?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        GoTo lblExit2
                    End If
                End If
            End If

            With dataset.Tables("AutoSetng")
                For li_lastRow = 0 To .Rows.Count - 1

                    dr_QueryIDs = dataset.Tables("QueryID").Select("GroupID='" & .Rows(li_lastRow).Item("QueryID") & "'")

                    'If there is no match with linking table, exit event
                    If dr_QueryIDs.Length() > 0 Then
                    Else
                        ' A missing link also stops the remaining rows, not just this one, because
                        ' lblExit2 lies outside the loop.
                        GoTo lblExit2
                    End If
                    dr_QueryIDs = Nothing

                    'to prevent unlinked Report from running on the unixtimestamp date 01/01/1970
                    If IsDBNull(.Rows(li_lastRow).Item("EndDate")) = False Then
                        ' A missing EndDate means the setting has no end. A setting whose end date
                        ' is already past is skipped.
                        ldt_Run = .Rows(li_lastRow).Item("EndDate")
                    Else
                        ' With no EndDate the row never expires.
                        ldt_Run = DateTime.MaxValue
                    End If

                    ' The comparison is by calendar day, so a report whose EndDate is today still
                    ' runs.
                    If DateDiff(DateInterval.Day, DateValue(Now), ldt_Run) < 0 Then
                        GoTo lblExit
                    End If

                    If IsDBNull(.Rows(li_lastRow).Item("ProcessOn")) = False Then
                        ldt_Run = .Rows(li_lastRow).Item("ProcessOn")
                    Else
                        ' A row never processed is treated as last run yesterday, which makes a
                        ' DAILY row due at once (daysDiff 1).
                        ldt_Run = DateAdd(DateInterval.Day, -1, Now().Date)
                    End If

                    If IsDBNull(.Rows(li_lastRow).Item("Frequency")) = False Then
                        ldblInterval = .Rows(li_lastRow).Item("Frequency")
                    Else
                        ldblInterval = "DAILY"
                    End If

                    'IF AutoSetiting is INACTIVE
                    If IsDBNull(.Rows(li_lastRow).Item("IsInactive")) = False Then
                        ' Rows flagged inactive with -1 are skipped without updating ProcessOn.
                        If .Rows(li_lastRow).Item("IsInactive") = "-1" Then GoTo lblExit
                    End If

                    If IsDBNull(ldt_Run) = False Then
                        'date diff
                        daysDiff = DateDiff(DateInterval.Day, ldt_Run, Now())
                        ' Year length comes from the year of the last run, so a run date in a leap
                        ' year needs 366 days before YEARLY fires.
                        If DateTime.IsLeapYear(ldt_Run.Year) Then
                            yearDays = 366
                        Else
                            yearDays = 365
                        End If
                        ' Example: last run in a non-leap year 365 days ago gives 365 - 365 + 1 =
                        ' 1, so it is due; 364 days gives 0, so it is skipped.
                        yearCyclesDiff = daysDiff - yearDays + 1
                    End If

                    ' Each case jumps to lblExit when its period has not yet elapsed. Otherwise
                    ' control leaves the Select, by Exit Select or by falling through, and reaches
                    ' the actions below.
                    Select Case UCase(ldblInterval)
                        Case "DAILY", "1"
                            If daysDiff < 1 Then GoTo lblExit
                        Case "WEEKLY", "2"
                            If daysDiff < 7 Then
                                GoTo lblExit
                            Else
                                ' Seven or more days since the last run makes the report due. A
                                ' run missed for longer still fires only once and restarts the
                                ' count from today.
                                If daysDiff > 7 Then Exit Select
                            End If
                        Case "BI-WEEKLY", "3"
                            If daysDiff < 14 Then
                                GoTo lblExit
                            Else
                                If daysDiff > 14 Then Exit Select
                            End If
                        Case "HALF-MONTH", "4"
                            ' Due once at least 15 days have passed since the last run.
                            If daysDiff < 15 Then
                                GoTo lblExit
                            Else
                                If cyclesDiff >= 15 Then Exit Select
                            End If
                        Case "MONTHLY", "5"
                            ' A month is the length of the month the last run fell in. For a
                            ' 31-day month, 30 days elapsed gives cyclesDiff 0 and is skipped; 31
                            ' days gives 1 and is due.
                            monthDays = DateTime.DaysInMonth(ldt_Run.Year, ldt_Run.Month)
                            cyclesDiff = daysDiff - monthDays + 1
                            If cyclesDiff < 1 Then
                                GoTo lblExit
                            Else
                                If cyclesDiff > 1 Then Exit Select
                            End If
                        Case "BI-MONTHLY", "6"
                            monthDays = DateTime.DaysInMonth(ldt_Run.Year, ldt_Run.Month)
                            ' Two months are the run month plus the following month. DateAdd
                            ' clamps the day, so a run on the 31st still moves into the next
                            ' calendar month.
                            lst_AddedMonths = DateAdd(DateInterval.Month, 1, ldt_Run)
                            monthDays = monthDays + DateTime.DaysInMonth(lst_AddedMonths.Year, lst_AddedMonths.Month)
                            cyclesDiff = daysDiff - monthDays + 1
                            If cyclesDiff < 1 Then
                                GoTo lblExit
                            Else
                                If cyclesDiff > 1 Then Exit Select
                            End If
                        Case "QUARTERLY", "7"
                            ' Three consecutive month lengths are summed from the run month, e.g.
                            ' 31 + 28 + 31 = 90 days before it is due.
                            monthDays = DateTime.DaysInMonth(ldt_Run.Year, ldt_Run.Month)
                            lst_AddedMonths = DateAdd(DateInterval.Month, 1, ldt_Run)
                            monthDays = monthDays + DateTime.DaysInMonth(lst_AddedMonths.Year, lst_AddedMonths.Month)
                            lst_AddedMonths = DateAdd(DateInterval.Month, 1, lst_AddedMonths)
                            monthDays = monthDays + DateTime.DaysInMonth(lst_AddedMonths.Year, lst_AddedMonths.Month)
                            cyclesDiff = daysDiff - monthDays + 1
                            If cyclesDiff < 1 Then
                                GoTo lblExit
                            Else
                                If cyclesDiff > 1 Then Exit Select
                            End If
                        ' Unlike the other frequencies this one has no numeric code, so only the
                        ' text matches. Its span is the run month plus the five months the loop
                        ' adds.
                        Case "SEMI-ANNUALLY"
                            monthDays = DateTime.DaysInMonth(ldt_Run.Year, ldt_Run.Month)
                            lst_AddedMonths = ldt_Run
                            For monthsDiff = 0 To 4
                                lst_AddedMonths = DateAdd(DateInterval.Month, 1, lst_AddedMonths)
                                monthDays = monthDays + DateTime.DaysInMonth(lst_AddedMonths.Year, lst_AddedMonths.Month)

                            Next
                            cyclesDiff = daysDiff - monthDays + 1
                            If cyclesDiff < 1 Then
                                GoTo lblExit
                            Else
                                If cyclesDiff > 1 Then Exit Select
                            End If
                        Case "YEARLY", "8"
                            If yearCyclesDiff < 1 Then
                                GoTo lblExit
                            Else
                                If yearCyclesDiff > 1 Then Exit Select
                            End If
                        ' NEVER and any unrecognised frequency are skipped and keep their
                        ' ProcessOn unchanged.
                        Case "NEVER", "9"
                            GoTo lblExit
                        Case Else
                            GoTo lblExit
                    End Select

                    ' Print and preview codes are concatenated, so a row with both gives "PRPV". A
                    ' null PrinterName becomes an empty string through the & "" append.
                    If .Rows(li_lastRow).Item("ActionPrint") = TriState.True Then
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                        ls_ReportType = "PR"
                        ls_Printer = .Rows(li_lastRow).Item("PrinterName") & ""

                    End If

                    If .Rows(li_lastRow).Item("ActionPreview") = -1 Then
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                        ls_ReportType = ls_ReportType & "PV"
                    End If

                    ' With neither action, "None" is still sent, so gp_PrintFromTimer is called
                    ' for the row anyway.
                    If ls_ReportType = Nothing Then
                        If IsDBNull(.Rows(li_lastRow).Item("QueryID")) = False Then
                            li_QueryID = .Rows(li_lastRow).Item("QueryID")
                            ls_ReportType = "None"
                        End If
                    End If

                    If ls_ReportType <> "" Then
                        gp_PrintFromTimer(li_QueryID, ls_ReportType, .Rows(li_lastRow).Item("QueryReportName"), ls_Printer)
                        ' Cleared so the next row starts with no actions.
                        ls_ReportType = ""
                    End If

                    ' A raised lb_RptErr is cleared and ends the run before this row's ProcessOn
                    ' is updated, so the row stays due for the next run.
                    If lb_RptErr Then
                        lb_RptErr = False
                        GoTo lblExit2
                    End If

                    ' Recipients accumulate in ls_Email: the direct address list first, then the
                    ' employee group, client group and job title lookups, each joined with a
                    ' comma.
                    If .Rows(li_lastRow).Item("ActionEmail") = -1 And (.Rows(li_lastRow).Item("Emailto")) <> "" Then
                        ls_Email = Trim(.Rows(li_lastRow).Item("Emailto"))
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                    End If

                    If .Rows(li_lastRow).Item("ActionEmpGps") = -1 And .Rows(li_lastRow).Item("EmailEmpGps") <> "" Then
                        ls_EmailEG = Trim(.Rows(li_lastRow).Item("EmailEmpGps"))
                        ls_strEmailAddress = ff_groupEmailAddresses(ls_EmailEG)
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                        ' Avoids a leading comma when no direct address was given.
                        If Trim(ls_Email) = "" Then
                            ls_Email = ls_strEmailAddress
                        Else
                            ls_Email = ls_Email & "," & ls_strEmailAddress
                        End If
                    End If

                    If .Rows(li_lastRow).Item("ActionclientGps") = -1 And .Rows(li_lastRow).Item("EmailclientGps") <> "" Then
                        ls_EmailEG = Trim(.Rows(li_lastRow).Item("EmailclientGps"))
                        ls_strEmailAddress = ff_groupClientAddresses(ls_EmailEG)
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                        If Trim(ls_Email) = "" Then
                            ls_Email = ls_strEmailAddress
                        Else
                            ls_Email = ls_Email & "," & ls_strEmailAddress
                        End If
                    End If

                    If .Rows(li_lastRow).Item("ActionEmailEmplTitle") = -1 And .Rows(li_lastRow).Item("EmailEmplTitles") <> "" Then
                        ls_EmailEG = Trim(.Rows(li_lastRow).Item("EmailEmplTitles"))
                        ls_strEmailAddress = ff_titleEmpAddresses(ls_EmailEG)
                        li_QueryID = .Rows(li_lastRow).Item("QueryID")
                        If Trim(ls_Email) = "" Then
                            ls_Email = ls_strEmailAddress
                        Else
                            ls_Email = ls_Email & "," & ls_strEmailAddress
                        End If
                    End If

                    ' ls_Email is reset after sending, so addresses do not carry over into the
                    ' next row.
                    If Trim(ls_Email) <> "" Then
                        ls_EmailMessage = .Rows(li_lastRow).Item("Emailbody") & ""
                        If l_dtSet_Report.Tables("Tab_Report") Is Nothing = False Then
                            l_dtSet_Report.Tables("Tab_Report").Clear()
                        End If
                        Dim ls_strSQL As String = "SELECT * FROM Report WHERE QueryID=" & li_QueryID
                        ' The report table is cleared first, so Fill does not add to rows left
                        ' from an earlier iteration.
                        dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")
                        gp_EmailInvoices(l_dtSet_Report, ls_Email, True, ls_EmailMessage)
                        ls_Email = ""
                    End If

                    'REWRITE TO SETTING

                    ls_UpdateDate = Now().Date
                    ' Converting Now().Date to a string follows the current culture. Replacing
                    ' dots keeps the date slash-separated in the SQL on cultures that use a dot
                    ' separator.
                    ls_UpdateDate = ls_UpdateDate.Replace(".", "/")
                    ' The update targets every settings row with this QueryID, using the QueryID
                    ' most recently assigned in this iteration.
                    ls_Command = "UPDATE AutoRunSettings SET ProcessOn ='" & ls_UpdateDate & "' WHERE QueryID = " & li_QueryID & ""
                    cmdUpdateDailyCount = New OleDbCommand(ls_Command, ConAG)
                    cmdUpdateDailyCount.CommandText = ls_Command
                    cmdUpdateDailyCount.ExecuteNonQuery()
                    cmdUpdateDailyCount = Nothing

' Target for skipping a row: nothing after the frequency check runs and ProcessOn is left as is.
lblExit:

                Next


            End With


' Reached after the loop ends or is abandoned; it resets startup state and records when the run
' finished.
lblExit2:

            'process time
            fb_Isload = False

            dataset.Dispose()

            fi_InProcess = 0

            ' The finish time is taken in UTC, then saved to the registry as a decimal date
            ' through gf_GetDecimalDate.
            gs_LastTmrProcCall = System.TimeZone.CurrentTimeZone.ToUniversalTime(Now)
            gp_WritetoReg("LastTmrProcCall", gf_GetDecimalDate(CDate(gs_LastTmrProcCall)))

            ' The timer restarts only after form load has finished, so ticks cannot start runs
            ' during startup.
            If fi_formLoadCompleted = True Then
                tmrTC.Enabled = True
            End If

        Catch ex As Exception
            ' Errors go to gp_ExceptionHandler rather than being rethrown, so a timer-driven call
            ' never propagates an exception.
            gp_ExceptionHandler(ex, False, "VelroVio Agent AutoReport", True)
            dsGeneral.Dispose()
        Finally
            ' Repeats the cleanup of lblExit2, so the busy flag and timer are restored whether or
            ' not an exception occurred.
            fi_InProcess = 0
            If fi_formLoadCompleted = True Then
                tmrTC.Enabled = True
            End If

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Handles pComboOrder codes "3" to "8"; any other value changes nothing. Codes 3 to 6 discard
    ''' their filter table, while 7 and 8 move one table to ds_FiltersSaved and discard another.
    ''' </summary>
    Private Sub fp_ResetDataTable(ByVal pComboOrder As String)
        Try
            Select Case pComboOrder
                Case "3" 'JOBS
                    If ds_Filters Is Nothing = False Then
                        If ds_Filters.Tables("_SelectItem1") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem1")
                        End If
                    End If
                Case "4" 'Client
                    If ds_Filters Is Nothing = False Then
                        If ds_Filters.Tables("_SelectItem2") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem2")
                        End If
                    End If
                Case "5" 'Employee
                    If ds_Filters Is Nothing = False Then
                        If ds_Filters.Tables("_SelectItem3") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem3")
                        End If
                    End If
                Case "6" 'vendor
                    If ds_Filters Is Nothing = False Then
                        If ds_Filters.Tables("_SelectItem4") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem4")
                        End If
                    End If
                Case "7" 'assetmangt
                    If ds_Filters Is Nothing = False Then

                        'save filter for assetjobType in ds_filtersaved
                        If ds_Filters.Tables("_SelectItem5") Is Nothing = False Then
                            Dim dtAJobsType As New DataTable
                            dtAJobsType = ds_Filters.Tables("_SelectItem5")
                            ' The table leaves ds_Filters before being added to ds_FiltersSaved
                            ' because a DataTable can belong to only one DataSet at a time; the
                            ' reverse order would throw.
                            ds_Filters.Tables.Remove("_SelectItem5")
                            ' ds_FiltersSaved is created on first use. If it already holds a table
                            ' of the same name, Add throws and the empty Catch ends the method
                            ' with the table already removed from ds_Filters.
                            If ds_FiltersSaved Is Nothing = False Then
                                ds_FiltersSaved.Tables.Add(dtAJobsType)
                            Else
                                ds_FiltersSaved = New DataSet
                                ds_FiltersSaved.Tables.Add(dtAJobsType)
                            End If
                        End If 'table filter is nothing

                        ' _SelectItem10 is dropped outright, not saved.
                        If ds_Filters.Tables("_SelectItem10") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem10")
                        End If
                    End If

                Case "8"
                    If ds_Filters Is Nothing = False Then

                        'save filter for asset in ds_filtersaved
                        If ds_Filters.Tables("_SelectItem6") Is Nothing = False Then
                            Dim dtAssets As New DataTable
                            dtAssets = ds_Filters.Tables("_SelectItem6")
                            ' Same order as for _SelectItem5: remove first, then add to
                            ' ds_FiltersSaved, creating it if needed.
                            ds_Filters.Tables.Remove("_SelectItem6")
                            If ds_FiltersSaved Is Nothing = False Then
                                ds_FiltersSaved.Tables.Add(dtAssets)
                            Else
                                ds_FiltersSaved = New DataSet
                                ds_FiltersSaved.Tables.Add(dtAssets)
                            End If
                        End If
                        ' _SelectItem11 is dropped outright, not saved.
                        If ds_Filters.Tables("_SelectItem11") Is Nothing = False Then
                            ds_Filters.Tables.Remove("_SelectItem11")
                        End If
                    End If
            End Select
        Catch
        End Try
    End Sub
End Class
