' Backs the settings screen of the main form and the routing of its toolbar and menu commands.
' Most option controls write their value to the registry as soon as they change, and the close
' handler writes every setting again. Email mode, the auto-update folder and similar choices are
' also kept in module-level globals that other code reads, such as gs_EmailUsing, which
' fp_SendAlterts checks. Before the alert component can show its screen or send alerts, its shared
' properties must all be set, so each caller fills in the full set first. TB_ToolClick maps each
' tool key to a helper routine.
#Region "Option Statements"
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.Win32
#End Region

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared Leave handler for all seven daily-hours boxes. An empty box becomes "0". A value
    ''' above 24 (for example "30") triggers a warning and is replaced with "24". Text that
    ''' Double.Parse rejects (for example "abc") is caught and reset to "0". Parsing follows the
    ''' current culture, so the decimal separator depends on regional settings. Only the upper bound
    ''' is checked, so a value such as "-3" is left as typed.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Leave, txtMonHrs.Leave, txtTueHrs.Leave, _
        txtWedHrs.Leave, txtThuHrs.Leave, txtFriHrs.Leave, txtSatHrs.Leave
        'Script should be added to all leave events of Employee hours fields
        Dim Text As TextBox
        Text = CType(sender, TextBox)

        If Text.Text = "" Then Text.Text = CStr(0)
        Try
            If Double.Parse(Text.Text) > 24.0 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Text.Text = CStr(24)
            End If
        Catch ex As Exception
            Text.Text = CStr(0)
        End Try
    End Sub
    ''' <summary>
    ''' Shared Enter handler for the same seven boxes. It sets the selection length to the whole
    ''' text length, measured from the current selection start.
    ''' </summary>
    Private Sub txtSunHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Enter, txtMonHrs.Enter, txtTueHrs.Enter, _
        txtWedHrs.Enter, txtThuHrs.Enter, txtFriHrs.Enter, txtSatHrs.Enter
        Dim Text As TextBox
        Text = CType(sender, TextBox)
        Text.SelectionLength = Text.Text.Length
    End Sub
    ''' <summary>
    ''' Applies a chosen folder three ways: to the textbox, to the global gs_AutoUpdateFolder, and
    ''' to the registry value UPDATE_FOLDER. Cancelling the dialog changes none of them. The close
    ''' handler saves the textbox value again.
    ''' </summary>
    Private Sub cmdAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoUpdate.Click
        Try
            Dim lfBrowse As New FolderBrowserDialog
            If lfBrowse.ShowDialog() = DialogResult.OK Then
                txtAutoUpdatefolder.Text = lfBrowse.SelectedPath
                gs_AutoUpdateFolder = txtAutoUpdatefolder.Text
                regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Running at startup and running as a service are mutually exclusive. If both are checked, the
    ''' message is shown and startup is unchecked. That unchecking raises this handler again, and
    ''' the second pass takes the Else branch, which writes an empty value under the Run key.
    ''' </summary>
    Private Sub chkStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartup.CheckedChanged
        If chkService.CheckState = CheckState.Checked And chkStartup.CheckState = CheckState.Checked Then
            MessageBox.Show("You cannot run BillQuick Agent and BillQuick Agent service simultaneously." & vbCrLf & "In order to run BillQuick Agent on startup, uncheck the ""Run Agent as Service"" option first.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkStartup.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        If chkStartup.CheckState = CheckState.Checked Then
            ' The Run entry is named by the product code resource and points to the executable
            ' name inside AppPath. Unchecking writes an empty string instead of the path.
            gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode, AppPath & "\" & My.Resources.CompactProductCode)
        Else
            gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode, "")
        End If
    End Sub
    Private Sub chkSkipWarning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkipWarning.CheckedChanged
        ' CStr of a CheckState stores its numeric value: "1" for checked, "0" for unchecked, "2"
        ' for indeterminate.
        regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "SkipWarning", CStr(chkSkipWarning.CheckState))
    End Sub
    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        ' Stored as "1" or "0". The close handler writes the same key again from the checkbox.
        If chkAutoUpdate.Checked Then
            regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "Auto_Update", "1")
        Else
            regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "Auto_Update", "0")
        End If
    End Sub
    Private Sub chkAutoUpdateLoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdateLoc.CheckedChanged
        ' Same "1"/"0" pattern as Auto_Update, under the key chkAutoUpdateLoc.
        If chkAutoUpdateLoc.Checked Then
            regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "1")
        Else
            regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "0")
        End If
    End Sub
    Private Sub cmdSMTPSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMTPSettings.Click
        ' The email settings dialog is modal. Close in Finally runs once ShowDialog returns,
        ' whether or not it threw.
        Dim frmEmailSet As New frmEmailSettings
        Try
            frmEmailSet.ShowDialog()
        Catch ex As Exception
        Finally
            frmEmailSet.Close()
        End Try
    End Sub
    Private Sub optUseSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseSMTP.Click
        ' The email transport choice goes to the registry and to gs_EmailUsing, which
        ' fp_SendAlterts reads. SMTP settings can only be edited while SMTP is selected.
        If optUseSMTP.Checked Then
            regDeclarations.gp_WritetoReg("EmailUsing", "SMTP")
            GenDeclerations.gs_EmailUsing = "SMTP"
            cmdSMTPSettings.Enabled = True
        End If
    End Sub
    Private Sub optUseMAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseMAPI.Click
        ' Any value other than "MAPI" makes fp_SendAlterts use SMTP, so this is the only choice
        ' that switches SMTP off.
        If optUseMAPI.Checked Then
            regDeclarations.gp_WritetoReg("EmailUsing", "MAPI")
            GenDeclerations.gs_EmailUsing = "MAPI"
            cmdSMTPSettings.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Opens the alert configuration screen. The alert database is expected as AlertDB.mdb inside
    ''' AppPath. If the file is missing, the user may pick one, and that file is moved, not copied,
    ''' into AppPath. Declining either the prompt or the file dialog ends the method without opening
    ''' anything.
    ''' </summary>
    Private Sub cmdAlertUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim lfilePath As String = regDeclarations.AppPath & "\AlertDB.mdb"
            If Not IO.File.Exists(lfilePath) Then
                If MessageBox.Show("The Alert Database could not be located." & vbCrLf & "Please select the AlertDB for Agent Alert to function.", "BillQuick Agent Alert", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                    Dim lsImportPath As String
                    lsImportPath = Trim(gf_OpenFile(2, "", "Open the BillQuick Agent Alert Database"))
                    If lsImportPath <> "" Then
                        IO.File.Move(lsImportPath, regDeclarations.AppPath & "\AlertDB.mdb")
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' These properties are shared members of the alert class, not instance members. Values
            ' set here remain for later calls, including fp_SendAlterts, which is why every
            ' property is assigned again before use. SMTP details are blanked because this path
            ' only shows the UI.
            Dim lclsAlert As New AgentAlertDll2015.clsBQAlert
            AgentAlertDll2015.clsBQAlert.pDataProvider = GenDeclerations.gs_DataProvider
            AgentAlertDll2015.clsBQAlert.pConnectString = GenDeclerations.gs_ConnectString
            AgentAlertDll2015.clsBQAlert.pSMTPServer = ""
            AgentAlertDll2015.clsBQAlert.pSMTPNeedsLogin = False
            AgentAlertDll2015.clsBQAlert.pSMTPUserID = ""
            AgentAlertDll2015.clsBQAlert.pSMTPPassword = ""
            ' Each custom label takes element 0 of its global label array, so those arrays must
            ' already be filled.
            AgentAlertDll2015.clsBQAlert.ProjectCustomLabel = gs_Project_CusLabels(0)
            AgentAlertDll2015.clsBQAlert.EmployeeCustomLabel = gs_Employee_CusLabels(0)
            AgentAlertDll2015.clsBQAlert.ClientCustomLabel = gs_Client_CusLabels(0)
            AgentAlertDll2015.clsBQAlert.ActivityCustomLabel = gs_ActivityCode_CusLabels(0)
            AgentAlertDll2015.clsBQAlert.ExpenseCustomLabel = gs_ExpenseCode_CusLabels(0)
            Dim lsEmailAdd As String
            ' The sender address is read from the frmEmailSettings section of the AG2015 settings.
            lsEmailAdd = regDeclarations.gf_GetRegSetting("AG2015", "frmEmailSettings", "EmailFrom", "")
            AgentAlertDll2015.clsBQAlert.pSMTPFromEmailAddress = lsEmailAdd
            AgentAlertDll2015.clsBQAlert.pHelpFilePath = gsHelpFilePath
            ' Jet OLE DB connection to the same local file that was checked or moved above.
            AgentAlertDll2015.clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lfilePath & ";Jet OLEDB:Database Password='<ALERT_DB_PASSWORD>'"
            lclsAlert.ShowUI()
            lclsAlert = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub


    ''' <summary>
    ''' Sends scheduled alerts. The window title and tray tooltip are set to a busy message, and
    ''' DoEvents lets them repaint before the blocking work starts. If AlertDB.mdb is absent from
    ''' AppPath, nothing is sent and no message is shown. Errors go to gp_ExceptionHandler.
    ''' </summary>
    Private Sub fp_SendAlterts()
        Try
            Me.Text = "BillQuick Agent is checking for scheduled Alerts(busy)"
            Me.NotifyIcon1.Text = "BillQuick Agent is checking for scheduled Alerts(busy)"
            System.Windows.Forms.Application.DoEvents()
            Dim lfilePath As String = regDeclarations.AppPath & "\AlertDB.mdb"
            If System.IO.File.Exists(lfilePath) Then
                Dim lclsAlert As New AgentAlertDll2015.clsBQAlert
                ' Only the exact string "MAPI" selects MAPI. An empty or unknown value falls
                ' through to SMTP.
                If GenDeclerations.gs_EmailUsing = "MAPI" Then
                    AgentAlertDll2015.clsBQAlert.pUseForEmail = "MAPI"
                    AgentAlertDll2015.clsBQAlert.pSMTPServer = ""
                    AgentAlertDll2015.clsBQAlert.pSMTPFromEmailAddress = ""
                Else
                    AgentAlertDll2015.clsBQAlert.pUseForEmail = "SMTP"
                    ' Uses the two-argument gf_GetRegSetting overload. Both branches produce the
                    ' value that was read: a non-empty server name is passed on, and an empty one
                    ' stays empty.
                    Dim stmp As String = regDeclarations.gf_GetRegSetting("SMTPServer", "")
                    If stmp <> "" Then
                        AgentAlertDll2015.clsBQAlert.pSMTPServer = stmp
                    Else
                        AgentAlertDll2015.clsBQAlert.pSMTPServer = ""
                    End If
                    stmp = regDeclarations.gf_GetRegSetting("EmailFrom", "")
                    If stmp <> "" Then
                        AgentAlertDll2015.clsBQAlert.pSMTPFromEmailAddress = stmp
                    Else
                        AgentAlertDll2015.clsBQAlert.pSMTPFromEmailAddress = ""
                    End If
                End If
                ' Login is switched off and credentials are cleared on every run, whichever
                ' transport is used.
                AgentAlertDll2015.clsBQAlert.pSMTPNeedsLogin = False
                AgentAlertDll2015.clsBQAlert.pSMTPUserID = ""
                AgentAlertDll2015.clsBQAlert.pSMTPPassword = ""
                AgentAlertDll2015.clsBQAlert.pDataProvider = GenDeclerations.gs_DataProvider
                AgentAlertDll2015.clsBQAlert.pConnectString = GenDeclerations.gs_ConnectString
                AgentAlertDll2015.clsBQAlert.ProjectCustomLabel = gs_Project_CusLabels(0)
                AgentAlertDll2015.clsBQAlert.EmployeeCustomLabel = gs_Employee_CusLabels(0)
                AgentAlertDll2015.clsBQAlert.ClientCustomLabel = gs_Client_CusLabels(0)
                AgentAlertDll2015.clsBQAlert.ActivityCustomLabel = gs_ActivityCode_CusLabels(0)
                AgentAlertDll2015.clsBQAlert.ExpenseCustomLabel = gs_ExpenseCode_CusLabels(0)
                AgentAlertDll2015.clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lfilePath & ";Jet OLEDB:Database Password='<ALERT_DB_PASSWORD>'"
                ' SendAlerts is called with an empty string, after every shared property above has
                ' been assigned.
                lclsAlert.SendAlerts("")
                lclsAlert = Nothing
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub
    ''' <summary>
    ''' Disables four toolbar tools, looked up by key. The keys must match tools defined on TB.
    ''' </summary>
    Private Function fp_DisableButtons()
        TB.Tools.Item("kSave").SharedProps.Enabled = False
        TB.Tools.Item("kSaveAs").SharedProps.Enabled = False
        TB.Tools.Item("kRefresh").SharedProps.Enabled = False
        TB.Tools.Item("kDelete").SharedProps.Enabled = False

    End Function

    ''' <summary>
    ''' Dispatches on the tool key. Menu items and toolbar buttons often share a helper; for
    ''' example, mnuRunAlerts and kRunAlerts both call fp_RunAlerts. Keys not listed here do
    ''' nothing.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick

        Select Case e.Tool.Key

            Case "kScheduledReportsOff"
                ' Stores the checked state of the state button under ScheduledReportsOff.
                gp_WritetoReg("ScheduledReportsOff", CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked)
            Case "kSettings"
                ' Here the tab is selected before gp_SetTabs runs. The other tab entries below
                ' call gp_SetTabs first.
                TabMain.SelectedTab = TabMain.Tabs("Settings")
                gp_SetTabs(TabMain)
            Case "mnuSelectBQStandard"
                fp_OpenAccessFile()
            Case "mnuBQSQL"
                fp_OpenSQL()
            Case "mnuLicUsr"
                fp_CheckIsValidSupervisor()
            Case "mnuLogin"
                Dim loForm As New frmLogin
                ' The flag is True only while the modal login dialog is open, so code running
                ' during that dialog can tell it was opened from this menu.
                gb_ClickedFromLoginMenu = True
                frmLogin.ShowDialog()
                gb_ClickedFromLoginMenu = False
            Case "mnuStartupWizard"
                fp_WizardClick()
            Case "mnuRegistration"
                lblRegister_Click(sender, e)
            Case "mnuSendTE"
                gp_SetTabs(TabMain)
                TabMain.SelectedTab = TabMain.Tabs("Time Card Monitoring")
            Case "mnuEmployeeHrs"
                gp_SetTabs(TabMain)
                TabMain.SelectedTab = TabMain.Tabs("Employee Hours")
            Case "mnuAlert"
                fp_Alerts()
            Case "mnuApplicationInfo"
                gp_SetTabs(TabMain)
                TabMain.SelectedTab = TabMain.Tabs("Application Info")
            Case "mnuRunAlerts"
                fp_RunAlerts()
            Case "mnuTENotify"
                fp_TimeCardNotify()
            Case "mnuAbout"
                fp_ShowInfo()
            Case "mnuHelpIndex"
                Try
                    gp_ShowHelp(1, Me)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
                End Try
            Case "mnuExit"
                fp_Close()
            ' Modify and set-scheduling both open reports with False. Only mnuVShReports passes
            ' True.
            Case "mnuMdfSchRpts", "mnuSetRptScheduling"
                fp_Reports(False)
            Case "mnuVShReports"
                fp_Reports(True)
            Case "mnuCheckUpdates"
                gp_GetUpdates(False)
            Case "kHelp"
                gp_ShowHelp(1, Me)
            Case "kWizard"
                fp_WizardClick()
            Case "kTCNotify"
                fp_TimeCardNotify()
            Case "kRunAlerts"
                fp_RunAlerts()
            Case "kAlerts"
                fp_Alerts()
            Case "kReports"
                fp_Reports(False)
            Case "kExit"
                fp_Close()
            Case "kSave"
                ' Saving runs only when ff_CheckData returns True.
                If ff_CheckData() = False Then
                    Exit Sub
                End If
                fp_UpdateData()
            Case "kSaveAs"
                fp_SaveSettings()
            Case "kRefresh"
                fp_Refresh()
            Case "kDelete"
                Dim lfrmDelete As New frmDelete
                lfrmDelete.ShowDialog()
            Case "kAbout"
                fp_ShowInfo()
        End Select
    End Sub
    ''' <summary>
    ''' Persists state on close. Window bounds are saved only when the window is visible and not
    ''' minimized; otherwise only State "2" is written and the last saved bounds stay. Every option
    ''' is then written again, child forms and open connections are closed, and usage tracking is
    ''' ended last.
    ''' </summary>
    Private Sub frmAgent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Try
                If chkhide = True Or Me.WindowState = FormWindowState.Minimized Then
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "State", "2")
                Else
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Top", Me.Top)
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Height", Me.Height)
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Width", Me.Width)
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Left", Me.Left)
                    regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "State", "0")
                End If
                ' Re-applies the Run key from the checkbox's final state. This does not depend on
                ' the CheckedChanged writes having run.
                If chkStartup.CheckState = CheckState.Checked Then
                    gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode, AppPath & "\" & My.Resources.CompactProductCode)
                Else
                    gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode, "")
                End If
                ' SMTP is written both to the AG2015 GENERAL section and through gp_WritetoReg.
                ' MAPI is written only through gp_WritetoReg.
                If optUseMAPI.Checked Then
                    gp_WritetoReg("EmailUsing", "MAPI")
                Else
                    gf_SaveRegSetting("AG2015", "GENERAL", "EmailUsing", "SMTP")
                    gp_WritetoReg("EmailUsing", "SMTP")
                End If
                regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "SkipWarning", CStr(chkSkipWarning.CheckState))
                gp_WritetoReg("NotifyMinutes", txtNotifyMinutes.Text)
                regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "Auto_Update", CStr(chkAutoUpdate.CheckState))
                gp_WritetoReg("SendAutoEmail", CStr(chkSendAutoEmail.CheckState))
                gp_WritetoReg("SendAutoEmailEL", CStr(chksendAutoEmailEL.CheckState))
                gp_WritetoReg("CCManager", CStr(chkCC.CheckState))
                gp_WritetoReg("CCManagerEL", CStr(ChkCCEL.CheckState))
                gp_WritetoReg("RunAt", CStr(chkRun.CheckState))
                gp_WritetoReg("RunAlertsAt", CStr(chkRunAlerts.CheckState))
                ' Hour and minute are not zero-padded, so 09:05 is stored as "9:5".
                Dim lsTime As String = CStr(dtpRunAt.Value.Hour) & ":" & CStr(dtpRunAt.Value.Minute)
                gp_WritetoReg("RunAtTime", lsTime)
                lsTime = CStr(dtpRunAlertsAt.Value.Hour) & ":" & CStr(dtpRunAlertsAt.Value.Minute)
                gp_WritetoReg("RunAlertsAtTime", lsTime)
                gp_WritetoReg("PauseAlertTimer", CStr(chkTimer.CheckState))
                gp_WritetoReg("PauseTime", txtIdleMins.Text)
                ' Records the current culture name, for example "en-US", next to the saved values.
                gp_WritetoReg("RegionName", System.Globalization.CultureInfo.CurrentCulture.Name)
                gp_WritetoReg("AppendTimeStampToReports", CStr(chkAppendTStamp.CheckState))
                If chkAutoUpdate.Checked Then
                    regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "Auto_Update", "1")
                Else
                    regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "Auto_Update", "0")

                End If

                If chkAutoUpdateLoc.Checked Then
                    regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "1")
                Else
                    regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "0")

                End If

                regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)

                'Agent Service
                If gb_AgentMsgLoad Then
                    frmAgentMsg.DefInstance.Close()
                    frmAgentMsg.DefInstance = Nothing
                End If
                If gb_FrmReports Then
                    frmReports.DefInstance.Close()
                    frmReports.DefInstance = Nothing
                End If
                ' A connection is closed and released only when it is open. A closed but
                ' non-Nothing connection is left as is.
                If Not ConAG Is Nothing Then
                    If ConAG.State = ConnectionState.Open Then
                        ConAG.Close()
                        ConAG = Nothing
                    End If
                End If
                If Not cnGlobal Is Nothing Then
                    If cnGlobal.State = ConnectionState.Open Then
                        cnGlobal.Close()
                        cnGlobal = Nothing
                    End If
                End If
            Catch ex As Exception
                End
            End Try
        Finally
        End Try
        ' Runs outside the outer Try, after all settings have been saved and the connections
        ' closed.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If
    End Sub
End Class
