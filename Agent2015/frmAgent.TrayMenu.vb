' Handles the agent form's tray icon, main menu and a few input boxes. Each menu-item handler
' first clicks mpoprestore to bring the window back, then either selects a tab in TabMain by its
' key or calls a form routine. The settings handler raises gi_TimerinProgress while the modal
' FrmStartUp dialog is open and, if gb_restart is set afterwards, hides the form and calls
' fp_Restart. The tray tooltip is rebuilt on each hover from the assembly file version and whether
' tmrTC is enabled. fp_CheckDailyDay moves an end date back one day when the reader row marks that
' weekday as not worked.
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region " Form Declarations "



    ''' <summary>
    ''' Passes 1 and this form to gp_ShowHelp; any exception goes to the shared handler instead of
    ''' propagating.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Call GenDeclerations.gp_ShowHelp(1, Me)
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Calls gp_GetUpdates with False and has no Try block of its own.
    ''' </summary>
    Private Sub lblUpdate_Click(sender As Object, e As EventArgs) Handles lblUpdate.Click
        gp_GetUpdates(False)
    End Sub


    Private Sub CmdWizard_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' This flag is set before the settings dialog opens and cleared in Finally, so no timer
            ' pass runs while the dialog is open.
            gi_TimerinProgress = True

            ' ShowDialog blocks, so the restart check below runs only after the settings dialog
            ' closes.
            Dim myFormRun As New FrmStartUp
            myFormRun.ShowDialog()

            ' When gb_restart is set, gb_settings stays True while the form hides and fp_Restart
            ' runs, and DoEvents lets pending window messages process around the restart.
            If gb_restart Then
                gb_settings = True
                Application.DoEvents()
                Me.Visible = False
                fp_Restart(False)
                Application.DoEvents()
            End If
            ' gb_settings is cleared on the normal path whether or not a restart ran.
            gb_settings = False
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' Finally runs on success and on error, so gp_cnGlobal is always called with True and
            ' an empty string, and the timer guard is always released.
            gp_cnGlobal(True, "")
            gi_TimerinProgress = False
        End Try

    End Sub
    Private Sub CmdAbout_Click(ByVal sender As Object, ByVal e As EventArgs)
        '
        ' Purpose - Shows the splash screen with the version
        '
        Try
            Cursor.Current = Cursors.WaitCursor

            ' Reuses the frmsplash DefInstance and hides its progress bar and progress label so
            ' that only the version label shows.
            Dim lfrm_Splash As frmsplash = frmsplash.DefInstance
            If Not lfrm_Splash Is Nothing Then
                With lfrm_Splash
                    .pbar.Visible = False
                    .lblProgress.Visible = False
                    .lblVersion.Visible = True
                    .Visible = True
                    .Show()
                    .BringToFront()
                End With
            End If

            Cursor.Current = Cursors.Default
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Sub

    Private Sub MnuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLicense.Click
        ' Restores the window before the supervisor check so that any UI the check opens appears
        ' over a visible form.
        mpoprestore.PerformClick()
        fp_CheckIsValidSupervisor()

    End Sub

    Private Sub MnuMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMonitor.Click
        mpoprestore.PerformClick()
        ' The tab is looked up by key, so this string must match a key in TabMain.Tabs exactly.
        Me.TabMain.SelectedTab = (TabMain.Tabs("Time Card Monitoring"))
    End Sub

    Private Sub MnuTimeCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuTimeCard.Click
        mpoprestore.PerformClick()
        fp_TimeCardNotify()
    End Sub

    Private Sub MNuEmployee_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MNuEmployee.Click
        mpoprestore.PerformClick()
        Me.TabMain.SelectedTab = (TabMain.Tabs("Employee Hours"))

    End Sub

    Private Sub MnuSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSchedule.Click
        mpoprestore.PerformClick()
        fp_Reports(False)
    End Sub

    Private Sub MnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuUpdate.Click
        mpoprestore.PerformClick()

        Try
            ' lblUpdate.Tag supplies the target that Process.Start opens; if the start fails, the
            ' error goes to the shared handler.
            Dim psi As New ProcessStartInfo(lblUpdate.Tag)

            Process.Start(psi)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Sub


    Private Sub MnuRunSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRunSet.Click
        mpoprestore.PerformClick()
        fp_WizardClick()
    End Sub

    Private Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAbout.Click
        mpoprestore.PerformClick()
        ' The tab is selected before fp_ShowInfo runs.
        Me.TabMain.SelectedTab = (TabMain.Tabs("Application Info"))
        fp_ShowInfo()

    End Sub


    Private Sub mnuApplicationInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApplicationInfo.Click
        mpoprestore.PerformClick()
        Me.TabMain.SelectedTab = (TabMain.Tabs("Application Info"))

    End Sub

    Private Sub mnuRunAlerts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRunAlerts.Click
        mpoprestore.PerformClick()
        fp_RunAlerts()
    End Sub

    Private Sub mnuViewAlertUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewAlertUI.Click
        mpoprestore.PerformClick()
        fp_Alerts()

    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick

        ' Double-clicking the tray icon has the same effect as MnuMonitor: restore the window,
        ' then open Time Card Monitoring.
        Me.mpoprestore.PerformClick()

        Me.TabMain.SelectedTab = (TabMain.Tabs("Time Card Monitoring"))

    End Sub

    Private Sub NotifyIcon1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseMove
        ' The file version and tmrTC state are read on every mouse move, so the tooltip reports
        ' the current timer state. Keep the text short, because NotifyIcon throws an exception
        ' when tooltip text exceeds its length limit.
        Dim versionnumber As String = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        If tmrTC.Enabled = True Then
            Me.NotifyIcon1.Text = My.Resources.ApplicationName & " version " & versionnumber & " is running"
        ElseIf tmrTC.Enabled = False Then
            Me.NotifyIcon1.Text = My.Resources.ApplicationName & " version " & versionnumber & " is idle"
        End If

    End Sub

    ''' <summary>
    ''' li_DayofWeek is a numeric string from 1 to 7, where 1 pairs with wdsunday and 7 with
    ''' wdsaturday. The reader must already be on a row. If that day's flag is 0, the result is one
    ''' day earlier: a Sunday end date with wdsunday = 0 gives the Saturday before. Values outside 1
    ''' to 7 return the end date unchanged, and a non-numeric string makes CDbl throw.
    ''' </summary>
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDb.OleDbDataReader, ByVal lv_endDate As Date) As Date

        ' Round-tripping through a ShortDate string drops the time of day, so the result is always
        ' a midnight date parsed with the current culture.
        Dim lreturn_date As Date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate)

        ' At most one branch matches, so the date moves back by one day at most; it never skips
        ' several non-working days.
        If (CDbl(li_DayofWeek) = 1 And lrd_TCQuery("wdsunday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 2 And lrd_TCQuery("wdmonday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 3 And lrd_TCQuery("wdtuesday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 4 And lrd_TCQuery("wdwednesday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 5 And lrd_TCQuery("wdthursday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 6 And lrd_TCQuery("wdfriday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If (CDbl(li_DayofWeek) = 7 And lrd_TCQuery("wdsaturday") = 0) Then
            lreturn_date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If


        Return lreturn_date

    End Function

    ''' <summary>
    ''' Restore is greyed out only when the window is already Normal; it stays enabled when the
    ''' window is minimised or maximised.
    ''' </summary>
    Private Sub MainMenu1_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu1.Popup

        If Me.WindowState = FormWindowState.Normal Then
            Me.mpoprestore.Enabled = False
        Else
            mpoprestore.Enabled = True
        End If

    End Sub

    Private Sub txtWeeklyGrace_Enter(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Enter
        ' Selects the text from the current SelectionStart, so typing replaces the value when the
        ' caret starts at 0.
        Me.txtWeeklyGrace.SelectionLength = Me.txtWeeklyGrace.Text.Length
    End Sub

    Private Sub txtWeeklyGrace_Leave(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Leave
        If Me.txtWeeklyGrace.Text = "" Then
            ' An empty box becomes "0" through implicit conversion, so later numeric reads never
            ' see an empty string.
            Me.txtWeeklyGrace.Text = 0
        End If
    End Sub

    Private Sub txtDailyGrace_Enter(sender As Object, e As EventArgs) Handles txtDailyGrace.Enter
        Me.txtDailyGrace.SelectionLength = Me.txtDailyGrace.Text.Length
    End Sub

    ''' <summary>
    ''' Shared by both grace boxes and all seven daily-hours boxes. Backspace and digits always
    ''' pass; the only separator allowed is 46 (period), or 44 (comma) when the current culture is
    ''' fi-FI. For example, a period typed under fi-FI beeps and is dropped.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtWeeklyGrace.KeyPress, txtTueHrs.KeyPress, txtMonHrs.KeyPress, txtSatHrs.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtWedHrs.KeyPress, txtSunHrs.KeyPress

        ' KeyAscii is a local copy, so zeroing it does not change e.KeyChar; the rejection happens
        ' through e.Handled below.
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 8 Then
            ' allow backspace key

        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 46) And Not (Globalization.CultureInfo.CurrentCulture.Name = "fi-FI") Then

            ' reject invalid characters
            KeyAscii = 0
            Beep()

        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 44) And Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then

            ' reject invalid characters 
            KeyAscii = 0
            Beep()

        End If

        ' Setting Handled stops the rejected character from reaching the text box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    ''' <summary>
    ''' Same rule as the weekly box: leaving the box empty stores "0".
    ''' </summary>
    Private Sub txtDailyGrace_Leave(sender As Object, e As EventArgs) Handles txtDailyGrace.Leave
        If Me.txtDailyGrace.Text = "" Then
            Me.txtDailyGrace.Text = 0
        End If
    End Sub

#End Region

End Class
