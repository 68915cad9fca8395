Option Strict Off
Option Explicit On
Imports BQUserManagment2015
Imports System.Diagnostics.FileVersionInfo
Imports BQInstrument2015
Imports AgentAlertDll2015
Imports System.IO.File
''' <summary>
''' Runs the login dialog: it validates the typed user ID, maps it to an employee, checks that the
''' employee is registered in WebUsers for the current product code, and verifies the password
''' against the encrypted value kept in SecurityTable. cmdok_Click drives the flow and calls
''' fp_CheckUser, which calls fp_isSecurityOn and then ff_getSecuritySettings. These pass results
''' through shared globals such as gs_TempUserID, gs_TempPassword, gs_UserID and gs_SecurityOn
''' rather than through return values, so they must run in that order. On success the form saves or
''' clears the remembered credentials in the registry, runs the time-lock license check, removes
''' WebUsers rows if the paid-user limit is exceeded, and closes itself. gb_success carries the
''' login outcome to FormClosed, which ends the application thread when the dialog closes without a
''' successful login, unless it was opened from the login menu.
''' </summary>
Public Class frmLogin
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set from fp_CheckUser inside cmdok_Click and read by frmLogin_FormClosed. It must already be
    ''' True before the form closes on success, or FormClosed will call Application.ExitThread.
    ''' </summary>
    Public gb_success As Boolean
    ''' <summary>
    ''' Only the exact text "SQL" selects the SQL branch, which writes CHKSQLSERVER as "1" along
    ''' with the server name. Any other provider writes "0" and leaves any earlier SERVERNAME entry
    ''' as it was.
    ''' </summary>
    Private Sub fp_SetDisplayVars()
        'FUNCTION: This function sets the registry entries according to variables
        '**********************************************************************************
        'Description:   This function sets the registry entries according to variables
        '               entered by user.
        '**********************************************************************************
        Try
            'Selects the Type of DataProvider to connect to the database
            If gs_DataProvider = "SQL" Then
                gp_WritetoReg("CHKSQLSERVER", "1")
                gp_WritetoReg("DataProvider", gs_DataProvider)
                gp_WritetoReg("SERVERNAME", gs_ServerName)
            Else
                gp_WritetoReg("DataProvider", gs_DataProvider)
                gp_WritetoReg("CHKSQLSERVER", "0")
            End If
            ' Appending an empty string turns a Nothing directory into "", so the Database value
            ' is always written, even when gs_DBDir was never set.
            gp_WritetoReg("Database", gs_DBDir & "")
        Catch excp As Exception
            gp_ExceptionHandler(excp, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Login driver, also called with Nothing arguments from frmLogin_Load (auto-login) and from
    ''' the Enter key in the password box. The steps run in order: input checks, ID-to-employee
    ''' lookup, WebUsers membership, password check through fp_CheckUser, registry save, then the
    ''' license and user-count checks. Every early Return leaves the form open for another try.
    ''' </summary>
    Private Sub cmdok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdok.Click
        Dim lInRecordset As String, Msg As String
        Dim ll_retval As Integer
        Dim str As String
        Try
            txtUserID.Text = MyTrim(txtUserID.Text)
            If txtUserID.Text = String.Empty Then
                MessageBox.Show("Please provide User ID!", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' The ID is spliced between single quotes in the LoginID query below, so a quote
            ' character would end the literal early. Rejecting it here keeps that query well
            ' formed.
            If txtUserID.Text.IndexOf("'") <> -1 Then
                MessageBox.Show("Invalid use of character ' in the User ID.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            ' SUPERVISOR skips the Employee lookup and uses the typed text itself as the employee
            ' ID. Every other ID is mapped from LoginID to EmployeeID.
            If txtUserID.Text.Trim().ToUpper <> "SUPERVISOR" Then
                str = "SELECT EmployeeID From Employee Where LoginID='" & txtUserID.Text.Trim & "';"
                ' When no employee has this LoginID the scalar result is Nothing. The membership
                ' query then binds "" through the If(...) fallback, which yields a count of 0 and
                ' a denial.
                lInRecordset = gf_ExecuteQueryScalar(str, cnGlobal)
            Else
                lInRecordset = txtUserID.Text
            End If
            Try
                'Check if WebUsers table contains this user as a timekeeper for Agent 
                ' ProductID check is for backward ccompatibility with other BQ 2011 version.SP-1301
                Dim objCmd As OleDb.OleDbCommand

                ' The supervisor account is exempt from the WebUsers membership check, both here
                ' and inside fp_CheckUser.
                If txtUserID.Text.Trim().ToUpper <> "SUPERVISOR" Then
                    str = "SELECT COUNT(*) FROM WebUsers WHERE EmployeeID=?"
                    str &= " And ProductID=?"
                    ' The global connection may have been closed by an earlier attempt, so it is
                    ' reopened before the command runs on it.
                    If cnGlobal.State = ConnectionState.Closed Then cnGlobal.Open()
                    objCmd = New System.Data.OleDb.OleDbCommand(str, cnGlobal)
                    objCmd.Parameters.AddWithValue("@EmployeeID", If(lInRecordset, ""))
                    objCmd.Parameters.AddWithValue("@ProductID", If(gs_ProdCode, ""))
                    Dim objCnt As Object = objCmd.ExecuteScalar
                    ' COUNT(*) always returns a number. If a Nothing does arrive, CType still
                    ' converts it to 0, which takes the denial path.
                    Dim iCount As Integer = CType(objCnt, Integer)
                    If iCount = 0 Then
                        MessageBox.Show("Login is denied to this user. Please assign him as Agent user by logging in to Agent using supervisor account. Agent users can be assigned by going to File Menu - License and User Management Screen.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor = System.Windows.Forms.Cursors.Default
                        ' The flag is set even on denial, so the caller can tell that the dialog
                        ' was shown although no login took place.
                        gb_Logindialogshown = True

                        Return
                    End If
                End If
                If txtUserID.Text.Trim = "" And gs_SecurityOn <> "False" Then
                    Msg = "You must Log in to BillQuick Agent. Until you Log in, BillQuick Agent will not" & vbNewLine
                    Msg = Msg & "work. To avoid this message in future, check the 'Remember Password'" & vbNewLine
                    Msg = Msg & "check box prior to logging in." & vbNewLine
                    MessageBox.Show(Msg, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPwd.Text = ""
                Else
                    ' fp_CheckUser receives the EmployeeID, not the typed LoginID, and the typed
                    ' password untrimmed. It trims the password itself before storing it for
                    ' comparison.
                    gb_success = fp_CheckUser(lInRecordset, txtPwd.Text)
                    Cursor = System.Windows.Forms.Cursors.Default
                    If Not gb_success Then
                        txtPwd.Text = ""
                        txtUserID.Focus()
                    End If
                End If
                If gb_success Then
                    ' From here on gs_UserID holds the upper-cased EmployeeID, or "SUPERVISOR" for
                    ' the supervisor account, rather than the LoginID the user typed.
                    gs_UserID = lInRecordset.Trim.ToUpper
                    ' When Remember is checked, the LoginID and the encrypted password are saved
                    ' so that frmLogin_Load can fill them in and submit automatically next time.
                    ' When it is unchecked, all three values are blanked so that no stale password
                    ' is left behind.
                    If chkremember.CheckState = System.Windows.Forms.CheckState.Checked Then
                        'Write the username down to the registry
                        gp_WritetoReg("UserID", txtUserID.Text.Trim)
                        gp_WritetoReg("CHKPWD", "1")
                        gp_WritetoReg("UserPWD", DoEncrypt(txtPwd.Text.Trim))
                    Else
                        gp_WritetoReg("UserID", "")
                        gp_WritetoReg("CHKPWD", "0")
                        gp_WritetoReg("UserPWD", "")
                    End If
                    System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    ll_retval = 1 'logon entry is already written by fp_CheckUser
                    If ll_retval = 0 Then
                        gs_UserID = ""
                        gs_Password = ""
                        txtUserID.Focus()
                    Else
                        Dim selectCmd As System.Data.OleDb.OleDbCommand
                        Dim LicenseValidation As Integer

                        gb_Logindialogshown = True
                        ' Company info must be loaded before gf_CheckTimeLock, because gs_CoName
                        ' is one of the values that call validates.
                        gp_GetCompanyInfo(cnGlobal)
                        gp_FillCustomLabelsArrays("ALL", "MAIN", True, cnGlobal.ConnectionString)
                        LicenseValidation = gf_CheckTimeLock(gs_CoName, gs_ProdCode, gs_ProdName, My.Resources.ProductAppendCode)
                        ' A positive result takes one of two paths: 999 or 1000 switches the
                        ' session to an evaluation enterprise setup, and any other positive value
                        ' ends the application. A result of zero or less goes straight to the Else
                        ' branch, which closes the form without the user-count check.
                        If LicenseValidation > 0 Then
                            If LicenseValidation = 999 Or LicenseValidation = 1000 Then 'Days Elapsed or Execution Limit Exceeded
                                ' These globals override the product identity for the rest of the
                                ' session. gi_EvalCopy also makes fp_CheckUser skip its WebUsers
                                ' membership check on later logins in this process.
                                gvi_NumOfPaidUsers = 5
                                gs_ProdFlavor = "ENT"
                                gs_ProdCode = "AG2015E"
                                gs_ProdName = "BillQuick Agent Enterprise"
                                gi_EvalCopy = True
                            Else
                                ' Application.Exit followed by End ends the process at once, so
                                ' nothing after this message runs for an unvalidated key.
                                MessageBox.Show("The License Key / Company Name could not be validated!" & vbCrLf & _
                                                "Agent will be terminated.", My.Resources.ApplicationName, MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information)
                                Application.Exit()
                                End
                            End If
                            objSplash.TopMost = True
                            ' Dir returns only the file name of gs_DBDir when that file exists, or
                            ' an empty string when it does not, so gs_DBName is cleared if the
                            ' path is missing.
                            gs_DBName = Trim(Dir(gs_DBDir, FileAttribute.Normal))
                            ' Reopens the global connection before the user-count query below,
                            ' which runs on cnGlobal.
                            gp_cnGlobal(True, "")
                            Dim CommandName As String
                            ' ProductID = Left 4 charecters check is for backward compatibility with other BQ 2011 version.SP-1301
                            str = "Select Count(EmployeeID) From WebUsers Where Left(Misc1,4)='AG2011';"
                            selectCmd = New OleDb.OleDbCommand(str, cnGlobal)
                            CommandName = CStr(selectCmd.ExecuteScalar)
                            ' The limit check only applies when a license key is present. For
                            ' example, with 7 matching rows and a limit of 5, all 7 rows are
                            ' deleted and only SUPERVISOR can still log in.
                            If CDbl(CommandName) > TimeLockRegLicProc.gvi_NumOfPaidUsers And gs_Lickey <> "" Then
                                Msg = My.Resources.ProductCode & " has detected that the number of employees marked" & vbLf
                                Msg = Msg & "as users exceeds the authorized user limit. To purchase " & vbLf
                                Msg = Msg & "additional licenses, please call your software vendor." & vbLf
                                Msg = Msg & "Agent will reset all employees as non-users. Please login" & vbLf
                                Msg = Msg & "as 'SUPERVISOR'."
                                MessageBox.Show(Msg, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' ProductID = 4 leftmost charecters check present for backward compatibility with 
                                ' other BQ 2011 veriosn. SP-1301
                                str = "Delete From WebUsers Where Left(Misc1,4)='AG2011';"
                                ' The delete runs right after the warning, with no confirmation,
                                ' and removes every matching row, not just the surplus.
                                selectCmd = New OleDb.OleDbCommand(str, cnGlobal)
                                selectCmd.ExecuteNonQuery()
                                CommandName = CStr(0)
                                selectCmd.Dispose()
                            End If
                            ' The connection is closed before the form is disposed, so that no
                            ' open global connection outlives the dialog.
                            If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
                            gp_cnGlobal(False, "")
                            Cursor = System.Windows.Forms.Cursors.Default
                            ' gb_success is already True at this point, so FormClosed does not end
                            ' the application thread. Setting fi_formLoadCompleted to -1 after
                            ' Dispose relies on it being a shared global, not a member of this
                            ' form.
                            Close()
                            Dispose()
                            fi_formLoadCompleted = -1
                        Else
                            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                            txtUserID.Focus()
                            Close()
                            Dispose()
                            fi_formLoadCompleted = -1
                        End If
                    End If
                End If
            Catch ex As Exception
                gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
            End Try
        Catch excpCmdOK As Exception
            gp_ExceptionHandler(excpCmdOK, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the user passes membership, password and logon-log checks. The result
    ''' starts as True and is cleared on the empty-ID, non-member, wrong-password, failed-log and
    ''' exception paths. Several failure paths also re-enable the dialog buttons so that the user
    ''' can try again.
    ''' </summary>
    Private Function fp_CheckUser(ByVal uID As String, ByVal Pwd As String) As Boolean
        Dim iCount As Integer
        Dim MsgText As String

        Try
            fp_CheckUser = True
            Dim cPwd As String = Trim(Pwd)
            gs_TempUserID = Trim(uID)
            gs_TempPassword = cPwd
            ' gs_TempUserID and gs_TempPassword must be set before this call, because
            ' fp_isSecurityOn reads the supervisor row with GetUpassword True. That read compares
            ' the stored password against gs_TempPassword and overwrites gs_UserID and
            ' gs_Password.
            If fp_isSecurityOn() Then
                gs_SecurityOn = "True"
            Else
                gs_SecurityOn = "False"
            End If
            If gs_TempUserID = "" Then
                fp_CheckUser = False
                Exit Function
            End If

            'Check if WebUsers table contains this user as a timekeeper for Agent
            ' SP-1354
            Dim Qry As String
            ' Same membership test as in cmdok_Click, but run through a freshly opened global
            ' connection built from gs_ConnectString.
            Qry = " SELECT COUNT(*) "
            Qry = Qry & " FROM WebUsers"
            Qry = Qry & " WHERE (((WebUsers.EmployeeID)=?) AND"
            Qry = Qry & "((WebUsers.ProductID)=?));"
            gp_cnGlobal(True, gs_ConnectString)
            Dim objCmd As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(Qry, cnGlobal)
            objCmd.Parameters.AddWithValue("@EmployeeID", If(uID, ""))
            objCmd.Parameters.AddWithValue("@ProductID", If(gs_ProdCode, ""))
            Dim objCnt As Object = objCmd.ExecuteScalar
            iCount = CType(objCnt, Integer)
            If objCmd IsNot Nothing Then
                objCmd.Dispose()
                objCmd = Nothing
            End If
            If objCnt IsNot Nothing Then
                objCnt = Nothing
            End If
            ' Evaluation copies and the supervisor account bypass membership. VB gives And higher
            ' precedence than AndAlso, so the count and name tests are combined first and are
            ' evaluated only when the copy is not an evaluation.
            If Not gi_EvalCopy AndAlso iCount = 0 And Not UCase(gs_TempUserID) = "SUPERVISOR" Then
                MsgText = "User ID '" & UCase(gs_TempUserID) & "' is not a BillQuick Agent User. " & vbCrLf & vbCrLf
                MsgText = MsgText & "It seems you may have typed incorrect User ID or you have not authorized any employees" & vbCrLf
                MsgText = MsgText & "to use BillQuick Agent. To add BillQuick Agent user, click on the ""Assign Users"" tab and sign in" & vbCrLf
                MsgText = MsgText & "with supervisor account. Select and assign the employees that you want to use BillQuick Agent." & vbCrLf
                MessageBox.Show(MsgText, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                fp_CheckUser = False
                txtUserID.Enabled = True
                txtPwd.Enabled = True
                cmdok.Enabled = True
                cmdcancel.Enabled = True
                Exit Function
            End If


            If gs_SecurityOn = "True" Then
                ' With GetUpassword True this call sets gs_UserID to the temporary user ID when
                ' the password matches, or to the incorrect-password marker when it does not. When
                ' no SecurityTable row exists, a non-supervisor gets default settings and
                ' gs_UserID is set to the temporary ID, so the check below passes.
                ff_getSecuritySettings(0, uID, "", "", True)
                If UCase(gs_UserID) = "#INCORRECT#PASSWORD#" Then
                    MessageBox.Show("The password does not match the User ID.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmdok.Enabled = True
                    fp_CheckUser = False
                    Exit Function
                End If
            End If
            ' The check passes either when the ID confirmed by ff_getSecuritySettings matches the
            ' typed ID (ignoring case) or when security is off. With security off, no password is
            ' compared at all.
            If UCase(gs_TempUserID) = UCase(gs_UserID) Or gs_SecurityOn = "False" Then
                cmdcancel.Enabled = True
                Dim ll_retval As Short
                ' gf_UserLog writes the LOGON entry, which is why cmdok_Click assumes the entry
                ' already exists. A return of 0 counts as a failed login and clears the remembered
                ' password.
                ll_retval = gf_UserLog(gs_TempUserID, "LOGON")
                If ll_retval = 0 Then
                    gs_Password = ""
                    fp_CheckUser = False
                    Exit Function
                End If
            Else
                MsgText = "You must log in to gain access to your BillQuick database. To disable" & Chr(13) & Chr(10)
                MsgText = MsgText & "this message in future, you can check the ""Remember"" check box" & Chr(13) & Chr(10)
                MsgText = MsgText & "prior to clicking on the 'Log In' button." & Chr(13) & Chr(10)
                MessageBox.Show(MsgText, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPwd.Text = ""
                cmdok.Enabled = True
                cmdcancel.BringToFront() ' Added for cancel button to make it appear on top of instrument when form loads. SP-5878
                cmdcancel.Enabled = False
                Exit Function
            End If
        Catch ex As Exception
            fp_CheckUser = False
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Function
    ''' <summary>
    ''' Reads the Settings row for one module and employee through its own connection and returns 0,
    ''' or 1 after an exception with the message and stack trace in strErrMsg. For module 0 the
    ''' first pipe-delimited field is an encrypted password that is decrypted in place. With
    ''' GetUpassword set, the decrypted value is compared against gs_TempPassword, and the outcome
    ''' is reported through gs_UserID. When no row exists, the level defaults are returned instead.
    ''' </summary>
    Private Function ff_getSecuritySettings(ByVal moduleID As Short, _
                                         ByVal EmpID As String, _
                                         ByRef strResult As String, _
                                         ByRef strErrMsg As String, _
                                         Optional ByRef GetUpassword As Boolean = False) As Short
        Dim lCmd As System.Data.OleDb.OleDbCommand
        Dim myconnection As New System.Data.OleDb.OleDbConnection
        Try
            Dim strSQL As String
            strSQL = "SELECT Settings FROM SecurityTable WHERE ModuleID="
            ' moduleID is a Short, so concatenating it yields only digits. Only the employee ID is
            ' passed as a parameter.
            strSQL = strSQL & CType(moduleID, String)
            strSQL = strSQL & " AND EmployeeID=?;"
            With myconnection
                .ConnectionString = gs_ConnectString
                .Open()
            End With
            lCmd = New System.Data.OleDb.OleDbCommand(strSQL, myconnection)
            lCmd.Parameters.AddWithValue("@EmployeeID", If(EmpID, ""))
            strResult = CStr(lCmd.ExecuteScalar)
            ' ExecuteScalar gives Nothing when no row matches, and CStr keeps that as Nothing, so
            ' it is normalised to "" to reach the no-row branch.
            If strResult Is Nothing Then strResult = ""
            If strResult <> "" Then
                If moduleID = 0 Then
                    Dim str1, str2 As String
                    If moduleID = 0 Then
                        ' Example: the stored value "abc|1|0|" splits into "abc", which is
                        ' decrypted, and "|1|0|", which keeps the leading pipe, so the result
                        ' becomes the decrypted text plus "|1|0|". A value without a pipe makes
                        ' IndexOf return -1, Substring throws, and the catch returns 1 with an
                        ' empty result.
                        str1 = strResult.Substring(0, strResult.IndexOf("|"))
                        str2 = strResult.Remove(0, strResult.IndexOf("|"))
                        str1 = DoDecrypt(str1)
                        strResult = str1.Trim + str2.Trim
                    End If
                    If GetUpassword Then
                        gs_Password = Trim(str1)
                        ' Both sides are upper-cased, so the password comparison ignores letter
                        ' case.
                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If
                    End If
                Else
                    'nothing for now.
                End If
            Else            'When no such row is found then
                ' Missing rows fall back to defaults: supervisor level "S" for SUPERVISOR and
                ' level "H" for everyone else. Only the latter also sets gs_UserID to
                ' gs_TempUserID.
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                    gs_UserID = gs_TempUserID
                End If
            End If
            ' Setting the connection to Nothing here makes the Finally block skip its second
            ' Close. When an exception occurs, the Finally block closes the connection instead.
            myconnection.Close()
            myconnection = Nothing
            Return 0
        Catch excp As Exception
            strErrMsg = excp.Message & vbCrLf & "(" & excp.StackTrace & ")" & vbCrLf
            strResult = String.Empty
            Return 1
        Finally
            If lCmd IsNot Nothing Then
                lCmd.Dispose()
                lCmd = Nothing
            End If
            If myconnection IsNot Nothing Then
                myconnection.Close()
                myconnection = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Security is on when the character after the first pipe in the supervisor's module 0 settings
    ''' is 1. Example: with no supervisor row, the default "SUPERVISOR|0|1|..." gives InStr = 11,
    ''' and Mid at position 12 gives "0", so the result is False. A failed read also gives False. A
    ''' non-numeric flag makes CDbl throw, and the handler leaves the result at its default of
    ''' False.
    ''' </summary>
    Private Function fp_isSecurityOn() As Boolean
        Dim ssresult, strError As String
        Dim ifound As Short
        Try
            Dim secresult As Short
            Dim EmpID As String
            secresult = 0
            EmpID = "SUPERVISOR"
            secresult = ff_getSecuritySettings(0, EmpID, ssresult, strError, True)
            If secresult = 0 Then
                ifound = InStr(ssresult, "|")
                If ifound < 0 Then fp_isSecurityOn = False
                Dim lsecurity As String
                lsecurity = Mid(ssresult, ifound + 1, 1)
                If CDbl(lsecurity) = 1 Then fp_isSecurityOn = True Else fp_isSecurityOn = False
            Else
                fp_isSecurityOn = False
            End If
        Catch excpGetSecuritySetting As Exception
            gp_ExceptionHandler(excpGetSecuritySetting, False, "BillQuick Agent", True)
        End Try
    End Function

    ''' <summary>
    ''' Builds default pipe-delimited permission flags for levels "S" and "H" by module ID. Module 0
    ''' is prefixed with the employee ID, which is what fp_isSecurityOn expects. Levels M and L, any
    ''' other level and module IDs outside 0 to 31 return Nothing.
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String, ByVal moduleID As Integer) As String
        Select Case level.Trim.ToUpper
            Case "S"
                Select Case moduleID
                    Case 0
                        ' The 0 right after the ID makes fp_isSecurityOn report security as off
                        ' when no supervisor row is stored.
                        gf_getDefaultSecuritySettings = empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 1
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 3
                        gf_getDefaultSecuritySettings = "1|1|1|"
                    Case 4
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case 6
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 8
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 9
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 11
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 12
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 13
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case 14
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 15
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 16
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 18
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 19
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 20
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 21
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 23
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 24
                        gf_getDefaultSecuritySettings = "1|"
                    Case 25
                        gf_getDefaultSecuritySettings = "1|"
                    Case 26
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 27
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28
                        gf_getDefaultSecuritySettings = "1|1|1|1|1"
                    Case 29
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 30
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 31
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select
            ' Level H matches level S except for a few flags: the security field after the ID in
            ' module 0, the 14th flag of module 8, the 15th flag of module 10, and the first flag
            ' of module 28.
            Case "H"
                Select Case moduleID
                    Case 0
                        gf_getDefaultSecuritySettings = empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 1
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case 3
                        gf_getDefaultSecuritySettings = "1|1|1|"
                    Case 4
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case 6
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 8
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|"
                    Case 9
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|"
                    Case 11
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 12
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case 13
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case 14
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 15
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 16
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 18
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 19
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 20
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 21
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22
                        gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case 23
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case 24
                        gf_getDefaultSecuritySettings = "1|"
                    Case 25
                        gf_getDefaultSecuritySettings = "1|"
                    Case 26
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 27
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28
                        gf_getDefaultSecuritySettings = "0|1|1|1|1"
                    Case 29
                        gf_getDefaultSecuritySettings = "1|1|1|1|1| "
                    Case 30
                        gf_getDefaultSecuritySettings = "1|1|"
                    Case 31
                        gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select
            Case "M"
            Case "L"
            Case Else
        End Select
    End Function

    ''' <summary>
    ''' Saves the Remember choice under the AG2015 section for this form's Name before closing the
    ''' global connection. When the dialog was opened from the login menu, it returns without
    ''' closing, so only a startup login cancel ends the application.
    ''' </summary>
    Private Sub cmdcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdcancel.Click
        If chkremember.CheckState = System.Windows.Forms.CheckState.Checked Then
            gf_SaveRegSetting("AG2015", Name, "LastUserID", txtUserID.Text.Trim.ToUpper)
            gf_SaveRegSetting("AG2015", Name, "chkRemember", "1")
        Else
            gf_SaveRegSetting("AG2015", Name, "LastUserID", "")
            gf_SaveRegSetting("AG2015", Name, "chkRemember", "0")
        End If

        If cnGlobal.State = ConnectionState.Open Then
            gp_cnGlobal(False, "")
        End If
        If gb_ClickedFromLoginMenu Then
            Exit Sub
        End If
        ' clear skip warning checkbox
        Try
            ' Any error while touching frmAgent is swallowed, so a missing or disposed main form
            ' cannot stop the exit.
            frmAgent.chkSkipWarning.Checked = False
        Catch ex As Exception

        End Try
        ' Dispose is called before Close. Application.Exit then stops all message loops whatever
        ' state the form is in.
        gb_DBChanged = True
        Me.Dispose()
        Me.Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Close calls in cmdok_Click. Only a startup login that did
    ''' not succeed ends the UI thread here.
    ''' </summary>
    Private Sub frmLogin_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gb_Logindialogshown = True
        If gb_ClickedFromLoginMenu Then
            Exit Sub
        End If
        If Not gb_success Then
            Application.ExitThread()
        End If
    End Sub

    ''' <summary>
    ''' Restores the remembered credentials and, for a startup login only, submits them at once
    ''' through cmdok_Click. A failed auto-login leaves the form open with the password box cleared.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim dbpwd As String
        Dim pwd As String

        LblLogin.Text = "Company: " & gs_CoName
        ' The registry stores "1" or "0", which CShort maps to CheckState Checked or Unchecked.
        chkremember.CheckState = CShort(gf_GetRegSetting("CHKPWD", "0"))
        If chkremember.CheckState = System.Windows.Forms.CheckState.Checked Then
            txtUserID.Text = gf_GetRegSetting("UserID", "").Trim
            ' The saved password is decrypted but only shown when a user ID was also saved, so a
            ' password without a user ID is ignored.
            dbpwd = gf_GetRegSetting("UserPWD", "")
            pwd = DoDecrypt(dbpwd)
            If txtUserID.Text.Trim <> "" Then
                txtPwd.Text = pwd
            End If
            If Not gb_ClickedFromLoginMenu And txtUserID.Text <> "" Then
                cmdok_Click(Nothing, Nothing)
            End If
        End If

    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click
        gp_ShowHelp(22, Me)
    End Sub

    Private Sub txtPwd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPwd.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Enter in the password box runs the same path as the OK button, with Nothing arguments,
        ' which cmdok_Click does not read.
        If KeyCode = System.Windows.Forms.Keys.Enter Then
            cmdok_Click(Nothing, Nothing)
        End If
    End Sub

End Class
