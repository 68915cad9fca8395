' Loads active employees into the employee drop-down grid and handles the form's employee-related
' controls. fs_populatecombo empties and refills the shared gtb_AgentUser table, one row per
' employee. Each row shows whether notification is on in Agent or ExpenseMonitor and whether the
' employee is a vendor. It also marks only the listed employees active in EmailTracking. Entering
' or opening the combo reloads it, and closing it refreshes whichever tab is shown.
' fp_isSecurityOn and ff_getSecuritySettings read SecurityTable settings whose stored string is
' split at the first "|" into a decrypted password and the authorization part.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports CrystalDecisions
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports BQTimeLock2015.clsTimeLockSecurity
Imports BQUserManagment2015.clsTimeLockSecurity

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one monitoring pass at once by calling the timer handler directly. OA dates count in
    ''' days, so subtracting 10 sets fv_lastQueryTime ten days before now. fb_TimeNotificationOnly
    ''' is True only while this synchronous call runs.
    ''' </summary>
    Private Sub cmdCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        fb_TimeNotificationOnly = True
        fv_lastQueryTime = DateTime.FromOADate(Now.ToOADate - 10)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        tmrTC_Tick(tmrTC, New System.EventArgs())
        System.Windows.Forms.Cursor.Current = Cursors.Default
        fb_TimeNotificationOnly = False
    End Sub

    ''' <summary>
    ''' fb_OKtoClose is set before Close, so it is already True while the form closes. When
    ''' gi_EndApp is nonzero, the timer is stopped and the tray icon hidden before the process
    ''' exits. A failure here also ends the process after it is reported.
    ''' </summary>
    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            fb_OKtoClose = True
            Me.Close()

            If gi_EndApp Then
                tmrTC.Stop()
                NotifyIcon1.Visible = False
                Application.Exit()
                End
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
            End
        End Try
    End Sub

    '********************************
    '* Populate Employee combo.
    '********************************
    Public Sub fs_populatecombo()
        ' Every EmailTracking row is first set inactive, and the loop below sets each listed
        ' employee's row back to -1. After a run, only employees shown in the combo are active
        ' there. gtb_AgentUser must already exist with EmployeeID, AgentUser, EmpLName, EmpFName
        ' and IsSub columns, since rows are created from it.
        Try
            Dim adap As OleDbDataAdapter, cmdb As OleDbCommandBuilder, ds As DataSet, iCount As Integer, row As DataRow
            Dim cmd As OleDbCommand, ConnectionString As String, iIsSub As Short, blnAgentUser As Integer, blnIsExpUser As Integer
            Dim SecondConnectionClone, SecondConnection As OleDbCommand, strEmpID As String
            ds = New DataSet()
            cmd = New OleDbCommand("", ConAG)
            ' Called with True before cnGlobal is used by the adapter and the IsSub lookups, and
            ' with False once the loop is done.
            Call gp_cnGlobal(True, "")
            If ConAG.State <> ConnectionState.Open Then
                ConAG.Open()
            End If
            ConnectionString = "UPDATE EmailTracking SET isActive=0"
            cmd.CommandText = ConnectionString
            cmd.ExecuteNonQuery()

            'then add 
            If chkShowVendor.CheckState = CheckState.Checked Then
                ' An active employee is one whose Status is 'Active' or null. Vendors are included
                ' only when chkShowVendor is checked. Otherwise IsSub=0 keeps them out.
                ConnectionString = "SELECT EmployeeID, EmpFName, EmpLName FROM Employee WHERE (Status='Active' OR Status IS NULL) ORDER BY EmployeeID;"
            Else
                ConnectionString = "SELECT EmployeeID, EmpFName, EmpLName FROM Employee WHERE (Status='Active' OR Status IS NULL) AND IsSub=0 ORDER BY EmployeeID;"
            End If
            adap = New OleDbDataAdapter(ConnectionString, cnGlobal)
            cmdb = New OleDbCommandBuilder(adap)
            ds.Clear()
            adap.Fill(ds, "Employee")
            If ds.Tables("Employee").Rows.Count > 0 Then
                If gtb_AgentUser IsNot Nothing Then
                    gtb_AgentUser.Clear()
                End If
                With ds.Tables("Employee")
                    For iCount = 0 To .Rows.Count - 1
                        strEmpID = ds.Tables("Employee").Rows(iCount).Item("EmployeeID") & ""
                        row = gtb_AgentUser.NewRow

                        'copy each field from the employee table to the sub. files. 
                        row.Item("EmployeeID") = strEmpID & ""

                        SecondConnectionClone = New OleDbCommand("SELECT chkEmployee FROM Agent WHERE EmployeeID = '" & gf_CleanString(strEmpID) & "'", ConAG)
                        ' When an employee has no Agent row, ExecuteScalar returns Nothing, which
                        ' VB converts to 0 for an Integer, so that table counts as not enabled.
                        blnAgentUser = SecondConnectionClone.ExecuteScalar()

                        SecondConnection = New OleDbCommand("SELECT chkEmployee FROM ExpenseMonitor WHERE EmployeeID = '" & gf_CleanString(strEmpID) & "'", ConAG)
                        blnIsExpUser = SecondConnection.ExecuteScalar()

                        ' Notification counts as on if either Agent or ExpenseMonitor has a
                        ' positive chkEmployee. The -1/0 values match the Approve and Reject image
                        ' items built in cmbEmp_InitializeLayout.
                        If blnAgentUser > 0 OrElse blnIsExpUser > 0 Then
                            row.Item("AgentUser") = -1
                        Else
                            row.Item("AgentUser") = 0
                        End If
                        row.Item("EmpLName") = ds.Tables("Employee").Rows(iCount).Item("EmpLName") & ""
                        row.Item("EmpFName") = ds.Tables("Employee").Rows(iCount).Item("EmpFName") & ""
                        'for every Employee/ vendor: query the employee table to see if the employee is vendor. 
                        SecondConnectionClone = New OleDbCommand("SELECT IsSub FROM Employee WHERE EmployeeID = '" & gf_CleanString(strEmpID) & "'", cnGlobal)
                        iIsSub = SecondConnectionClone.ExecuteScalar()
                        ' vbTrue is -1, and a Boolean True converts to -1 in VB, so a true IsSub
                        ' stores -1 and shows the vendor image. Any other value stores 0, which
                        ' has no image item.
                        If iIsSub = vbTrue Then
                            row.Item("IsSub") = -1
                        Else
                            row.Item("IsSub") = 0
                        End If

                        gtb_AgentUser.Rows.Add(row)
                        row = Nothing
                        ConnectionString = "UPDATE EmailTracking SET isActive=-1 WHERE EmployeeID='" + gf_CleanString(strEmpID) + "'"
                        cmd.CommandText = ConnectionString
                        cmd.ExecuteNonQuery()
                    Next iCount
                End With

                'bind to the datasource
                Me.cmbEmp.DataSource = gtb_AgentUser
                'select the row 
                cmbEmp.Rows(0).Selected = True
                'activate the row 
                cmbEmp.Rows(0).Activated = True
            Else
                ' This branch runs only when the query returned no employees. If gtb_AgentUser
                ' still holds rows from an earlier load, those rows stay bound and nothing is
                ' shown. If it is empty, the saved database choice is cleared in the registry,
                ' gi_EndApp is set, and the process ends.
                If gtb_AgentUser.Rows.Count = 0 Then
                    MessageBox.Show("BillQuick database does not have any active " & gs_Employee_CusLabels(0) & "." & vbCrLf & "Please add " & gs_Employee_CusLabels(0) & "(s) to your BillQuick database for BillQuick Agent to work.", My.Resources.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ds.Dispose()
                    adap.Dispose()
                    Call gp_WritetoReg("CHKSQLSERVER", "0")
                    Call gp_WritetoReg("Database", "")
                    gi_EndApp = -1
                    Me.Close()
                    End
                End If
            End If

            Application.DoEvents()
            Call gp_cnGlobal(False, "")
            ds.Dispose()
            adap.Dispose()
            cmd.Dispose()

        Catch eX As Exception
            ' A connection failure is recognised by its message text and reported under a
            ' different caption. The Finally block still resets the cursor.
            If InStr(eX.Message, "[DBNETLIB][ConnectionOpen (Connect()).]") <> 0 Then
                gp_ExceptionHandler(eX, False, "Connect Error...", True)
                Exit Sub
            End If
            gp_ExceptionHandler(eX, False, "BillQuick Agent", True)
        Finally
            ' Restores the cursor on every path, including the wait cursor set by cmbEmp_Enter
            ' before it calls this method.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sets captions and widths for the five gtb_AgentUser columns. It then replaces the raw -1/0
    ''' values in IsSub and AgentUser with images through value lists.
    ''' </summary>
    Private Sub cmbEmp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim band As UltraGridBand = e.Layout.Bands(0)

        ' Set the caption of EmployeeID column.
        Dim vendorList As ValueList, item As Infragistics.Win.ValueListItem, ta As ValueList
        band.Columns("EmployeeID").Header.Caption = "ID"
        band.Columns("EmployeeID").Width = 65
        band.Columns("AgentUser").Header.Caption = "Notify"
        band.Columns("AgentUser").Width = 50
        band.Columns("EmpFName").Header.Caption = "First Name"
        band.Columns("EmpFName").Width = 100
        band.Columns("EmpLName").Header.Caption = "Last Name"
        band.Columns("EmpLName").Width = 100
        band.Columns("IsSub").Header.Caption = "Type"
        band.Columns("IsSub").Width = 30

        ' Any failure while building the value lists is ignored. The captions and widths above are
        ' already set, but the two columns show raw numbers.
        Try
            vendorList = e.Layout.ValueLists.Add("VendorList")
            vendorList.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.Picture
            ' Only -1 gets an item here, so only vendor rows show an image in the Type column.
            item = vendorList.ValueListItems.Add(-1)
            item.Appearance.Image = My.Resources.vendor
            item.Appearance.ImageHAlign = HAlign.Center
            band.Columns("IsSub").ValueList = vendorList
            band.Columns("IsSub").Header.ToolTipText = "Image displayed if user is a " & gs_Vendor_CusLabels(0)

            ta = e.Layout.ValueLists.Add("Notify")
            ta.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.Picture
            ' Both values get an image here: -1 (notification on) shows Approve and 0 shows
            ' Reject.
            item = ta.ValueListItems.Add(-1)
            item.Appearance.Image = My.Resources.Approve
            item.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
            item = ta.ValueListItems.Add(0)
            item.Appearance.Image = My.Resources.Reject_16x16
            item.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
            band.Columns("AgentUser").ValueList = ta
            band.Columns("AgentUser").Header.ToolTipText = "Image displayed if notification is enabled for this " & gs_Employee_CusLabels(0)
        Catch ex As Exception

        End Try


        band = Nothing
        Call fp_SetGridlayout(e, False)

    End Sub

    ''' <summary>
    ''' Defaults are weekly checking with 24 grace hours, daily off with 0, Monday to Friday at 8
    ''' hours, weekends unchecked at 0, and expense monitoring off with a zero currency minimum.
    ''' </summary>
    Private Sub fp_SetDefaultSettings()
        chkEmpID.CheckState = CheckState.Unchecked
        chkRequiresSubmission.CheckState = CheckState.Checked
        chkDaily.Checked = False
        chkWeekly.Checked = True
        txtDailyGrace.Text = 0
        txtWeeklyGrace.Text = 24
        chkDaySun.CheckState = CheckState.Unchecked
        txtSunHrs.Text = 0
        chkDayMon.CheckState = CheckState.Checked
        txtMonHrs.Text = 8
        chkDayTue.CheckState = CheckState.Checked
        txtTueHrs.Text = 8
        chkDayWed.CheckState = CheckState.Checked
        txtWedHrs.Text = 8
        chkDayThur.CheckState = CheckState.Checked
        txtThuHrs.Text = 8
        chkDayFri.CheckState = CheckState.Checked
        txtFriHrs.Text = 8
        chkDaySat.CheckState = CheckState.Unchecked
        txtSatHrs.Text = 0


        chkEnblExpMonitoring.Checked = False

        cmbFreq.Text = ""
        txtminAmt.Text = FormatCurrency(0, 2)
        txtExpGraceHrs.Text = 0
        chkIncludeRemb.Checked = False
    End Sub
    Private Sub cmbEmp_Enter _
       (ByVal sender As Object, ByVal e As System.EventArgs) _
       Handles cmbEmp.BeforeDropDown, cmbEmp.Enter
        ' Runs on both Enter and BeforeDropDown, so the list is rebuilt from the database each
        ' time. The text is saved first because rebinding selects row 0, and it is then written
        ' back as the combo value.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim strEmp As String
        strEmp = cmbEmp.Text.Trim
        fs_populatecombo()
        cmbEmp.Value = strEmp

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmbEmp_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEmp.AfterCloseUp
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Only the "Employee Hours" and "Time Card Monitoring" tab keys trigger a reload. Any
        ' other tab just toggles the cursor.
        Select Case TabMain.SelectedTab.Key
            Case "Employee Hours"
                Call fp_Refresh()
            Case "Time Card Monitoring"
                Call fp_AgentDisplay(cmbEmp.Text)
        End Select

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub




    Private Sub chkEmpID_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEmpID.CheckStateChanged
        If chkEmpID.CheckState = CheckState.Checked Then
            ' A checked employee ID box is shown in dark red.
            chkEmpID.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(180, 0, 0))
        Else
            chkEmpID.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        End If
        Application.DoEvents()
    End Sub

    Private Sub chkDays_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDayFri.CheckStateChanged, chkDayMon.CheckStateChanged, chkDaySat.CheckStateChanged, chkDaySun.CheckStateChanged, chkDayThur.CheckStateChanged, chkDayTue.CheckStateChanged, chkDayWed.CheckStateChanged
        ' CheckState 1 is Checked. Checked days are black and unchecked days dark red, the reverse
        ' of chkEmpID's colouring.
        If eventSender.CheckState = 1 Then
            eventSender.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(0, 0, 0))
        Else
            eventSender.ForeColor = System.Drawing.ColorTranslator.FromOle(RGB(180, 0, 0))
        End If
        Application.DoEvents()
    End Sub
    Private Sub txtNotifyMinutes_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtNotifyMinutes.Enter
        ' Sets the selection length to the full text length, counted from the current selection
        ' start.
        txtNotifyMinutes.SelectionLength = Len(txtNotifyMinutes.Text)
    End Sub

    Private Sub txtIdleMins_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtIdleMins.Enter
        ' Does the same as txtNotifyMinutes_Enter, for the idle minutes box.
        txtIdleMins.SelectionLength = Len(txtIdleMins.Text)
    End Sub

    Private Sub txtnotifyminutes_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNotifyMinutes.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Backspace (code 8) skips the digit check so it can still delete.
        If KeyAscii = 8 Then GoTo EventExitSub

        'only digits are accepted
        If Not IsNumeric(Chr(KeyAscii)) Then
            ' A KeyAscii of 0 marks the key as rejected, and the label block below then sets
            ' Handled so the character never reaches the box.
            KeyAscii = 0
            Beep()
        End If


        If txtNotifyMinutes.Text = "" Then GoTo EventExitSub
        ' The limit is tested against the text before the new key is added. For example, with
        ' "40000" already typed, the next digit clears the box and is then inserted alone.
        If CDbl(Trim(txtNotifyMinutes.Text)) > 34627 Then
            txtNotifyMinutes.Text = ""
        End If

