Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ' Column-name parts of the seven working days, Sunday first, in the order of the day boxes
    ' below: wdSunday/HrsOnSun ... wdSaturday/HrsOnSat.
    Private Shared ReadOnly fs_DayNames() As String = {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"}

    Private Function ff_DayChecks() As CheckBox()
        Return New CheckBox() {chkDaySun, chkDayMon, chkDayTue, chkDayWed, chkDayThur, chkDayFri, chkDaySat}
    End Function

    Private Function ff_DayHours() As TextBox()
        Return New TextBox() {txtSunHrs, txtMonHrs, txtTueHrs, txtWedHrs, txtThuHrs, txtFriHrs, txtSatHrs}
    End Function

    ''' <summary>
    ''' A flag column is set when it holds a non-zero number or True.
    ''' </summary>
    Private Function ff_IsSet(ByVal pv_Value As Object) As Boolean
        Return Not IsDBNull(pv_Value) AndAlso IsNumeric(pv_Value) AndAlso CDbl(pv_Value) <> 0
    End Function

    ''' <summary>
    ''' Shows the time-card rules (Agent) and expense-log rules (ExpenseMonitor) saved for one
    ''' employee. The defaults are shown first, so an employee without a saved row shows them.
    ''' </summary>
    Friend Sub fp_AgentDisplay(ByVal ps_EmpID As String)
        Dim lcmd As OleDbCommand = Nothing
        Dim ldr As OleDbDataReader = Nothing
        Dim li As Integer
        Try
            fp_SetDefaultSettings()
            ps_EmpID = Trim(ps_EmpID)
            If ps_EmpID = "" Then Exit Sub
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()

            lcmd = New OleDbCommand("SELECT * FROM Agent WHERE EmployeeID=?", ConAG)
            lcmd.Parameters.AddWithValue("@EmployeeID", ps_EmpID)
            ldr = lcmd.ExecuteReader()
            If ldr.Read() Then
                chkEmpID.Checked = ff_IsSet(ldr("chkEmployee"))
                ' A null RequiresSubmission counts as required, as in the time-card check.
                chkRequiresSubmission.Checked = IsDBNull(ldr("RequiresSubmission")) OrElse ff_IsSet(ldr("RequiresSubmission"))
                Select Case ldr("Frequency") & ""
                    Case "1"
                        chkDaily.Checked = True
                        chkWeekly.Checked = False
                    Case "2"
                        chkDaily.Checked = False
                        chkWeekly.Checked = True
                    Case "3"
                        chkDaily.Checked = True
                        chkWeekly.Checked = True
                End Select
                txtDailyGrace.Text = ldr("DailyGrace") & ""
                txtWeeklyGrace.Text = ldr("WeeklyGrace") & ""
                For li = 0 To 6
                    ff_DayChecks()(li).Checked = ff_IsSet(ldr("wd" & fs_DayNames(li)))
                    ff_DayHours()(li).Text = ldr("HrsOn" & fs_DayNames(li).Substring(0, 3)) & ""
                Next
            End If
            ldr.Close()

            lcmd.CommandText = "SELECT * FROM ExpenseMonitor WHERE EmployeeID=?"
            ldr = lcmd.ExecuteReader()
            If ldr.Read() Then
                chkEnblExpMonitoring.Checked = ff_IsSet(ldr("chkEmployee"))
                cmbFreq.Value = ldr("MonitorFrequency") & ""
                If IsNumeric(ldr("MinimumAmt")) Then txtminAmt.Text = FormatCurrency(CDbl(ldr("MinimumAmt")), 2)
                txtExpGraceHrs.Text = ldr("Gracetime") & ""
                chkIncludeRemb.Checked = ff_IsSet(ldr("IncludeRemb"))
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, My.Resources.ApplicationName, True)
        Finally
            If ldr IsNot Nothing AndAlso Not ldr.IsClosed Then ldr.Close()
            If lcmd IsNot Nothing Then lcmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks the rules on screen before kSave writes them. Shows what is wrong, puts the focus
    ''' there and returns False; returns True when they can be saved.
    ''' </summary>
    Friend Function ff_CheckData() As Boolean
        Dim ls_Msg As String = ""
        Dim lo_Ctl As Control = Nothing
        Dim li As Integer
        Dim lb_Day As Boolean = False
        Dim lb_Hours As Boolean = True

        For li = 0 To 6
            If ff_DayChecks()(li).Checked Then lb_Day = True
            If Not IsNumeric(ff_DayHours()(li).Text) Then lb_Hours = False
        Next
        If Trim(cmbEmp.Text) = "" Then
            ls_Msg = "Please select the " & gs_Employee_CusLabels(0) & " whose settings you want to save."
            lo_Ctl = cmbEmp
        ElseIf chkDaily.Checked = False And chkWeekly.Checked = False Then
            ls_Msg = "You have not selected a frequency for Time Card Check!"
            lo_Ctl = chkWeekly
        ElseIf Not lb_Day Then
            ls_Msg = "Please select days for Time Card Check!"
            lo_Ctl = chkDayMon
        ElseIf Not IsNumeric(txtDailyGrace.Text) Then
            ls_Msg = "Please enter the daily grace hours."
            lo_Ctl = txtDailyGrace
        ElseIf Not IsNumeric(txtWeeklyGrace.Text) Then
            ls_Msg = "Please enter the weekly grace hours."
            lo_Ctl = txtWeeklyGrace
        ElseIf Not lb_Hours Then
            ls_Msg = "Please enter the hours for each day."
            lo_Ctl = txtMonHrs
        ElseIf chkEnblExpMonitoring.Checked And Trim(cmbFreq.Text) = "" Then
            ls_Msg = "Please select the frequency for " & gs_ExpenseLog_CusLabels(0) & " monitoring."
            lo_Ctl = cmbFreq
        ElseIf chkEnblExpMonitoring.Checked And Not IsNumeric(txtminAmt.Text) Then
            ls_Msg = "Please enter the minimum amount for " & gs_ExpenseLog_CusLabels(0) & " monitoring."
            lo_Ctl = txtminAmt
        ElseIf chkEnblExpMonitoring.Checked And Not IsNumeric(txtExpGraceHrs.Text) Then
            ls_Msg = "Please enter the grace hours for " & gs_ExpenseLog_CusLabels(0) & " monitoring."
            lo_Ctl = txtExpGraceHrs
        End If
        If ls_Msg = "" Then Return True
        MessageBox.Show(ls_Msg, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        lo_Ctl.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Saves the rules on screen for the employee in cmbEmp into Agent and ExpenseMonitor, then
    ''' lists the employees again so the Notify column shows the new state.
    ''' </summary>
    Friend Sub fp_UpdateData()
        Dim ls_EmpID As String = Trim(cmbEmp.Text)
        Dim li As Integer
        Try
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()
            Dim ll_Cols As New List(Of String)
            Dim ll_Vals As New List(Of Object)
            ll_Cols.AddRange(New String() {"chkEmployee", "RequiresSubmission", "Frequency", "DailyGrace", "WeeklyGrace"})
            ll_Vals.AddRange(New Object() {CInt(chkEmpID.CheckState), CInt(chkRequiresSubmission.CheckState), _
                IIf(chkDaily.Checked And chkWeekly.Checked, 3, IIf(chkDaily.Checked, 1, 2)), CDbl(txtDailyGrace.Text), CDbl(txtWeeklyGrace.Text)})
            For li = 0 To 6
                ll_Cols.Add("wd" & fs_DayNames(li))
                ll_Vals.Add(CInt(ff_DayChecks()(li).CheckState))
                ll_Cols.Add("HrsOn" & fs_DayNames(li).Substring(0, 3))
                ll_Vals.Add(CDbl(ff_DayHours()(li).Text))
            Next
            fp_SaveRow("Agent", ls_EmpID, ll_Cols.ToArray(), ll_Vals.ToArray())

            fp_SaveRow("ExpenseMonitor", ls_EmpID, _
                New String() {"chkEmployee", "MonitorFrequency", "MinimumAmt", "Gracetime", "IncludeRemb"}, _
                New Object() {CInt(chkEnblExpMonitoring.CheckState), Trim(cmbFreq.Text), _
                    CDbl(IIf(IsNumeric(txtminAmt.Text), txtminAmt.Text, 0)), _
                    CDbl(IIf(IsNumeric(txtExpGraceHrs.Text), txtExpGraceHrs.Text, 0)), chkIncludeRemb.Checked})

            cmbEmp_Enter(cmbEmp, EventArgs.Empty)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, My.Resources.ApplicationName, True)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the employee's row of an Agent-database table, or adds it when there is none.
    ''' </summary>
    Private Sub fp_SaveRow(ByVal ps_Table As String, ByVal ps_EmpID As String, ByVal ps_Cols() As String, ByVal pv_Vals() As Object)
        Dim lcmd As New OleDbCommand("SELECT COUNT(*) FROM " & ps_Table & " WHERE EmployeeID=?", ConAG)
        Dim li As Integer
        lcmd.Parameters.AddWithValue("@EmployeeID", ps_EmpID)
        If CInt(lcmd.ExecuteScalar()) > 0 Then
            lcmd.CommandText = "UPDATE " & ps_Table & " SET " & String.Join("=?, ", ps_Cols) & "=? WHERE EmployeeID=?"
        Else
            lcmd.CommandText = "INSERT INTO " & ps_Table & " (" & String.Join(", ", ps_Cols) & ", EmployeeID) VALUES (" & _
                Replace(Space(ps_Cols.Length), " ", "?, ") & "?)"
        End If
        ' Both statements take the columns in the same order with EmployeeID last.
        lcmd.Parameters.Clear()
        For li = 0 To ps_Cols.Length - 1
            lcmd.Parameters.AddWithValue("@" & ps_Cols(li), pv_Vals(li))
        Next
        lcmd.Parameters.AddWithValue("@EmployeeID", ps_EmpID)
        lcmd.ExecuteNonQuery()
        lcmd.Dispose()
    End Sub

    ''' <summary>
    ''' "Copy to": copies one employee's rules to others (cmdMore_Click holds the steps).
    ''' </summary>
    Friend Sub fp_SaveSettings()
        Try
            If ConAG.State <> ConnectionState.Open Then ConAG.Open()
            cmdMore_Click(Me, EventArgs.Empty)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, My.Resources.ApplicationName, True)
        End Try
    End Sub

    ''' <summary>
    ''' Employee Hours: the hours and leave balances of the employee in cmbEmp.
    ''' </summary>
    Friend Sub fp_Refresh()
        Me.Cursor = Cursors.WaitCursor
        cmdRefresh_Click(cmdRefresh, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs the time-card and expense-log check now (cmdCheck_Click holds the steps).
    ''' </summary>
    Friend Sub fp_TimeCardNotify()
        cmdCheck_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Opens the alert set-up of the alert library (cmdAlertUI_Click holds the steps).
    ''' </summary>
    Friend Sub fp_Alerts()
        cmdAlertUI_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs the alerts now through the alert library, as the timer does, and gives the window and
    ''' tray their titles back afterwards.
    ''' </summary>
    Friend Sub fp_RunAlerts()
        Cursor.Current = Cursors.WaitCursor
        fp_SendAlterts()
        Text = My.Resources.ApplicationName & "     Version-     " & Application.ProductVersion
        NotifyIcon1.Text = My.Resources.ApplicationName
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the start-up wizard (CmdWizard_Click holds the steps).
    ''' </summary>
    Friend Sub fp_WizardClick()
        CmdWizard_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' File > Close: the tray menu's Exit steps (fp_Exit: the exit warning, the log-off, the
    ''' service started again when "Run as service" is set).
    ''' </summary>
    Friend Sub fp_Close()
        mpopexit_Click(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Licensing and user management is open to the SUPERVISOR only.
    ''' </summary>
    Friend Sub fp_CheckIsValidSupervisor()
        If UCase(Trim(gs_UserID)) = "SUPERVISOR" Then
            ShowLicensingConsole()
        Else
            MessageBox.Show("Only the SUPERVISOR can manage licensing and users." & vbCrLf & _
                "Please log in as SUPERVISOR (File > Login) to continue.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub chkEnblExpMonitoring_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEnblExpMonitoring.CheckStateChanged
        If chkEnblExpMonitoring.CheckState = CheckState.Checked Then
            chkEnblExpMonitoring.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(180, 0, 0))
        Else
            chkEnblExpMonitoring.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        End If
        Application.DoEvents()
    End Sub

    Private Sub cmbFreq_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFreq.InitializeLayout
        Call fp_SetGridlayout(e, False)
        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 160
    End Sub

    Private Sub chkShowVendor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowVendor.CheckedChanged
        cmbEmp_Enter(cmbEmp, EventArgs.Empty)
    End Sub

    Private Sub cmdUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUsers.Click
        bqusers.DefInstance.Show()
        bqusers.DefInstance.BringToFront()
    End Sub

End Class
