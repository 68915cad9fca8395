' Runs the service's timed work. fp_AutoReport reads the automated report schedules and decides
' from each row's frequency and last run date whether that row is due. For each due row it calls
' the print routine, mails the report to addresses gathered from direct, group and title settings,
' and writes today back into AutoRunSettings. fp_SendAlterts finds the alert database beside the
' agent folder or through the registry and has clsBQAlert send its alerts by SMTP.
' fp_EL_EmailClick turns the queued rows of ExpMonitor_Msg into reminder mails, caps them per day
' with registry counters and records each sent reminder in EmailTracking. fp_AutoReport uses
' fi_InProcess as a busy flag and stops TmrTC while a pass runs.
Imports System.Threading
Imports System.Data.OleDb
Imports System.IO
Imports System.Security
Imports Microsoft.Win32
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Timers
Imports System.ServiceProcess
Imports System.Net.Mail
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports CrystalDecisions.ReportAppServer.DataDefModel

Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

#Region "Timer Processing"

    ''' <summary>
    ''' One scheduler pass. A row is processed when its report exists in Report, its EndDate is not
    ''' past, it is not marked inactive, and enough days have passed since ProcessOn for its
    ''' frequency. Processing calls the print routine, sends mail and rewrites ProcessOn to today,
    ''' which starts the next interval.
    ''' </summary>
    Private Sub fp_AutoReport()
        Dim dAdapter As New Data.OleDb.OleDbDataAdapter
        Dim dSet As New DataSet
        Dim l_dRowSelected() As DataRow
        Dim ldt_ReportDate As Date
        Dim ldt_DaysInMonth As Date
        Dim li_DaysDiff As Integer
        Dim li_DaysInMonth As Integer
        Dim li_DaysCount As Integer
        Dim li_MonthCount As Integer
        Dim li_YearCount As Integer
        Dim l_QueryID As Integer
        Dim ls_Frequency As String
        Dim ls_EMailBody As String
        Dim ls_EmailAddress As String
        Dim ls_EmGpsEmails As String
        Dim ls_GroupEmails As String
        Dim cmdUpdate As New OleDbCommand
        Dim l_StrUpdate As String
        Dim l_StrSqlBQ As String
        Dim cmd As OleDbCommand
        Dim ls_ProcessOn As String
        Dim i As Integer
        Dim l_SuitNo As String
        Dim tempOpObj As Object
        Dim lb_OwnsPass As Boolean

        Try
            ' fi_InProcess of 0 means no pass is running. This pass sets it to -1 and records in
            ' lb_OwnsPass that it must reset the flag and re-enable the timer. When another pass
            ' holds the flag, control falls to PopUpDone without touching either.
            If fi_InProcess = 0 Then
                TmrTC.Enabled = False
                fi_InProcess = -1
                lb_OwnsPass = True
                Dim ls_SQLLoad As String

                'Extract and Exclude the INACTIVE Report....
                ls_SQLLoad = "SELECT GroupID FROM Report;"
                ' All GroupIDs of Report are loaded once, so each schedule row below can be
                ' checked against an existing report with DataTable.Select instead of a query per
                ' row.
                dAdapter = New OleDb.OleDbDataAdapter(ls_SQLLoad, conAG)
                ' Clearing the named table before Fill stops rows from an earlier fill from being
                ' added twice; on a new DataSet the table does not exist yet.
                If dSet.Tables("QueryID") IsNot Nothing Then
                    dSet.Tables("QueryID").Clear()
                End If
                dAdapter.Fill(dSet, "QueryID")
                dAdapter.Dispose()

                'get all SEND REPORT RECORDS..
                ls_SQLLoad = "SELECT AutoRunSettings.*, QueryReportName, Report.Isinactive "
                ' Only reports flagged QueryAutomate are joined to their AutoRunSettings.
                ' AutoRunSettings.QueryID holds the report's GroupID, and Isinactive and
                ' QueryReportName come from Report.
                ls_SQLLoad = ls_SQLLoad & "FROM Report INNER JOIN AutoRunSettings ON Report.GroupID = AutoRunSettings.QueryID "
                ls_SQLLoad = ls_SQLLoad & "WHERE Report.QueryAutomate=True;  "
                dAdapter = New OleDb.OleDbDataAdapter(ls_SQLLoad, conAG)
                If dSet.Tables("AutoSetng") IsNot Nothing Then
                    dSet.Tables("AutoSetng").Clear()
                End If
                dAdapter.Fill(dSet, "AutoSetng")
                dAdapter.Dispose()

                With dSet.Tables("AutoSetng")
                    For i = 0 To .Rows.Count - 1
                        ' The GroupID is matched as a quoted string built from the row's QueryID.
                        l_dRowSelected = dSet.Tables("QueryID").Select("GroupID='" & .Rows(i).Item("QueryID") & "'")
                        If l_dRowSelected.Length > 0 Then

                        Else
                            GoTo PopUpDone 'do not include Inactive Report....
                        End If
                        l_dRowSelected = Nothing

                        If Not IsDBNull(.Rows(i).Item("EndDate")) Then
                            ldt_ReportDate = .Rows(i).Item("EndDate")
                        Else
                            ' A missing EndDate gets the latest possible date, so the check below
                            ' never skips the row.
                            ldt_ReportDate = Date.MaxValue.Date
                        End If
                        ' DateDiff counts days from today to EndDate. A row whose EndDate is today
                        ' is still processed; one that ended yesterday gives -1 and is skipped.
                        If DateDiff(DateInterval.Day, DateValue(Now), ldt_ReportDate) < 0 Then
                            'report is beyond the end date, so no need to process--Donot Report anymore
                            GoTo CntLblTm1
                        End If

                        ' ProcessOn is the date of the last run and is the start of every interval
                        ' computed below.
                        If Not IsDBNull(.Rows(i).Item("ProcessOn")) Then
                            ldt_ReportDate = .Rows(i).Item("ProcessOn")
                        Else
                            ' With no ProcessOn yet, the row is treated as last run yesterday.
                            ' li_DaysDiff is then 1, so a daily report goes out on this pass while
                            ' other frequencies wait.
                            ldt_ReportDate = DateAdd(DateInterval.Day, -1, Now.Date)
                        End If

                        If Not IsDBNull(.Rows(i).Item("Frequency")) Then
                            ls_Frequency = .Rows(i).Item("Frequency")
                        Else
                            ' A missing Frequency counts as daily.
                            ls_Frequency = "DAILY"
                        End If

                        If Not IsDBNull(.Rows(i).Item("IsInactive")) Then
                            ' Skipped rows keep their old ProcessOn. Once reactivated, a row whose
                            ' interval has already passed is due on the next pass.
                            If .Rows(i).Item("IsInactive") = "-1" Then
                                GoTo CntLblTm1
                                'report is INACTIVE, so no need to process --Donot Report anymore
                            End If
                        End If

                        'Get the days diff, Months diff, Years Dff etc...
                        If Not IsDBNull(ldt_ReportDate) Then
                            ' Whole days from the last run to now. Example: ProcessOn 1 Mar and
                            ' now 8 Mar mid-morning give 7.
                            li_DaysDiff = DateDiff(DateInterval.Day, ldt_ReportDate, Now)
                            ' li_DaysInMonth briefly holds the length of ProcessOn's year, so
                            ' li_YearCount reaches 1 once that many days have passed. Example: in
                            ' a 365-day year, li_DaysDiff 365 gives 365 - 365 + 1 = 1.
                            If System.DateTime.IsLeapYear(ldt_ReportDate.Year) Then
                                li_DaysInMonth = 366
                            Else
                                li_DaysInMonth = 365
                            End If
                            li_YearCount = li_DaysDiff - li_DaysInMonth + 1
                        End If

                        'Donot MODIFY the IF statement.............Very IMPORTANT
                        Select Case UCase(ls_Frequency)
                            ' Each frequency accepts its name or its digit code; semi-annual has
                            ' no digit. A case sends control to CntLblTm1 only when too few days
                            ' have passed. Any other value reaches Procensitem, either through its
                            ' jump or by leaving the Select, because the label follows directly.
                            ' Daily runs once a day has passed.
                            Case "DAILY", "1"
                                If li_DaysDiff < 1 Then
                                    GoTo CntLblTm1
                                End If
                            Case "WEEKLY", "2"
                                ' Weekly runs once 7 or more days have passed; bi-weekly below
                                ' uses 14.
                                If li_DaysDiff < 7 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysDiff > 7 Then
                                    GoTo Procensitem
                                End If
                            Case "BI-WEEKLY", "3"
                                If li_DaysDiff < 14 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysDiff > 14 Then
                                    GoTo Procensitem
                                End If
                            Case "HALF-MONTH", "4"
                                ' Half-month runs once li_DaysDiff reaches 15.
                                If li_DaysDiff < 15 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysCount >= 15 Then
                                    GoTo Procensitem
                                End If
                            Case "MONTHLY", "5"
                                ' The length of ProcessOn's month sets the interval, and
                                ' li_DaysCount becomes 1 when exactly that many days have passed.
                                ' Example: ProcessOn 1 Apr (30 days) and now 1 May give 30 - 30 +
                                ' 1 = 1, so it runs. On 30 Apr, 29 - 30 + 1 = 0, so it is skipped.
                                li_DaysInMonth = System.DateTime.DaysInMonth(ldt_ReportDate.Year, ldt_ReportDate.Month)
                                li_DaysCount = li_DaysDiff - li_DaysInMonth + 1
                                If li_DaysCount < 1 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysCount > 1 Then
                                    GoTo Procensitem
                                End If
                            Case "BI-MONTHLY", "6"
                                ' Adds the lengths of ProcessOn's month and the following month.
                                ' Example: from 1 Jan in a non-leap year, 31 + 28 = 59, so the
                                ' report is due on 1 Mar.
                                li_DaysInMonth = System.DateTime.DaysInMonth(ldt_ReportDate.Year, ldt_ReportDate.Month)
                                ldt_DaysInMonth = DateAdd(DateInterval.Month, 1, ldt_ReportDate)
                                li_DaysInMonth = li_DaysInMonth + System.DateTime.DaysInMonth(ldt_DaysInMonth.Year, ldt_DaysInMonth.Month)
                                li_DaysCount = li_DaysDiff - li_DaysInMonth + 1
                                If li_DaysCount < 1 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysCount > 1 Then
                                    GoTo Procensitem
                                End If
                            Case "QUARTERLY", "7"
                                ' Adds three consecutive month lengths starting at ProcessOn's
                                ' month. From 1 Jan in a non-leap year, 31 + 28 + 31 = 90, so the
                                ' report is due on 1 Apr.
                                li_DaysInMonth = System.DateTime.DaysInMonth(ldt_ReportDate.Year, ldt_ReportDate.Month)
                                ldt_DaysInMonth = DateAdd(DateInterval.Month, 1, ldt_ReportDate)
                                li_DaysInMonth = li_DaysInMonth + System.DateTime.DaysInMonth(ldt_DaysInMonth.Year, ldt_DaysInMonth.Month)
                                ldt_DaysInMonth = DateAdd(DateInterval.Month, 1, ldt_DaysInMonth)
                                li_DaysInMonth = li_DaysInMonth + System.DateTime.DaysInMonth(ldt_DaysInMonth.Year, ldt_DaysInMonth.Month)
                                li_DaysCount = li_DaysDiff - li_DaysInMonth + 1
                                If li_DaysCount < 1 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysCount > 1 Then
                                    GoTo Procensitem
                                End If
                            Case "SEMI-ANNUALLY"
                                li_DaysInMonth = System.DateTime.DaysInMonth(ldt_ReportDate.Year, ldt_ReportDate.Month)
                                ' The loop adds the five months after ProcessOn's month, six month
                                ' lengths in all. From 1 Jan in a non-leap year that is 181 days,
                                ' so the report is due on 1 Jul.
                                For li_MonthCount = 0 To 4 Step 1
                                    ldt_DaysInMonth = DateAdd(DateInterval.Month, li_MonthCount + 1, ldt_ReportDate)
                                    li_DaysInMonth = li_DaysInMonth + System.DateTime.DaysInMonth(ldt_DaysInMonth.Year, ldt_DaysInMonth.Month)
                                Next
                                li_DaysCount = li_DaysDiff - li_DaysInMonth + 1
                                If li_DaysCount < 1 Then
                                    GoTo CntLblTm1
                                ElseIf li_DaysCount > 1 Then
                                    GoTo Procensitem
                                End If
                            Case "YEARLY", "8"
                                ' Uses li_YearCount worked out above from the length of
                                ' ProcessOn's year.
                                If li_YearCount < 1 Then
                                    GoTo CntLblTm1
                                ElseIf li_YearCount > 1 Then
                                    GoTo Procensitem
                                End If
                            ' NEVER, and any frequency text not listed, skips the row on every
                            ' pass while its ProcessOn stays unchanged.
                            Case "NEVER", "9"
                                GoTo CntLblTm1 'Do nott Report anymore..EXCLUDE APPLICATION FROM REPORTIN....
                            Case Else
                                GoTo CntLblTm1
                        End Select