EventExitSub:
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtnotifyminutes_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtNotifyMinutes.Leave
        ' Errors are ignored, so text that cannot be converted leaves the box as it is and the
        ' method continues.
        On Error Resume Next
        ' An empty box or zero becomes 60. CShort then normalises the text, for example "0075"
        ' becomes "75", before it is saved under NotifyMinutes.
        If txtNotifyMinutes.Text = "" Or CDbl(txtNotifyMinutes.Text) = 0 Then
            txtNotifyMinutes.Text = "60"
        End If
        txtNotifyMinutes.Text = CShort(txtNotifyMinutes.Text)
        gp_WritetoReg("NotifyMinutes", txtNotifyMinutes.Text)
    End Sub


    ''' <summary>
    ''' Disables the reports, notify, save, delete and alert tools and the employee combo. The
    ''' controls are turned back on only when no login user ID was entered and gs_SecurityOn holds
    ''' the string "False".
    ''' </summary>
    Private Sub fp_DisableControls()
        'disable reports 
        TB.Tools("kReports").SharedProps.Enabled = False
        TB.Tools("kTCNotify").SharedProps.Enabled = False
        TB.Tools("kSave").SharedProps.Enabled = False
        TB.Tools("kSaveAs").SharedProps.Enabled = False
        TB.Tools("kDelete").SharedProps.Enabled = False

        cmbEmp.Enabled = False
        TB.Tools("kAlerts").SharedProps.Enabled = False
        If frmLogin.txtUserID.Text.Trim.Length = 0 Then
            If gs_SecurityOn = "False" Then
                fp_EnableControls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns on the navigation tools and the combo. Save, Save As and Delete stay disabled, so they
    ''' need enabling elsewhere.
    ''' </summary>
    Private Sub fp_EnableControls()
        TB.Tools("kTCNotify").SharedProps.Enabled = True
        TB.Tools("kReports").SharedProps.Enabled = True
        TB.Tools("kAlerts").SharedProps.Enabled = True
        TB.Tools("kHelp").SharedProps.Enabled = True
        TB.Tools("kSave").SharedProps.Enabled = False
        TB.Tools("kSaveAs").SharedProps.Enabled = False
        TB.Tools("kDelete").SharedProps.Enabled = False
        cmbEmp.Enabled = True
    End Sub

    Private Sub txtPassword_Enter _
   (ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub

    Private Sub cmbEmp_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbEmp.KeyUp
        ' Any error from the shared drop-down key handler is ignored.
        On Error Resume Next

        gp_ddkeyup(eventArgs, Me.cmbEmp)

    End Sub
    ''************************************************************
    ''*To check SecurityOn/Off =1 means On ,  else Off( Allow Acess)
    ''************************************************************
    Private Function fp_isSecurityOn() As Boolean
        ' Reads the SUPERVISOR settings for module 0 and checks the character right after the
        ' first "|". For example, a result of "pw|1…" yields "1", so the function returns True.
        ' Any other digit, a non-zero error code, or a caught exception returns False.
        Dim strResult As String, strErrMsg As String, iResult As Short, iPos As Short
        Dim strSign As String

        Try
            iResult = ff_getSecuritySettings(0, "SUPERVISOR", strResult, strErrMsg, True)
            If iResult = 0 Then
                'TimeLock security
                iPos = InStr(strResult, "|")
                If iPos < 0 Then
                    Return vbFalse
                End If
                strSign = Mid(strResult, iPos + 1, 1)
                If CDbl(strSign) = 1 Then
                    Return vbTrue
                Else

                    Return vbFalse
                End If
            End If
            Return vbFalse
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Function
    ''************************************************************
    '' API Call: Get the settings from the security system.
    ''************************************************************
    Private Function ff_getSecuritySettings(ByVal moduleID As Short, ByVal EmpID As String, ByRef strResult As String, ByRef strErrMsg As String, Optional ByRef GetUpassword As Boolean = False) As Short
        Dim cmd As OleDbCommand = Nothing
        Dim conn As OleDb.OleDbConnection = Nothing

        Try
            Dim strCmdString As String
            Dim strPasswordEncrypt As String, strAuthorization As String

            ' moduleID is a Short, so it is placed into the SQL text as a number. EmpID is passed
            ' as an OLE DB parameter, and a null EmpID becomes an empty string.
            strCmdString = "SELECT Settings FROM SecurityTable " & "WHERE ModuleID="
            strCmdString = strCmdString & moduleID & " AND EmployeeID=?;"

            ' Create a temporary OleDbConnection object

            conn = New OleDb.OleDbConnection
            With conn
                .ConnectionString = gs_ConnectString
                .Open()
            End With

            cmd = New OleDb.OleDbCommand(strCmdString, conn)
            cmd.Parameters.AddWithValue("?", If(EmpID, ""))
            strResult = cmd.ExecuteScalar()

            ' When SecurityTable has no matching row, ExecuteScalar gives Nothing. It is turned
            ' into an empty string so the default-settings branch below is taken.
            If strResult = Nothing Then
                strResult = ""
            End If

            If strResult <> "" Then
                If moduleID = 0 Then
                    If moduleID = 0 Then
                        ' Separate the encrypted password from the string and replace the parsed portion of the string.
                        strPasswordEncrypt = strResult.Substring(0, strResult.IndexOf("|"))
                        strAuthorization = strResult.Remove(0, strResult.IndexOf("|"))

                        'Decrypts the password stored in TimeLock Security.
                        strPasswordEncrypt = DoDecrypt(strPasswordEncrypt)

                        ' Concatenate the decrypted password and the authorization numbers.  This is returned to the function as one string.
                        strResult = strPasswordEncrypt.Trim() & strAuthorization.Trim()
                    End If

                    'Put password into global variable
                    If GetUpassword = True Then
                        ' The decrypted password is compared with gs_TempPassword ignoring case. A
                        ' match copies gs_TempUserID into gs_UserID. A mismatch stores a marker
                        ' value instead of an ID.
                        gs_Password = Trim(strPasswordEncrypt)
                        'check to make sure that the temp password = userpassword
                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If
                    End If
                End If
            Else

                ' apply default settings from the header
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    ' the employee password is not in securitytable because it has not been created yet.
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    'EmpID is employee
                    ' the employee password is not in securitytable because it has not been created yet.
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                    gs_UserID = gs_TempUserID
                End If


            End If
            cmd = Nothing
            conn.Close()
            conn = Nothing

            ' Returns 0 whether the settings came from the table or from defaults.
            Return 0

        Catch excError As Exception

            ' On failure, the message and stack trace go to strErrMsg, the result is emptied, and
            ' the function returns 1.
            strErrMsg = excError.Message & vbCrLf & "(" & excError.StackTrace & ")" & vbCrLf

            strResult = String.Empty
            Return 1
        Finally
            If conn IsNot Nothing Then
                conn.Close()
            End If
            If cmd IsNot Nothing Then
                cmd = Nothing
            End If
        End Try

    End Function
End Class
