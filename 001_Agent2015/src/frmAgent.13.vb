Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region " Form Declarations "

    ''' <summary>
    ''' Builds one filter string from every row of the "Tab_Report" table, checking slots Q1 to Q8
    ''' in that fixed order. Each non-empty piece is joined to the earlier ones with a single space
    ''' and nothing else, so any joining operator has to come from the piece itself. With no rows it
    ''' returns "".
    ''' </summary>
    Public Function ff_FilterString(ByVal l_dtSet_Report As DataSet, ByVal ls_ReportFile As String) As String

        Dim i As Short
        Dim lsTemp As String
        Dim lsReturnString As String
        Dim ls_FilterString As String
        Dim ls_ParamaterArray() As String
        Dim ls_ReportField As String
        Dim ls_FilterDbType As String
        Try

            ff_FilterString = ""

            ls_FilterString = ""
            lsReturnString = ""
            i = 0

            Dim rdoFilterRow As DataTable = l_dtSet_Report.Tables("Tab_Report")

            ' - Loop through all possible Filters 
            ' - In the order they need to be applied 
            For iCounter = 0 To rdoFilterRow.Rows.Count - 1
                'Filter 1 
                If rdoFilterRow.Rows(iCounter)("Q1On") = True Then
                    ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 1, i)
                    If ls_FilterString <> "" Then
                        If lsReturnString <> "" Then
                            lsReturnString = lsReturnString & " " & ls_FilterString
                        Else
                            lsReturnString = ls_FilterString
                        End If
                        ' i stays 0 until the first non-empty piece has been added, then stays -1.
                        ' Every later helper call receives -1, so the position of a slot in this
                        ' sequence changes what its helper is given.
                        i = -1
                    End If
                End If
                'Filter 2 
                If rdoFilterRow.Rows(iCounter)("Q2On") = -1 Then
                    ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 2, i)
                    If ls_FilterString <> "" Then
                        If lsReturnString <> "" Then
                            lsReturnString = lsReturnString & " " & ls_FilterString
                        Else
                            lsReturnString = ls_FilterString
                        End If
                        i = -1
                    End If
                End If
                ' A null IsBQDB becomes "" here. "", and any value other than 0 to 3, falls
                ' through Case Else unchanged and is passed on as the database type. Slots 3 to 8
                ' read this value, so it has to be set before them.
                ls_FilterDbType = rdoFilterRow.Rows(iCounter)("IsBQDB") & ""
                Select Case ls_FilterDbType
                    Case "0", "1"
                        ls_FilterDbType = "JET"
                    Case "2", "3"
                        ls_FilterDbType = "SQL"
                    Case Else

                End Select
                'Filter 3 
                If rdoFilterRow.Rows(iCounter)("Q3On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q3From") & "")
                    ' The range marker is matched without regard to case, anywhere in the From
                    ' value.
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 3, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ' Without a "^" the split yields one element, e.g. "" becomes {""} and
                        ' "A^B" becomes {"A","B"}. The parameter filter is only built for two or
                        ' more elements, but the discrete filters are still set either way.
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 3, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q3Field")), "") & "")
                        ' Slot N uses "_SelectItem" with the number N-2, so Q3 uses _SelectItem1
                        ' and so on up to Q8.
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem1", ls_ReportField, "3", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If

                'Filter 4 
                If rdoFilterRow.Rows(iCounter)("Q4On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q4From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 4, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 4, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q4Field")), "") & "")
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem2", ls_ReportField, "4", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If


                'Filter 5 
                If rdoFilterRow.Rows(iCounter)("Q5On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q5From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 5, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 5, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q5Field")), "") & "")
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem3", ls_ReportField, "5", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                'Filter 6 
                If rdoFilterRow.Rows(iCounter)("Q6On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q6From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 6, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 6, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q6Field")), "") & "")
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem4", ls_ReportField, "6", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                'Filter 7 
                If rdoFilterRow.Rows(iCounter)("Q7On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q7From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then

                        ' Group of entries from date range 
                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Range", 7)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 7, i, "Range", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If

                    Else
                        ' Group of entries from discrete set 
                        ls_ParamaterArray = lsTemp.Split("^")
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q7Field")), "") & "")
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem5", ls_ReportField, "7", ls_FilterDbType)

                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Discrete", 7)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 7, i, "Discrete", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If

                    End If


                End If
                'Filter 8 
                If rdoFilterRow.Rows(iCounter)("Q8On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q8From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ' Group of entries from date range 
                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Range", 8)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 8, i, "Range", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q8Field")), "") & "")
                        Me.fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem6", ls_ReportField, "7", ls_FilterDbType)

                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Discrete", 8)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 8, i, "Discrete", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                ' This runs inside the loop, but lsReturnString is never cleared between rows.
                ' After the last row the result therefore holds the pieces from all rows, e.g. row
                ' 0 gives "A" and row 1 gives "B", so the result is "A B".
                ff_FilterString = lsReturnString
            Next iCounter
            rdoFilterRow = Nothing
            Exit Function
        Catch ex As Exception
            ' On an error, such as a missing "Tab_Report" table, the exception is only reported.
            ' The function then returns the value last assigned: "" if the first row failed,
            ' otherwise the text built from the rows before the failing one.
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' This also runs after the Exit Function in the Try block, so the cursor is reset on
            ' every path.
            Cursor.Current = Cursors.Default
        End Try
    End Function


    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Call GenDeclerations.gp_ShowHelp(1, Me)
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
            Exit Sub
        End Try
    End Sub

    Private Sub lblUpdate_Click(sender As Object, e As EventArgs) Handles lblUpdate.Click
        gp_GetUpdates(False)
    End Sub


    Private Sub CmdWizard_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' This flag is set before the settings dialog opens and is not cleared in this method.
            gi_TimerinProgress = True

            Dim myFormRun As New FrmStartUp
            myFormRun.ShowDialog()

            ' gb_settings stays True only while the restart runs. DoEvents lets pending messages
            ' run before the form is hidden and after the restart.
            If gb_restart Then
                gb_settings = True
                Application.DoEvents()
                Me.Visible = False
                fp_Restart(False)
                Application.DoEvents()
            End If
            gb_settings = False
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' This runs on success, on error and after Exit Sub alike.
            gp_cnGlobal(True, "")
        End Try

    End Sub
    Private Sub CmdAbout_Click(ByVal sender As Object, ByVal e As EventArgs)
        '
        ' Purpose - Shows the splash screen with the version
        '
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The shared splash instance is reused. The progress bar and label are hidden so it
            ' shows only the version. If there is no instance, nothing is shown.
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
        mpoprestore.PerformClick()
        fp_CheckIsValidSupervisor()

    End Sub

    Private Sub MnuMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuMonitor.Click
        ' Every menu and tray command first triggers the restore item, so the window is brought
        ' back before the command acts.
        mpoprestore.PerformClick()
        ' Tab keys must match those defined on TabMain exactly.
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
            ' The update target is whatever lblUpdate.Tag holds. If it is missing or cannot be
            ' started, the error is reported and nothing opens.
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

        Me.mpoprestore.PerformClick()

        Me.TabMain.SelectedTab = (TabMain.Tabs("Time Card Monitoring"))

    End Sub

    Private Sub NotifyIcon1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseMove
        Dim versionnumber As String = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        ' The tooltip is rebuilt on every mouse move, so it always shows the current tmrTC state.
        If tmrTC.Enabled = True Then
            ' NotifyIcon text is limited to 63 characters in .NET Framework, and longer text
            ' throws. The name and version together must stay within that.
            Me.NotifyIcon1.Text = My.Resources.ApplicationName & " version " & versionnumber & " is running"
        ElseIf tmrTC.Enabled = False Then
            Me.NotifyIcon1.Text = My.Resources.ApplicationName & " version " & versionnumber & " is idle"
        End If

    End Sub

    ''' <summary>
    ''' li_DayofWeek runs from 1 (Sunday) to 7 (Saturday), matching the wd columns. If that day's
    ''' flag is 0, the date one day before lv_endDate is returned, otherwise lv_endDate itself. It
    ''' steps back only once, e.g. a Sunday end with wdsunday = 0 gives the Saturday even if
    ''' wdsaturday is also 0. A non-numeric li_DayofWeek makes CDbl throw.
    ''' </summary>
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDb.OleDbDataReader, ByVal lv_endDate As Date) As Date

        ' Formatting as a short date and converting back drops the time of day, using the current
        ' culture's date format.
        Dim lreturn_date As Date = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate)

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

    Private Sub MainMenu1_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu1.Popup

        If Me.WindowState = FormWindowState.Normal Then
            ' Restore is offered only when the window is not in its normal state.
            Me.mpoprestore.Enabled = False
        Else
            mpoprestore.Enabled = True
        End If

    End Sub

    Private Sub txtWeeklyGrace_Enter(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Enter
        ' This selects from the caret to the end of the text, which is the whole text only when
        ' the caret is at the start.
        Me.txtWeeklyGrace.SelectionLength = Me.txtWeeklyGrace.Text.Length
    End Sub

    Private Sub txtWeeklyGrace_Leave(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Leave
        If Me.txtWeeklyGrace.Text = "" Then
            ' An emptied box falls back to "0" rather than staying blank.
            Me.txtWeeklyGrace.Text = 0
        End If
    End Sub

    Private Sub txtDailyGrace_Enter(sender As Object, e As EventArgs) Handles txtDailyGrace.Enter
        Me.txtDailyGrace.SelectionLength = Me.txtDailyGrace.Text.Length
    End Sub

    ''' <summary>
    ''' One handler filters keys for the two grace boxes and the seven daily-hours boxes. Only
    ''' digits, backspace (8) and one decimal separator are accepted: "." (46) normally, "," (44)
    ''' only under the fi-FI culture.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtWeeklyGrace.KeyPress, txtTueHrs.KeyPress, txtMonHrs.KeyPress, txtSatHrs.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtWedHrs.KeyPress, txtSunHrs.KeyPress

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

        ' KeyAscii is a local copy, so a key is rejected only by setting e.Handled.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub


    Private Sub txtDailyGrace_Leave(sender As Object, e As EventArgs) Handles txtDailyGrace.Leave
        If Me.txtDailyGrace.Text = "" Then
            Me.txtDailyGrace.Text = 0
        End If
    End Sub

#End Region

End Class
