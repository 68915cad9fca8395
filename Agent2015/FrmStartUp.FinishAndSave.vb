' Runs the last part of the setup wizard on FrmStartUp. It steps backward through the tabs, writes
' the collected choices to registry settings and the Agent table, and loads or defaults one
' employee's schedule. btnFinish_Click copies staged connection values into the global ones,
' reconnects cnGlobal and stores database, licence, update, startup and login choices. It then
' calls fp_SaveData, which inserts or updates the Agent row on ConAG for the employee chosen in
' cmbAPUsers. fp_showdata reads that same row back into the schedule controls, so both share one
' column set and one frequency code (1 daily, 2 weekly, 3 both). Licence and registration keys are
' checked when their text boxes lose focus.
Imports Agent2015.mdlGeneral
Imports Agent2015.regDeclarations
Imports Agent2015.GenDeclerations
Imports Agent2015.mdlGCustomLabels
Imports Agent2015.mdlStandard
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports CrystalDecisions.Shared
Imports Infragistics.Shared
Imports Infragistics.Win

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the wizard one tab back based on the selected tab's Key. It hides the marker control
    ''' of the tab being left and adjusts the toolbar's kBack, kNext and kFinish tools. Some cases
    ''' call this method again after changing the tab, so one press can skip steps. The recursion
    ''' ends because each nested call runs the case of the tab just selected.
    ''' </summary>
    Private Sub btnPrevious_Click()
        Select Case UltraTabControl1.SelectedTab.Key
            Case "DBType"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Welcome")
                TB.Tools("kBack").SharedProps.Enabled = False
                B.Visible = False
            Case "BQDF"

                TB.Tools("kNext").SharedProps.Enabled = True
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("DBType")
                C.Visible = False
            Case "CoName"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
                D.Visible = False

            Case "LicReg"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
                D.Visible = False

            Case "AgentDF"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
                D1.Visible = False
            ' The tab is first set to AgentDF and the method re-enters, which runs the AgentDF
            ' case and lands on CoName. So from UsrLogin one press goes back two tabs, hiding D1
            ' and then F.
            Case "UsrLogin"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AgentDF")
                btnPrevious_Click()
                F.Visible = False
            Case "TCRule"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("UsrLogin")
                ' With gb_UserAssigned False, the nested call runs the UsrLogin case, which
                ' re-enters again from AgentDF. TCRule therefore ends on CoName, hiding D1, F and
                ' G on the way. With a user assigned it stops at UsrLogin.
                If gb_UserAssigned = False Then
                    btnPrevious_Click()
                End If

                G.Visible = False
            Case "WorkingDays"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("TCRule")
                H.Visible = False
            Case "Notify"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("WorkingDays")
                I.Visible = False
            Case "Settings"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Notify")
                J.Visible = False
            Case "AutoUpdates"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Settings")
                K.Visible = False
            ' Leaving the Finish tab turns Next back on and Finish off.
            Case "Finish"
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AutoUpdates")
                TB.Tools("kNext").SharedProps.Enabled = True
                TB.Tools("kFinish").SharedProps.Enabled = False
                L.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Commits the wizard. The staged ls_/li_/lb_ values are copied into the globals before
    ''' cnGlobal is closed and gp_cnGlobal is called, so that call runs after the globals hold the
    ''' new values. gp_FillCustomLabelsArrays later takes its connection string from the same
    ''' reopened cnGlobal. The form closes at the end of every path that does not throw.
    ''' </summary>
    Private Sub btnFinish_Click()

        Dim lsRegVal As String
        Dim Appname As String
        Dim SectionName As String
        Dim keyname As String
        Dim From_Type As String

        ' Reads the PWD value with gf_GetfromReg from the GENERAL folder and writes it back
        ' through gp_WritetoReg under the same name.
        lsRegVal = gf_GetfromReg("REGFOLDERFULL\GENERAL", "PWD")
        From_Type = "PWD"
        gp_WritetoReg(From_Type, lsRegVal)

        'set app database connectivitystrings
        gs_ConnectString = ls_ConnectString
        gs_Provider = ls_Provider
        gs_DataProvider = ls_DataProvider
        gi_askforDatafile = li_askforDatafile
        gb_fileOK = lb_fileOK
        gs_DBDir = ls_DBDir
        gs_DBName = ls_DBName
        ls_ConnectStringForReports = ls_ConnectReports

        ' The State check skips Close when the connection is not open, so gp_CnGlobal always
        ' starts from a closed connection.
        If cnGlobal.State = ConnectionState.Open Then
            cnGlobal.Close()
        End If

        gp_cnGlobal(True, "")
        gp_GetCompanyInfo(cnGlobal)

        ' For a Jet file, Database is the trimmed path in txtBQFile. The Else branch of the next
        ' If writes Database again with the same trimmed path.
        If optOpenAccess.Checked = True Then
            gp_WritetoReg("Database", txtBQFile.Text.Trim)
            gp_WritetoReg("DataProvider", "JET")
        End If


        ' UseWinAuth is stored as CStr of the CheckState, so Checked gives "1" and Unchecked "0".
        If optOpenSQL.Checked = True Then
            gp_WritetoReg("SERVERTYPE", "MSSQL")
            gp_WritetoReg("UseWinAuth", CStr(chkUseWinAuth.CheckState))
            gp_WritetoReg("CHKSQLSERVER", "1")
            gp_WritetoReg("Database", cmbDatabaseName.Text.Trim & "")
            gp_WritetoReg("SERVERNAME", cmbServerName.Text & "")
            gp_WritetoReg("DataProvider", "SQL")
            If chkUseWinAuth.CheckState = CheckState.Checked Then
                gp_WritetoReg("SQLsaID", "BillQuickSQL")
                gp_WritetoReg("SQLsaPwd", DoEncrypt("admin"))
            Else
                ' With SQL authentication, the typed user ID is stored as entered and the password
                ' only after DoEncrypt.
                gp_WritetoReg("SQLsaID", txtUserID.Text & "")
                gp_WritetoReg("SQLsaPwd", DoEncrypt(txtpassword.Text.Trim))
            End If
        Else
            gp_WritetoReg("SERVERTYPE", "Standard")
            gp_WritetoReg("CHKSQLSERVER", "0")
            gp_WritetoReg("Database", txtBQFile.Text.Trim & "")
        End If

        gp_WritetoReg("LicKey", TxtLicenceKey.Text & "")

        ' Auto_Update and chkAutoUpdateLoc go through gf_SaveRegSetting under AG2015/GENERAL as
        ' "1" or "0". Both branches write the key, so any earlier value is replaced either way.
        If OptupdateYes.Checked Then
            Appname = "AG2015"
            SectionName = "GENERAL"
            keyname = "Auto_Update"
            lsRegVal = "1"
            gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)
        Else
            Appname = "AG2015"
            SectionName = "GENERAL"
            keyname = "Auto_Update"
            lsRegVal = "0"
            gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)
        End If

        If chkAutoUpdateLoc.Checked Then
            Appname = "AG2015"
            SectionName = "GENERAL"
            keyname = "chkAutoUpdateLoc"
            lsRegVal = "1"
            gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)
        Else
            Appname = "AG2015"
            SectionName = "GENERAL"
            keyname = "chkAutoUpdateLoc"
            lsRegVal = "0"
            gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)
        End If

        Appname = "AG2015"
        SectionName = "GENERAL"
        keyname = "UPDATE_FOLDER"
        ' Stored trimmed, and stored even when empty.
        lsRegVal = txtAutoUpdatefolder.Text.Trim
        gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)

        ' Written before fp_SaveData runs. fp_SaveData handles its own errors, so this value stays
        ' set even if saving the employee row fails.
        gp_WritetoReg("Load_Wizard", "1")
        'Write Skip Warning Message to Register_Application
        Appname = "AG2015"
        SectionName = "GENERAL"
        keyname = "SkipWarning"
        ' CStr of a CheckState gives its number: Checked "1", Unchecked "0", Indeterminate "2".
        lsRegVal = CStr(ChKWarning.CheckState)
        gf_SaveRegSetting(Appname, SectionName, keyname, lsRegVal)

        ' Entries under the Windows Run key start the listed program at logon. The entry name is
        ' My.Resources.ProductCode and the value is a path under AppPath. When unchecked, an empty
        ' string is written under the same name rather than the entry being deleted.
        If ChKLoadApp.CheckState = CheckState.Checked Then
            SectionName = "Software\Microsoft\Windows\CurrentVersion\Run"
            keyname = My.Resources.ProductCode
            lsRegVal = AppPath & "\" & My.Resources.CompactProductCode
            gp_WritetoReg_Local(SectionName, keyname, lsRegVal)
        Else
            SectionName = "Software\Microsoft\Windows\CurrentVersion\Run"
            keyname = My.Resources.ProductCode
            lsRegVal = ""
            gp_WritetoReg_Local(SectionName, keyname, lsRegVal)
        End If

        ' CHKPWD and UserID are always written. UserPWD gets the encrypted, trimmed password only
        ' when the box is checked and the password is not blank; otherwise it is set to an empty
        ' string.
        gp_WritetoReg("CHKPWD", CStr(ChkIDPAS.CheckState) & "")
        gp_WritetoReg("UserID", cmbAPUsers.Text & "")
        If ChkIDPAS.CheckState = CheckState.Checked And Trim(txtPassID.Text) <> "" Then
            gp_WritetoReg("UserPWD", DoEncrypt(txtPassID.Text.Trim))
        Else
            gp_WritetoReg("UserPWD", "")
        End If


        If optOpenSQL.Checked Then
            gp_WritetoReg("CHKSQLSERVER", "1")
        End If
        ' Runs after cnGlobal was reopened, passing that connection's current string.
        gp_FillCustomLabelsArrays("ALL", "MAIN", True, cnGlobal.ConnectionString)

        'Write User Info to the data
        fp_SaveData()

        'Write Time to Notify minutes
        gp_WritetoReg("NotifyMinutes", txtNotifyMinutes.Text.Trim)

        gb_restart = True

        TB.Tools("kNext").SharedProps.Enabled = True

        ' Without an assigned user, the user may open the user-management dialog modally on
        ' gs_ConnectString. The help-topic fields are Shared, so they are set on the class, not on
        ' loSetUpForm. The dialog is disposed after it returns, and Me.Close runs whether or not
        ' it was shown.
        If gb_UserAssigned = False Then
            If MessageBox.Show("None of the Employees are assigned as BillQuick Agent users." + vbNewLine + " Would you like to assign users now?", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim loSetUpForm As New BQUserManagment2015.frmUserManagment("AG2015", "Software\BRINOMEX\AG2015", gsHelpFilePath, "")
                Dim lsConnectionString As String = gs_ConnectString
                loSetUpForm.connectionString = lsConnectionString
                loSetUpForm.gs_prodVersion = "2015"
                loSetUpForm.gs_ProdCode = "AG"
                BQUserManagment2015.frmUserManagment.gi_SetupVelroVioUsersHelpID = 5

                BQUserManagment2015.frmUserManagment.gi_ActivateVelroVioHelpID = 5

                BQUserManagment2015.frmUserManagment.gi_EmployeeGroupHelpID = 6

                BQUserManagment2015.frmUserManagment.gi_LicenseHelpID = 5

                BQUserManagment2015.frmUserManagment.gi_UserHelpID = 5

                loSetUpForm.gsDwData = 5

                loSetUpForm.ShowDialog()
                loSetUpForm.Dispose()

            End If
        End If
        Me.Close()

    End Sub
    ''' <summary>
    ''' Writes the schedule controls to the Agent row whose EmployeeID matches cmbAPUsers. The row
    ''' is filled into a DataSet, edited or added, then sent back by the adapter using commands
    ''' built by OleDbCommandBuilder. A blank user returns without touching the database. Any
    ''' exception, such as a FormatException from Double.Parse on a blank or non-numeric hours box,
    ''' goes to gp_ExceptionHandler before Update, so nothing is saved.
    ''' </summary>
    Public Sub fp_SaveData()
        Dim lsUserID As String
        Dim dsAPUser As New DataSet
        Dim doAPUserCommand As OleDb.OleDbCommandBuilder
        Dim znsAPUser As DataRow
        Dim odaAPUser As OleDb.OleDbDataAdapter
        Dim strSQL As String
        Dim SelectedRow As DataRow()

        Try
            lsUserID = Trim(cmbAPUsers.Text)
            If lsUserID = "" Then
                Exit Sub
            End If

            ' ConAG is rebuilt and opened only when gs_AgentDir is set and the connection is
            ' closed; otherwise the existing ConAG is used as it is. The Jet 4.0 provider opens
            ' the file at gs_AgentDir with the database password in gs_DBAPpwd.
            If gs_AgentDir <> "" Then
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & gs_AgentDir & _
                    ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                If ConAG.State = ConnectionState.Closed Then
                    With ConAG
                        .ConnectionString = gs_ConnectAgent
                        .Open()
                    End With
                End If
            End If
            ' OleDb binds ? placeholders by position, so the name passed to AddWithValue plays no
            ' part in matching.
            strSQL = "SELECT * FROM Agent WHERE EmployeeID = ?"

            odaAPUser = New OleDb.OleDbDataAdapter(strSQL, ConAG)
            odaAPUser.SelectCommand.Parameters.AddWithValue("@EmployeeID", lsUserID)
            'Step 3 -get the commandBuilder
            doAPUserCommand = New OleDb.OleDbCommandBuilder(odaAPUser)
            'Step 4 -fill the Dataset
            odaAPUser.Fill(dsAPUser, "APUser")
            ' Finds the row again in the filled table. Single quotes are doubled for the DataTable
            ' filter, so an ID a'b becomes EmployeeID='a''b'.
            SelectedRow = dsAPUser.Tables("APUser").Select("EmployeeID='" & lsUserID.Replace("'", "''") & "'")

            If SelectedRow.Length > 0 Then
                SelectedRow(0).BeginEdit()
                SelectedRow(0).Item("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                SelectedRow(0).Item("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                ' Both boxes give 3, daily only 1, weekly only 2. With neither checked no branch
                ' runs: an existing row keeps its stored frequency and a new row leaves the column
                ' unset.
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    SelectedRow(0).Item("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    SelectedRow(0).Item("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    SelectedRow(0).Item("frequency") = 2
                End If
                SelectedRow(0).Item("chkEmployee") = 1
                SelectedRow(0).Item("RequiresSubmission") = 1
                ' CheckState is stored as its integer value (Checked 1, Unchecked 0). fp_showdata
                ' assigns these columns straight back to CheckState.
                SelectedRow(0).Item("wdSunday") = chkDaySun.CheckState
                SelectedRow(0).Item("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                SelectedRow(0).Item("wdMonday") = chkDayMon.CheckState
                SelectedRow(0).Item("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                SelectedRow(0).Item("wdTuesday") = chkDayTue.CheckState
                SelectedRow(0).Item("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                SelectedRow(0).Item("wdWednesday") = chkDayWed.CheckState
                SelectedRow(0).Item("HrsOnWed") = Double.Parse(txtWedHrs.Text)
                SelectedRow(0).Item("wdThursday") = chkDayThur.CheckState
                SelectedRow(0).Item("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                SelectedRow(0).Item("wdFriday") = chkDayFri.CheckState
                SelectedRow(0).Item("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                SelectedRow(0).Item("wdSaturday") = chkDaySat.CheckState
                SelectedRow(0).Item("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                SelectedRow(0).EndEdit()
                ' Clears only the array slot; the edited row stays in the table and is still sent
                ' by Update.
                SelectedRow(0) = Nothing
            Else
                ' A new row gets the same values as the edit branch, plus EmployeeID from
                ' cmbAPUsers.
                znsAPUser = dsAPUser.Tables("APUser").NewRow
                znsAPUser.Item("EmployeeID") = cmbAPUsers.Text
                znsAPUser.Item("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                znsAPUser.Item("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)

                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    znsAPUser.Item("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    znsAPUser.Item("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    znsAPUser.Item("frequency") = 2
                End If

                znsAPUser.Item("chkEmployee") = 1
                znsAPUser.Item("RequiresSubmission") = 1
                znsAPUser.Item("wdSunday") = chkDaySun.CheckState
                znsAPUser.Item("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                znsAPUser.Item("wdMonday") = chkDayMon.CheckState
                znsAPUser.Item("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                znsAPUser.Item("wdTuesday") = chkDayTue.CheckState
                znsAPUser.Item("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                znsAPUser.Item("wdWednesday") = chkDayWed.CheckState
                znsAPUser.Item("HrsOnWed") = Double.Parse(txtWedHrs.Text)
                znsAPUser.Item("wdThursday") = chkDayThur.CheckState
                znsAPUser.Item("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                znsAPUser.Item("wdFriday") = chkDayFri.CheckState
                znsAPUser.Item("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                znsAPUser.Item("wdSaturday") = chkDaySat.CheckState
                znsAPUser.Item("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                dsAPUser.Tables("APUser").Rows.Add(znsAPUser)
                znsAPUser = Nothing
            End If

            ' Update runs only when a row was modified or added. The command builder can generate
            ' the UPDATE only if the SELECT returns a primary key column.
            If dsAPUser.HasChanges(DataRowState.Modified) Or dsAPUser.HasChanges(DataRowState.Added) Then
                odaAPUser.Update(dsAPUser.Tables("APUser"))
            End If

            dsAPUser.Dispose()
            dsAPUser = Nothing
            doAPUserCommand.Dispose()
            doAPUserCommand = Nothing
            odaAPUser.Dispose()
            odaAPUser = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the licence key box from gs_Lickey after gp_GetCompanyInfo(cnGlobal) runs. An empty
    ''' gs_Lickey leaves whatever the box already holds.
    ''' </summary>
    Private Sub fp_GetCompanyInfo()
        gp_GetCompanyInfo(cnGlobal)

        If gs_Lickey <> "" Then
            TxtLicenceKey.Text = gs_Lickey
        End If

    End Sub

    ''' <summary>
    ''' A non-empty key is validated when focus leaves the box; an empty box is not checked.
    ''' </summary>
    Private Sub TxtLicenceKey_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLicenceKey.Leave
        If TxtLicenceKey.Text <> "" Then
            gf_ValidateLicKey(TxtLicenceKey.Text)
        End If
    End Sub

    ''' <summary>
    ''' Registers in stages: an empty key does nothing, then gs_CoName must be non-empty, then
    ''' gf_CheckLicensing must return -1. Finally gf_ValidateAndSaveRegKey with the trimmed key
    ''' returns -1 on success. Each failed stage shows its own warning, and exceptions go to
    ''' gp_ExceptionHandler.
    ''' </summary>
    Private Sub TxtRegistKey_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRegistKey.Leave
        Try
            If TxtRegistKey.Text = "" Then Exit Sub

            If gs_CoName <> "" Then
                Dim liRes As Integer
                Dim lsRegKey As String

                liRes = gf_CheckLicensing(cnGlobal, gs_CoName, My.Resources.ProductCode, My.Resources.ProductName, My.Resources.ProductAppendCode)

                If liRes = -1 Then
                    lsRegKey = Trim(TxtRegistKey.Text)

                    If gf_ValidateAndSaveRegKey(lsRegKey, gs_CoName, gs_ProdCode, gs_ProdAppendChars) = -1 Then
                        MessageBox.Show("Registered Successfully!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else
                        MessageBox.Show("Registration failed!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Licensing cannot be validated! To Register product needs to be licensed.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("You must first enter a company name info in your BillQuick application.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Read side of fp_SaveData. It loads the schedule controls for the employee in cmbAPUsers from
    ''' the Agent table on ConAG, using the same columns and frequency codes, or fills defaults when
    ''' no row exists.
    ''' </summary>
    Private Sub fp_showdata()

        Dim cmdPref As New OleDb.OleDbCommand
        Dim DR_Agent As OleDb.OleDbDataReader

        Try

            Dim lstrSQL As OleDb.OleDbCommand
            Dim lstFlag As String
            Dim lsUserID As String

            lsUserID = cmbAPUsers.Text
            If lsUserID = "" Then
                Exit Sub
            End If


            ' A failed Open is not reported here. The ExecuteScalar below then throws on the
            ' closed connection, and the outer handler reports it.
            Try
                If ConAG.State = ConnectionState.Closed Then
                    ConAG.Open()
                End If
            Catch ex As Exception

            End Try

            lstrSQL = New OleDb.OleDbCommand("SELECT * FROM Agent WHERE EmployeeID = ?", ConAG)
            lstrSQL.Parameters.AddWithValue("@EmployeeID", Trim(lsUserID))
            ' ExecuteScalar returns the first column of the first row, or Nothing when no row
            ' matches. A Nothing String compares equal to "" in VB, so a missing employee takes
            ' the Else branch.
            lstFlag = lstrSQL.ExecuteScalar()
            lstrSQL = Nothing
            If lstFlag <> "" Then

                Try

                    ' The row is read again through a reader to reach every column; cmdPref is
                    ' disposed in the outer Finally.
                    With cmdPref
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "SELECT * FROM Agent WHERE EmployeeID = ?"
                        .Parameters.AddWithValue("@EmployeeID", Trim(lsUserID))

                        DR_Agent = .ExecuteReader
                    End With


                    While DR_Agent.Read


                        ' Frequency 1, 2 and 3 select daily, weekly or both; any other value
                        ' leaves both boxes unchanged.
                        Select Case UCase(DR_Agent("Frequency"))
                            Case "1"
                                chkDaily.Checked = True
                                chkWeekly.Checked = False
                            Case "2"
                                chkWeekly.Checked = True
                                chkDaily.Checked = False
                            Case "3"
                                chkDaily.Checked = True
                                chkWeekly.Checked = True

                        End Select

                        ' Null grace values show as "0". The day columns below have no null check
                        ' and are assigned through implicit conversion to CheckState and Text.
                        If IsDBNull(DR_Agent("DailyGrace")) Then
                            txtDailyGrace.Text = "0"
                        Else
                            txtDailyGrace.Text = DR_Agent("DailyGrace")
                        End If

                        If IsDBNull(DR_Agent("WeeklyGrace")) Then
                            txtWeeklyGrace.Text = "0"
                        Else
                            txtWeeklyGrace.Text = DR_Agent("WeeklyGrace")
                        End If

                        chkDaySun.CheckState = DR_Agent("wdSunday")
                        txtSunHrs.Text = DR_Agent("HrsOnSun")
                        chkDayMon.CheckState = DR_Agent("wdMonday")
                        txtMonHrs.Text = DR_Agent("HrsOnMon")
                        chkDayTue.CheckState = DR_Agent("wdTuesday")
                        txtTueHrs.Text = DR_Agent("HrsOnTue")
                        chkDayWed.CheckState = DR_Agent("wdWednesday")
                        txtWedHrs.Text = DR_Agent("HrsOnWed")
                        chkDayThur.CheckState = DR_Agent("wdThursday")
                        txtThuHrs.Text = DR_Agent("HrsOnThu")
                        chkDayFri.CheckState = DR_Agent("wdFriday")
                        txtFriHrs.Text = DR_Agent("HrsOnFri")
                        chkDaySat.CheckState = DR_Agent("wdSaturday")
                        txtSatHrs.Text = DR_Agent("HrsOnSat")


                    End While


                Catch ex As Exception
                Finally
                    ' The inner Catch shows nothing, so an exception partway through only stops
                    ' filling the remaining controls. The reader is still closed here.
                    DR_Agent.Close()
                    DR_Agent = Nothing
                End Try

            Else

                ' Defaults for an employee with no Agent row: weekly only, daily grace 0 and
                ' weekly grace 24. Monday to Friday get 8 hours each (5 × 8 = 40 hours) and the
                ' weekend is off. Nothing is stored until fp_SaveData runs.
                chkDaily.Checked = False
                chkWeekly.Checked = True
                txtDailyGrace.Text = CStr(0)
                txtWeeklyGrace.Text = CStr(24)
                chkDaySun.CheckState = CheckState.Unchecked
                txtSunHrs.Text = CStr(0)
                chkDayMon.CheckState = CheckState.Checked
                txtMonHrs.Text = CStr(8)
                chkDayTue.CheckState = CheckState.Checked
                txtTueHrs.Text = CStr(8)
                chkDayWed.CheckState = CheckState.Checked
                txtWedHrs.Text = CStr(8)
                chkDayThur.CheckState = CheckState.Checked
                txtThuHrs.Text = CStr(8)
                chkDayFri.CheckState = CheckState.Checked
                txtFriHrs.Text = CStr(8)
                chkDaySat.CheckState = CheckState.Unchecked
                txtSatHrs.Text = CStr(0)

            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            cmdPref.Dispose()
            cmdPref = Nothing

        End Try
        ' Runs after the Try, including after a handled exception. The early Exit Sub for a blank
        ' user leaves before this line.
        Me.Cursor = Cursors.Default

    End Sub
End Class