Procensitem:
                        ' TriState.True is -1. A row asking for print passes "PR" and its
                        ' PrinterName to gp_PrintFromTimer.
                        If .Rows(i).Item("ActionPrint") = TriState.True Then
                            l_QueryID = .Rows(i).Item("QueryID")
                            tempOpObj = "PR"
                            l_SuitNo = .Rows(i).Item("PrinterName") & ""
                        End If

                        l_QueryID = .Rows(i).Item("QueryID")

                        ' tempOpObj is an Object that is empty between rows. When no print was
                        ' asked for, it becomes the "NOTHING SET TABLES" marker. gp_PrintFromTimer
                        ' is therefore called for each processed row with one of the two markers,
                        ' and the marker is cleared again after the call.
                        If tempOpObj = "" Then
                            tempOpObj = "NOTHING SET TABLES"
                        End If

                        If tempOpObj <> "" Then
                            gp_PrintFromTimer(l_QueryID, tempOpObj, .Rows(i).Item("QueryReportName"), l_SuitNo)
                            tempOpObj = ""
                        End If

                        'EMAILING
                        If (.Rows(i).Item("ActionEmail") = -1) And (.Rows(i).Item("Emailto") & "" <> "") Then
                            ls_EmailAddress = Trim(.Rows(i).Item("Emailto"))
                            l_QueryID = .Rows(i).Item("QueryID")
                        End If

                        'EMAIL EMPLOYEE GROUP
                        If (.Rows(i).Item("ActionEmpGps") = -1) And (.Rows(i).Item("EmailEmpGps") & "" <> "") Then
                            ls_EmGpsEmails = Trim(.Rows(i).Item("EmailEmpGps"))
                            ls_GroupEmails = ff_groupEmailAddresses(ls_EmGpsEmails)
                            l_QueryID = .Rows(i).Item("QueryID")
                            ' The comma is added only when the list already holds addresses, so a
                            ' group used alone gives no leading comma.
                            If Trim(ls_EmailAddress) = "" Then
                                ls_EmailAddress = ls_GroupEmails
                            Else
                                ls_EmailAddress = ls_EmailAddress & "," & ls_GroupEmails
                            End If
                        End If

                        'EMAIL CLIENT GROUPS
                        If (.Rows(i).Item("ActionclientGps") = -1) And (.Rows(i).Item("EmailclientGps") & "" <> "") Then
                            ls_EmGpsEmails = Trim(.Rows(i).Item("EmailclientGps"))
                            ls_GroupEmails = ff_groupClientAddresses(ls_EmGpsEmails)
                            l_QueryID = .Rows(i).Item("QueryID")
                            If Trim(ls_EmailAddress) = "" Then
                                ls_EmailAddress = ls_GroupEmails
                            Else
                                ls_EmailAddress = ls_EmailAddress & "," & ls_GroupEmails
                            End If
                        End If

                        'EMAIL EMPLOYEE TITLE
                        If (.Rows(i).Item("ActionEmailEmplTitle") = -1) And (.Rows(i).Item("EmailEmplTitles") & "" <> "") Then
                            ls_EmGpsEmails = Trim(.Rows(i).Item("EmailEmplTitles"))
                            ls_GroupEmails = ff_titleEmpAddresses(ls_EmGpsEmails)
                            l_QueryID = .Rows(i).Item("QueryID")
                            If Trim(ls_EmailAddress) = "" Then
                                ls_EmailAddress = ls_GroupEmails
                            Else
                                ls_EmailAddress = ls_EmailAddress & "," & ls_GroupEmails
                            End If
                        End If

                        ' No mail goes out unless at least one source produced an address.
                        If Trim(ls_EmailAddress) <> "" Then
                            ls_EMailBody = .Rows(i).Item("Emailbody") & ""
                            ' Tab_Report is emptied and refilled through dAdapter_Report. The
                            ' whole DataSet is then handed to gp_EmailInvoices with the recipients
                            ' and the body.
                            If l_dtSet_Report.Tables("Tab_Report") IsNot Nothing Then
                                l_dtSet_Report.Tables("Tab_Report").Clear()
                            End If
                            l_StrSqlBQ = "SELECT * FROM Report WHERE QueryID=" & l_QueryID
                            dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")

                            ' Only the SMTP setting sends mail. Any other gs_EmailUsing value just
                            ' logs an information entry, and the list is still cleared.
                            If gs_EmailUsing = "SMTP" Then
                                mdlRepDeclarations.gp_EmailInvoices(l_dtSet_Report, ls_EmailAddress, True, ls_EMailBody)
                            Else
                                WriteToEventLog("fp_AutoReport - Emails could not be sent. Please switch to SMTP option. Current selected option is MAPI.", "Agent Service 2015", EventLogEntryType.Information, "VelroVio")
                            End If
                            ' Clearing here stops the next row from inheriting this row's
                            ' recipients.
                            ls_EmailAddress = ""
                        End If

                        'Store today's date as the last processing date of the report...
                        ls_ProcessOn = CStr(Now.Date)
                        ' CStr gives today in the machine's short date format. Dots are turned
                        ' into slashes, so a dd.MM.yyyy style value is stored as dd/MM/yyyy text
                        ' and read back as ProcessOn on the next pass.
                        ls_ProcessOn = ls_ProcessOn.Replace(".", "/")

                        ' Only processed rows reach this update, so ProcessOn moves forward only
                        ' when the report was handled.
                        l_StrUpdate = "UPDATE AutoRunSettings SET ProcessOn ='" & ls_ProcessOn & "' WHERE QueryID = " & l_QueryID & ""
                        ' The fills above open and close conAG themselves and can leave it closed,
                        ' so it is opened here before ExecuteNonQuery.
                        If conAG.State <> ConnectionState.Open Then conAG.Open()
                        cmd = New OleDbCommand(l_StrUpdate, conAG)
                        cmd.CommandText = l_StrUpdate
                        cmd.ExecuteNonQuery()
                        cmd = Nothing
