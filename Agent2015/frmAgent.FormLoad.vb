' Sets up and tears down the agent's main settings form. The Load handler runs first and fills the
' settings controls from saved registry values. The Shown handler then opens the database
' connections, loads company and week settings, restores timer state, builds the empty message
' tables, shows the login dialog and stops any running "Agent 2015" Windows service, while the
' tmrTC timer stays off until its Finally block turns it back on. The registration label checks
' licensing before it asks for a key, and closing the form can offer to turn scheduled reports
' back on.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports ADODB
Imports Infragistics
Imports System.Reflection
Imports System.IO
Imports System.Globalization
Imports System.Data.Common
Imports System.ComponentModel

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Registers the product against the company name loaded into gs_CoName, so it depends on
    ''' company info having been read earlier.
    ''' </summary>
    Private Sub lblRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblRegister.Click

        ' The Finally closes cnGlobal on every path, even when the connection was already open
        ' before the click.
        Try
            If cnGlobal.State = ConnectionState.Closed Then
                cnGlobal.Open()
            End If

            If gs_CoName <> "" Then
                ' Only a return of -1 counts as licensed; any other value leads to the licensing
                ' warning below.
                Dim lRegVal As Integer = gf_CheckLicensing(cnGlobal, gs_CoName, My.Resources.ProductCode, My.Resources.ProductName, My.Resources.ProductAppendCode)

                Dim sMsgToDisplay As String

                Dim sRaw As String

                If lRegVal = -1 Then
                    sMsgToDisplay = "Company Name: " & gs_CoName & Chr(10)
                    sMsgToDisplay &= "Enter registration code:"
                    ' InputBox returns an empty string when the user cancels, so cancelling leaves
                    ' through the empty check below.
                    sRaw = InputBox(sMsgToDisplay, "Registration Key", "")
                    sRaw = Trim(sRaw) 'in case spaces were inserted at the end

                    If sRaw = "" Then Exit Sub

                    ' The key is checked with gs_ProdCode and gs_ProdAppendChars rather than the
                    ' resource values used for the licensing check; -1 means the key was accepted
                    ' and saved.
                    Dim lRet As Integer = gf_ValidateAndSaveRegKey(sRaw, gs_CoName, gs_ProdCode, gs_ProdAppendChars)
                    If lRet = -1 Then
                        MessageBox.Show("Registered Successfully!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        MessageBox.Show("Registration failed!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("Licensing cannot be validated! To Register product needs to be licensed first.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Else
                MessageBox.Show("You must first enter a company name info in your BillQuick.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            cnGlobal.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on Shown, so frmAgent_Load has already filled the registry-driven controls before this
    ''' starts.
    ''' </summary>
    Private Sub FormLoad() Handles MyBase.Shown
        Try
            fi_formLoadCompleted = 0
            ' The tag holds the update-check address, built from the compact product code with the
            ' running assembly's file version appended as a query value.
            lblUpdate.Tag = "http://www.vendor.example/UserService/" & My.Resources.CompactProductCode & "Updates.txt?version=" & FileVersionInfo.GetVersionInfo(Assembly.GetExecutingAssembly.Location).FileVersion
            Dim v_days As String
            Dim v_weekDay As String
            ' Company info is loaded here, before the licensing check further down reads
            ' gs_CoName.
            gp_GetCompanyInfo(cnGlobal)
            ' Closing first lets the agent connection be reopened with the current gs_ConnectAgent
            ' string if it was left open.
            If ConAG.State = ConnectionState.Open Then ConAG.Close()
            With ConAG
                .ConnectionString = gs_ConnectAgent
                .Open()
            End With
            If UCase(gs_DataProvider) = "JET" Then
                ' Leaving here still runs the Finally, so the timer is re-enabled even though the
                ' rest of the setup is skipped.
                If gs_DBDir = "" Then Exit Sub
                'Finding Database Name from DB directory named on the registry
                gs_DBName = Trim(Dir(gs_DBDir))
                gs_SecurityOn = True
                gs_DBName = MyTrim(gs_DBName)
                ' Cuts the file name off the full path to get the folder. For "C:\db\a1.mdb", Dir
                ' gives "a1.mdb", so the folder is "C:\db\" and the settings path becomes
                ' "C:\db\a1.BQS" (the name minus its last three characters, plus "BQS").
                gs_Directory = Strings.Left(gs_DBDir, Len(Trim(gs_DBDir)) - Len(Trim(gs_DBName)))
                'Finding Settings file name from database name
                gs_SettingsPath = gs_Directory & Strings.Left(Trim(gs_DBName), Len(Trim(gs_DBName)) - 3) & "BQS"
            End If
            v_days = "WEEK"
            v_weekDay = "WEEKBEGINDAY"
            ' Reads the WEEKBEGINDAY entry of the WEEK settings section into gs_WeekDay.
            gs_WeekDay = gf_GetSettings(cnGlobal, v_days, v_weekDay)
            Application.DoEvents()

            ' Any stored value other than "MAPI", including a missing one, selects SMTP.
            If gf_GetRegSetting("EmailUsing", "") = "MAPI" Then
                optUseMAPI.Checked = True
                optUseSMTP.Checked = False
                gs_EmailUsing = "MAPI"
            Else
                optUseSMTP.Checked = True
                optUseMAPI.Checked = False
                gs_EmailUsing = "SMTP"
            End If

            ' This setting stores "-1" for on, unlike the "1" flags read in frmAgent_Load.
            If gf_GetRegSetting("RunAsService", "0") = "-1" Then
                chkService.CheckState = CheckState.Checked
            Else
                chkService.CheckState = CheckState.Unchecked
            End If

            ' A value under the current user's Run key named after the product code means the app
            ' starts with Windows.
            If gf_GetfromReg1("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode) <> "" Then
                chkStartup.CheckState = CheckState.Checked
            Else
                chkStartup.CheckState = CheckState.Unchecked
            End If


            ' Under Option Strict Off the string result is converted for the comparison with 1.
            If gf_GetRegSetting("AG2015", "GENERAL", "SkipWarning", "1") = 1 Then
                chkSkipWarning.CheckState = CheckState.Checked
            Else
                chkSkipWarning.CheckState = CheckState.Unchecked
            End If
            'Auto Update registry value setting default value 0 is at registry.va file.
            If gf_GetRegSetting("AG2015", "GENERAL", "Auto_Update", "0") = 1 Then
                chkAutoUpdate.CheckState = CheckState.Checked

            Else
                chkAutoUpdate.CheckState = CheckState.Unchecked
            End If
            If gf_GetRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "0") = 1 Then
                chkAutoUpdateLoc.CheckState = CheckState.Checked

            Else
                chkAutoUpdateLoc.CheckState = CheckState.Unchecked
            End If
            txtAutoUpdatefolder.Text = gf_GetRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", "")
            gs_AutoUpdateFolder = txtAutoUpdatefolder.Text
            ' The tab is looked up by its key, so a renamed tab key throws and ends the load
            ' through the Catch.
            Me.TabMain.SelectedTab = Me.TabMain.Tabs("Time Card Monitoring")
            Application.DoEvents()
            ' The timer is held off during setup; the Finally turns it back on whether or not
            ' setup succeeded.
            tmrTC.Enabled = False
            ' OLE Automation dates count in days, so subtracting 10 sets the last query time ten
            ' days back.
            Me.fv_lastQueryTime = Date.FromOADate(Now.ToOADate() - 10)
            Application.DoEvents()
            ' "01/01/1900" is the fallback used whenever no usable last-run date exists.
            gs_LastTmrProcCall = gf_GetRegSetting("LastTmrProcCall", "01/01/1900")

            Me.lblRegister.Enabled = True
            gi_EvalCopy = False
            If gf_CheckLicensing(cnGlobal, gs_CoName, My.Resources.ProductCode, My.Resources.ProductName, My.Resources.ProductAppendCode) = -1 Then

            End If

            Try
                ' DateValue parses with the current culture and throws on a string it cannot read,
                ' which sends control to the fallback parse.
                Dim v_LastTimerValue As Date = DateValue(gs_LastTmrProcCall)
                Dim lDay As Integer = v_LastTimerValue.Day
                ' Only the day-of-month numbers are compared; when the stored day is on or after
                ' today's day, the value is cleared and then replaced by the fallback below.
                If lDay >= DateValue(Now).Day Then
                    gs_LastTmrProcCall = ""

                End If
            Catch ex As Exception
                Try
                    Dim sSplit() As String
                    ' The fallback reads the string as month/day/year split on "/", builds the
                    ' date with DateSerial and re-formats it as a short date in the current
                    ' culture.
                    sSplit = gs_LastTmrProcCall.Split("/")
                    Dim dResult As Date
                    Dim dFinal As Date
                    Dim lMonthNo As Integer
                    Dim lDayNo As Integer
                    Dim lYearNo As Integer

                    lMonthNo = Integer.Parse(sSplit(0))
                    lDayNo = Integer.Parse(sSplit(1))
                    lYearNo = Integer.Parse(sSplit(2))


                    dResult = DateSerial(lYearNo, lMonthNo, lDayNo)

                    dFinal = dResult.ToShortDateString

                    gs_LastTmrProcCall = FormatDateTime(dFinal, DateFormat.ShortDate)

                Catch exp As Exception
                    ' Fewer than three parts, or parts that are not numbers, end up here with the
                    ' fixed fallback.
                    gs_LastTmrProcCall = "01/01/1900"
                End Try

            End Try
            ' Catches the cleared value set above.
            If gs_LastTmrProcCall.Trim() = "" Then
                gs_LastTmrProcCall = "01/01/1900"
            End If
            Me.Visible = True

            Application.DoEvents()
            ' Holds expense-monitor messages; it has the same string columns as the two tables
            ' below plus a Boolean CC column.
            ExpMonitor_Msg = New DataTable("ExpMonitor")
            ExpMonitor_Msg.Columns.Add("EmpLName", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("EmpFName", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("Status", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("EmployeeID", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("Frequency", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("EmpEmail", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("IsSub", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("MgrEmail", Type.GetType("System.String"))
            ExpMonitor_Msg.Columns.Add("CC", Type.GetType("System.Boolean"))


            ' The daily and weekly tables share the same name and schema, so rows can be handled
            ' the same way for either frequency.
            Daily_AgentMsg = New DataTable("f_AgentMsg")
            Daily_AgentMsg.Columns.Add("EmpLName", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmpFName", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("Status", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmployeeID", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("Frequency", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmpEmail", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("IsSub", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("MgrEmail", Type.GetType("System.String"))


            Weekly_AgentMsg = New DataTable("f_AgentMsg")
            Weekly_AgentMsg.Columns.Add("EmpLName", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmpFName", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("Status", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmployeeID", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("Frequency", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmpEmail", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("IsSub", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("MgrEmail", Type.GetType("System.String"))



            ' Holds the employees who act as agent users, with their names and the IsSub flag.
            gtb_AgentUser = New DataTable("f_AgentUser")
            gtb_AgentUser.Columns.Add("EmployeeID", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("AgentUser", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("EmpLName", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("EmpFName", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("IsSub", Type.GetType("System.String"))
            '********Defect Record 029 Enhanced Alert tab_Start********
            Call fs_populatecombo()
            '********Defect Record 029 Enhanced Alert tab_End********
            Call fp_AgentDisplay(cmbEmp.Text.Trim)

            Me.Refresh()
            Me.Show()
            If CultureInfo.CurrentCulture.Name = "fi-FI" Then
                chkDaySun.Text = "Sunnuntai"
                chkDayMon.Text = "Maanantai"
                chkDayTue.Text = "Tiistai"
                chkDayWed.Text = "Keskiviikko"
                chkDayThur.Text = "Torstai"
                chkDayFri.Text = "Perjantai"
                chkDaySat.Text = "Lauantai"
            End If
            ' The dialog shown is the default frmLogin instance.
            Dim login = New frmLogin
            frmLogin.ShowDialog()
            ' The checkbox label uses the first entry of the custom vendor/customer labels, made
            ' plural with "s".
            chkShowVendor.Text = "Show " & gs_Vendor_CusLabels(0) & "s"


            ' Looks for the service by display name; tmpService stays Nothing when no service has
            ' that name.
            For Each element As System.ServiceProcess.ServiceController In System.ServiceProcess.ServiceController.GetServices
                If element.DisplayName = "Agent 2015" Then
                    tmpService = New ServiceProcess.ServiceController
                    tmpService = element
                    Exit For
                End If

            Next

            If Not IsNothing(tmpService) Then
                'Stopping any service startup as soon as application loaded
                If tmpService.Status = ServiceProcess.ServiceControllerStatus.Running Then
                    tmpService.Stop()
                End If
                Try
                    Dim sSplit() As String
                    Dim d3 As DateTime
                    Dim sValue As String
                    ' The service saves its last timer value as year?month?day?hour?minute?second,
                    ' which is split into the six DateTime arguments in that order.
                    sValue = gf_GetRegSetting("LastServiceTimerValue", "")
                    ' Values without "?" are ignored, so fv_lastQueryTime keeps the ten-days-back
                    ' value set earlier.
                    If Not sValue = "" And sValue.Contains("?") Then
                        sSplit = sValue.Split("?")
                        d3 = New DateTime(sSplit(0), sSplit(1), sSplit(2), sSplit(3), sSplit(4), sSplit(5))
                        fv_lastQueryTime = d3
                    End If

                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            ' Both branches pass the exception to gp_ExceptionHandler the same way.
            If ex.Message = "Could not find file '" & gs_AgentDir & "'." Then
                Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
            Else
                Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)

            End If
        Finally
            Cursor.Current = Cursors.Default
            ' Re-enabling here lets timer processing start only after setup has finished or
            ' failed.
            tmrTC.Enabled = True
            '**************StartUsageTracking ************
            If Not objBQInstrumentGlobal Is Nothing Then
                objBQInstrumentGlobal.StartUsageTrack(Me.Name)
            End If


        End Try
    End Sub
    ''' <summary>
    ''' Asks once per form instance: the Tag goes from empty, which is how Nothing concatenated with
    ''' "" compares, to "Shown", and closing goes ahead whatever the answer.
    ''' </summary>
    Private Sub frmAgent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Tag + "" = "" And CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked Then
            CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Tag = "Shown"
            If MessageBox.Show("All Scheduled Reports have been turned off. Do you want to turn them on?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                ' Answering Yes unchecks the toolbar state button, which turns scheduled reports
                ' back on.
                CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = False
            End If

        End If
    End Sub
    ''' <summary>
    ''' Runs before the Shown handler and reads only registry and UI settings; it does not touch the
    ''' database.
    ''' </summary>
    Public Sub frmAgent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The off switch is saved as the text "true" and compared case-insensitively.
            If gf_GetRegSetting("ScheduledReportsOff", "false").ToLower = "true" Then
                CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = True
            End If
            TB.Toolbars(1).Settings.CaptionPlacement = Infragistics.Win.TextPlacement.Left
            ' The toolbar is processed after the scheduled-reports button state is set.
            Call gp_ProcessTB(TB)
            Me.BackColor = gc_formColor
            Me.Text = My.Resources.ApplicationName + "     Version-     " + Application.ProductVersion
            Call gp_SetTabs(TabMain)
            CustomLabels()
            ' The saved position is restored only when the stored State is not "2"; missing Top or
            ' Left values fall back to the current position.
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") <> "2" Then
                Me.Top = CInt(gf_GetRegSetting("AG2015", Me.Name, "Top", Me.Top))
                Me.Left = CInt(gf_GetRegSetting("AG2015", Me.Name, "Left", Me.Left))
                Application.DoEvents()

            End If
            ' Minutes default to 60 when nothing has been saved.
            txtNotifyMinutes.Text = gf_GetRegSetting("NotifyMinutes", "60")

            If gf_GetRegSetting("SendAutoEmail", "0") = "1" Then
                chkSendAutoEmail.CheckState = CheckState.Checked
            Else
                chkSendAutoEmail.CheckState = CheckState.Unchecked
            End If
            'GRW-138 [AlertNotification]
            If gf_GetRegSetting("SendAutoEmailEL", "0") = "1" Then
                chksendAutoEmailEL.CheckState = CheckState.Checked
            Else
                chksendAutoEmailEL.CheckState = CheckState.Unchecked
            End If
            'GRW-138 [AlertNotification]

            'BQ-763 Batch email sending count registry read
            Dim sMaxT As String = gf_GetRegSetting("MAXTCEMAILS", "5")
            ' Both batch email limits default to 5 per send.
            txtTCMaxEmail.Text = sMaxT
            sMaxT = gf_GetRegSetting("MAXELEMAILS", "5")
            txtELMaxEmail.Text = sMaxT
            'BQ-763 Batch email sending count registry read
            Dim CC As String = gf_GetRegSetting("CCManager", "")
            If CC = "1" Then
                chkCC.CheckState = CheckState.Checked
            Else
                chkCC.CheckState = CheckState.Unchecked
            End If
            'GRW-138 [AlertNotification]
            Dim ccEL As String = gf_GetRegSetting("CCManagerEL", "")
            If ccEL = "1" Then
                ChkCCEL.CheckState = CheckState.Checked
            Else
                ChkCCEL.CheckState = CheckState.Unchecked
            End If
            'GRW-138 [AlertNotification]

            'RunAt setting settup at registry.va file.
            If gf_GetRegSetting("RunAt", "0") = "1" Then
                chkRun.CheckState = CheckState.Checked
                gb_RunAt = True
            Else
                chkRun.CheckState = CheckState.Unchecked
                gb_RunAt = False
            End If
            ''RunAlerts setting settup at registry.va file.
            If gf_GetRegSetting("RunAlertsAt", "0") = "1" Then
                chkRunAlerts.CheckState = CheckState.Checked
            Else
                chkRunAlerts.CheckState = CheckState.Unchecked
            End If

            If gf_GetRegSetting("AppendTimeStampToReports", "0") = "1" Then
                chkAppendTStamp.CheckState = CheckState.Checked
            Else
                chkAppendTStamp.CheckState = CheckState.Unchecked
            End If

            Dim runAtTime As String
            Dim runAlertsAtTime As String

            ' The default time strings match each culture's time format: 24-hour for Finnish, "AM"
            ' for US English and an unpadded hour for other cultures.
            If CultureInfo.CurrentCulture.Name = "fi-FI" Then
                runAtTime = gf_GetRegSetting("RunAtTime", "09:00")
                runAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "09:00")
            Else
                If CultureInfo.CurrentCulture.Name = "en-US" Then
                    runAtTime = gf_GetRegSetting("RunAtTime", "09:00 AM")
                    runAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "09:00 AM")
                Else
                    runAtTime = gf_GetRegSetting("RunAtTime", "9:00")
                    runAlertsAtTime = gf_GetRegSetting("RunAlertsAtTime", "9:00")
                End If
            End If
            ' A stored time that the current culture cannot parse throws here, and the Catch
            ' reports it and ends the load, leaving later controls at their designer values.
            dtpRunAt.Value = CDate(CStr(Now.Date) & " " & runAtTime)
            ' The alerts time is joined with today's date the same way as the report time.
            dtpRunAlertsAt.Value = CDate(CStr(Now.Date) & " " & runAlertsAtTime)

            'Pause setting settup at registry.va file.
            If gf_GetRegSetting("PauseAlertTimer", "1") = "1" Then
                chkTimer.CheckState = CheckState.Checked
            Else
                chkTimer.CheckState = CheckState.Unchecked
            End If
            ' A stored "0" or a missing PauseTime both give the 5-minute default.
            If gf_GetRegSetting("PauseTime", "0") <> "0" Then
                txtIdleMins.Text = gf_GetRegSetting("PauseTime", "5")
            Else
                txtIdleMins.Text = "5"
            End If
            ' Starts the monitor display at zero.
            Lblmonitor.Text = "00:00"
            dateto.Value = Now.Date
            datefrom.Value = Now.Date

            ' Supplies the four schedule frequencies shown in the frequency combo.
            Dim alFreqList As New ArrayList
            alFreqList.Add("Daily")
            alFreqList.Add("Weekly")
            alFreqList.Add("Bi-Weekly")
            alFreqList.Add("Monthly")
            cmbFreq.DataSource = alFreqList

            ' The agent database path comes from the default user's registry hive and falls back
            ' to gs_AgentDir when empty.
            txt_AgentDB.Text = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
            If txt_AgentDB.Text = "" Then
                txt_AgentDB.Text = gs_AgentDir
            End If

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

End Class