CntLblTm1:

                    Next i
                End With
            End If
' Reached after the loop, and also directly when another pass held fi_InProcess. In that case
' lb_OwnsPass is False and the flag is left alone, but the last call time is still written.
PopUpDone:
            dSet.Dispose()
            If lb_OwnsPass Then fi_InProcess = 0
            ' The call time is converted to UTC and saved to the registry as LastTmrProcCall in
            ' gf_GetDecimalDate's form.
            gs_LastTmrProcCall = TimeZone.CurrentTimeZone.ToUniversalTime(Now)
            gp_WritetoReg("LastTmrProcCall", gf_GetDecimalDate(CDate(gs_LastTmrProcCall)))
        Catch ex As Exception
            ' An error ends the pass. Rows already handled keep their new ProcessOn, and later
            ' rows wait for the next timer pass.
            WriteToEventLog("fp_AutoReport - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "VelroVio")
        Finally
            ' Runs on every exit of the pass that set the flag, including after an error, so the
            ' timer always restarts and the flag is cleared.
            If lb_OwnsPass Then
                fi_InProcess = 0
                TmrTC.Enabled = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Alerts are sent only when an AlertDB.mdb file is found. The clsBQAlert settings are set just
    ''' before SendAlerts, so it reads from that file and sends by SMTP.
    ''' </summary>
    Private Sub fp_SendAlterts()
        Dim ls_ActionsDBPath As String
        Dim ls_ActionsDir As String
        Try
            ' Replaces the last segment of gs_AgentDir with AlertDB.mdb. Example: ...\Agent
            ' becomes ...\AlertDB.mdb. Only that last segment is swapped; the rest of the path
            ' is kept.
            ls_ActionsDir = gs_AgentDir.Substring(gs_AgentDir.LastIndexOf("\") + 1)
            ' When gs_AgentDir ends with a backslash, the last segment is empty and the file name
            ' is simply appended.
            ls_ActionsDBPath = gs_AgentDir.Substring(0, gs_AgentDir.Length - ls_ActionsDir.Length) & "AlertDB.mdb"

            'If AlertDB.mdb-file is NOT available, get from Reg path...
            If Not File.Exists(ls_ActionsDBPath) Then
                ' The registry value holds the agent executable's path. Swapping the executable
                ' name for AlertDB.mdb points at the file beside it.
                ls_ActionsDBPath = gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015", "AgentPath")
                ls_ActionsDBPath = ls_ActionsDBPath.Replace("Agent2015.exe", "AlertDB.mdb")
            End If
            If File.Exists(ls_ActionsDBPath) Then
                clsBQAlert.pUseForEmail = "SMTP"
                ' Jet 4.0 OLE DB connection string to the found file, including its database
                ' password.
                clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_ActionsDBPath &
                    ";Jet OLEDB:Database Password='YOUR_DB_PASSWORD'"
                Call clsBQAlert.SendAlerts("")
            End If
        Catch ex As Exception
            ' Failures are only logged, and the service carries on.
            WriteToEventLog("fp_SendAlterts - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "VelroVio")
        End Try
    End Sub

    ''' <summary>
    ''' Each successful batch counts as one against MAXELEMAILS, not each message. Queued rows are
    ''' cleared after a successful send or when the cap is reached; a failed send leaves them in
    ''' place.
    ''' </summary>
    Public Sub fp_EL_EmailClick()
        'Sends reminder emails to the employees listed for notification, with a copy to the manager where requested..

        Dim ls_Body As String
        Dim ls_EmployeeID As String
        Dim li_EndCount As Integer
        Dim li_Temp As Integer
        Dim li_MaxSendCount As Integer
        Dim li_SuccessCode As Short
        Dim ls_MailIDs() As String
        Dim cc_MailIDs() As String
        Dim ls_Subject() As String
        Dim ls_Body_Array() As String
        Dim ls_ReturnStatus As String
        Dim ls_Message As String
        Dim li_Count As Short
        Dim li_cnt As Short
        Dim li_rec_Count As Short

        Dim ls_Sql As String

        Dim l_intCount As Integer
        Dim ls_Usdate As String
        Dim li_emailType As String

        Try
            li_Count = 0
            ls_ReturnStatus = gf_GetRegSetting("LASTELEMAILDATE", "")
            ' When the stored day differs from today, the counter is reset to 0 for the new day.
            If ls_ReturnStatus <> gf_GetDecimalDate(Now.Date) Then
                gp_WritetoReg("LASTELEMAILDATE", gf_GetDecimalDate(Now.Date))
                gp_WritetoReg("NOOFELEMAILSSENT", "0")
            End If
            Dim ls_NoOfELEmailsSent As String = gf_GetRegSetting("NOOFELEMAILSSENT", "0")
            Dim ls_MaxELEmails As String = gf_GetRegSetting("MAXELEMAILS", "5")
            ' Non-numeric registry values fall back to 0 sent and a cap of 100. With no
            ' MAXELEMAILS setting at all, the cap is 5.
            li_Temp = If(IsNumeric(ls_NoOfELEmailsSent), CInt(ls_NoOfELEmailsSent), 0)
            li_EndCount = If(IsNumeric(ls_MaxELEmails), CInt(ls_MaxELEmails), 100)
            If Not IsNumeric(li_EndCount) And Not IsNumeric(li_Temp) Then
                li_EndCount = 100
            End If
            If Not IsNumeric(li_Temp) Then
                li_Temp = 0
            End If
            ' Example: a cap of 5 with 5 batches already sent gives 0, so nothing is sent until
            ' the date changes.
            li_MaxSendCount = li_EndCount - li_Temp
            If li_MaxSendCount < 1 Then
                ls_Message = "No more " & mdlGCustomLabels.gs_Employee_CusLabels(0) & " notification emails will be sent today."
                ls_Message = ls_Message & vbNewLine & "Service has already sent the maximum (" & li_EndCount & ") emails for the day."
                Call WriteToEventLog(ls_Message, "Agent Service 2015", EventLogEntryType.Information, "VelroVio")
                ' Clearing drops the queued reminders instead of keeping them for the next day.
                ExpMonitor_Msg.Clear()
                Exit Sub
            End If

            If ExpMonitor_Msg.Rows.Count > 0 Then
                li_rec_Count = ExpMonitor_Msg.Rows.Count
            End If

            ' An empty queue ends the method at B without sending or counting.
            If li_rec_Count = 0 Then
                GoTo B
            End If

            ' ReDim with the row count gives one slot more than there are rows. Rows without an
            ' address are skipped, so only the first li_Count slots are filled, and li_Count is
            ' what the send call is told to use.
            ReDim ls_MailIDs(li_rec_Count)
            ReDim ls_Subject(li_rec_Count)
            ReDim ls_Body_Array(li_rec_Count)
            ReDim cc_MailIDs(li_rec_Count)

            ' The body template comes from MessageBodyEL in the registry, with
            ' ff_NotificationMessage as the fallback when it is blank.
            ls_Body = gf_GetRegSetting("MessageBodyEL", "")
            If ls_Body Is Nothing Then
                ls_Body = ""
            End If

            'Read from REGISTRY.....As No Body Found...
            If ls_Body Is Nothing Or ls_Body.Trim = "" Then
                ls_Body = ff_NotificationMessage(True)
            End If
            If ExpMonitor_Msg.Rows.Count > 0 Then
                If ls_Body.Trim = "" Then ls_Body = ff_NotificationMessage(True)
                For li_cnt = 0 To ExpMonitor_Msg.Rows.Count - 1
                    If ExpMonitor_Msg.Rows(li_cnt).Item("EmpEmail") IsNot System.DBNull.Value Then
                        If Trim(ExpMonitor_Msg.Rows(li_cnt).Item("EmpEmail")) <> "" Then
                            ls_MailIDs(li_Count) = ExpMonitor_Msg.Rows(li_cnt).Item("EmpEmail")
                            ' Each employee's body is the shared template followed by that row's
                            ' Status text. The address is also stored in ls_Subject.
                            ls_Body_Array(li_Count) = ls_Body & ExpMonitor_Msg.Rows(li_cnt).Item("Status")
                            ls_Subject(li_Count) = ls_MailIDs(li_Count)

                            ' The manager is copied only when MgrEmail is filled and CC is true.
                            ' Otherwise the slot holds "", which keeps the arrays aligned by
                            ' index.
                            If Trim(ExpMonitor_Msg.Rows(li_cnt).Item("MgrEmail") & "") <> "" And ExpMonitor_Msg.Rows(li_cnt).Item("CC") <> False Then
                                cc_MailIDs(li_Count) = ExpMonitor_Msg.Rows(li_cnt).Item("MgrEmail") & ""
                            Else
                                cc_MailIDs(li_Count) = ""
                            End If

                            li_Count = li_Count + 1
                        End If
                    End If
                Next li_cnt
            End If

            ' All filled slots go out in one call with a shared subject built from the custom
            ' label. Only a return of 1 counts as success.
            li_SuccessCode = sendBRINOMEXMessagesViaSMTP(ls_MailIDs, ls_Subject, li_Count, "Reminder - Your VelroVio " & mdlGCustomLabels.gs_ExpenseLog_CusLabels(0), ls_Body_Array, cc_MailIDs)

            'Email sent successfully
            If li_SuccessCode = 1 Then
                If li_Count > 0 Then
                    Dim myCmd As New OleDbCommand
                    With myCmd
                        .CommandType = CommandType.Text
                        .Connection = conAG
                    End With
                    ' Access reads #...# date literals month first, which is why the date comes
                    ' from MakeUSDATE.
                    ls_Usdate = MakeUSDATE(Now.Date)
                    If Not ExpMonitor_Msg Is Nothing Then
                        If ExpMonitor_Msg.Rows.Count > 0 Then
                            For l_intCount = 0 To ExpMonitor_Msg.Rows.Count - 1
                                ' Tracking covers every queued row that has an EmployeeID.
                                ls_EmployeeID = ExpMonitor_Msg.Rows(l_intCount).Item("EmployeeID") & ""
                                ls_EmployeeID = ExpMonitor_Msg.Rows(l_intCount).Item("EmployeeID") & ""
                                If ls_EmployeeID = "" Then
                                Else
                                    ls_EmployeeID = gf_CleanString(ExpMonitor_Msg.Rows(l_intCount).Item("EmployeeID"))
                                    li_emailType = 2
                                    ' One EmailTracking row per employee, day and email type 2
                                    ' holds a running count. The count query decides whether to
                                    ' insert that row with 1 or to increment it.
                                    ls_Sql = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID=? AND "
                                    ls_Sql = ls_Sql & "TrackingDate=#" & ls_Usdate & "# AND EmailType=" & li_emailType

                                    With myCmd
                                        .CommandText = ls_Sql
                                        .Parameters.Clear()
                                        ' OleDb fills ? placeholders by position. The single
                                        ' EmployeeID parameter added here stays on the command and
                                        ' also fills the ? of the INSERT or UPDATE.
                                        .Parameters.AddWithValue("@EmployeeID", ls_EmployeeID)
                                        If .ExecuteScalar = 0 Then
                                            ls_Sql = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) "
                                            ls_Sql = ls_Sql & "VALUES("
                                            ls_Sql = ls_Sql & "?, #" & ls_Usdate & "#, " & li_emailType & ", 1"
                                            ls_Sql = ls_Sql & ");"
                                            .CommandText = ls_Sql
                                            ' A failing INSERT or UPDATE is ignored, so one bad
                                            ' row does not stop tracking for the rest.
                                            Try : .ExecuteNonQuery() : Catch ex As Exception : End Try
                                        Else
                                            ls_Sql = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID=? AND "
                                            ls_Sql = ls_Sql & "TrackingDate=#" & ls_Usdate & "# AND EmailType=" & li_emailType
                                            .CommandText = ls_Sql
                                            Try : .ExecuteNonQuery() : Catch ex As Exception : End Try
                                        End If
                                    End With

                                End If
                            Next
                            ' The daily counter rises by one per successful batch. The queue is
                            ' cleared so these reminders are not sent again.
                            li_Temp = li_Temp + 1
                            gp_WritetoReg("NOOFELEMAILSSENT", li_Temp)
                            ExpMonitor_Msg.Clear()
                        End If
                    End If
                    myCmd = Nothing
                End If
            End If
B:
        Catch ex As Exception
            ' An error before the clear leaves ExpMonitor_Msg untouched for the next call.
            WriteToEventLog("fp_EL_EmailClick - " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "VelroVio")
        End Try
    End Sub
#End Region

End Class
