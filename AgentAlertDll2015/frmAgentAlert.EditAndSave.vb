Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports BQInstrument2015
Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Binds every editor to the AlertDetails table once. The DataBindings count check keeps a
    ''' second call from binding the same property twice, which Windows Forms rejects with an
    ''' exception. This must run before cmdNew_Click, which relies on AlertCrcyMgr and the column
    ''' defaults.
    ''' </summary>
    Private Sub fp_BindControls()
        Dim strError As String
        Try
            If txtAlertName.DataBindings.Count < 1 Then
                With dsAlertDetail.Tables("AlertDetails")
                    ' These defaults apply to rows created later by AddNew. A new alert starts
                    ' active and on-screen only, with the date and all four filter ranges off and
                    ' each range's And option chosen.
                    .Columns("Active").DefaultValue = 1
                    .Columns("IgnoreLastScanDate").DefaultValue = 0
                    .Columns("HasEmailAddressAlert").DefaultValue = 0
                    .Columns("HasCGAlert").DefaultValue = 0
                    .Columns("HasEGAlert").DefaultValue = 0
                    .Columns("HasVGAlert").DefaultValue = 0
                    .Columns("HasOtherEmailAlert").DefaultValue = 0
                    .Columns("HasOnScreenAlert").DefaultValue = 1
                    .Columns("DateAnd").DefaultValue = 1
                    .Columns("DateOn").DefaultValue = 0
                    .Columns("FilterAnd1").DefaultValue = 1
                    .Columns("FilterOn1").DefaultValue = 0
                    .Columns("FilterAnd2").DefaultValue = 1
                    .Columns("FilterOn2").DefaultValue = 0
                    .Columns("FilterAnd3").DefaultValue = 1
                    .Columns("FilterOn3").DefaultValue = 0
                    .Columns("FilterAnd4").DefaultValue = 1
                    .Columns("FilterOn4").DefaultValue = 0
                End With
                ' Every binding uses the same table object, so all controls share this one
                ' currency manager. AddNew and EndCurrentEdit on it move every control together.
                AlertCrcyMgr = Me.BindingContext(dsAlertDetail.Tables("AlertDetails"))
                txtAlertName.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "AlertName")
                cmbAlertType.DataBindings.Add("Value", dsAlertDetail.Tables("AlertDetails"), "AlertID")
                cmbOperator.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CompFieldOperator")
                txtValue.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CompValue")
                txtMaxNoAlerts.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "MaxMessages")
                chkActive.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "Active")
                chkIgnoreLastScanDate.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "IgnoreLastScanDate")
                chkAlertEmail.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasEmailAddressAlert")
                chkCG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasCGAlert")
                cmbCG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CGID")
                chkEG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasEGAlert")
                cmbEG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EGID")
                chkVG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasVGAlert")
                cmbVG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "VGID")
                chkOtherEmails.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasOtherEmailAlert")
                txtOtherEmails.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "OtherEmailAddresses")
                txtSubject.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EmailSubject")
                txtMessage.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EmailMessageBody")
                chkAlertScreen.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasOnScreenAlert")
                '5.x
                optDateAnd.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "DateAnd")
                chkDateOn.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "DateOn")
                cmbDateFrom.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "DateFrom")
                cmbDateTo.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "DateTo")
                optFilterAnd1.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd1")
                chkFilter1.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn1")
                cmbFilterFrom1.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter1a")
                cmbFilterTo1.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter1b")
                optFilterAnd2.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd2")
                chkFilter2.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn2")
                cmbFilterFrom2.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter2a")
                cmbFilterTo2.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter2b")
                optFilterAnd3.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd3")
                chkFilter3.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn3")
                cmbFilterFrom3.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter3a")
                cmbFilterTo3.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter3b")
                optFilterAnd4.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd4")
                chkFilter4.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn4")
                cmbFilterFrom4.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter4a")
                cmbFilterTo4.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter4b")

            End If

        Catch ex As Exception
            ' txtAlertName is bound first, so a failure after that point still makes later calls
            ' skip the whole binding block.
            strError = "An Error Occurred in  fp_BindControls  : " & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace & vbCrLf
            MessageBox.Show(strError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    'UPGRADE_WARNING: Event frmAgentAlert.Closed may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub frmAgentAlert_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        ' Settings go under "AL2015" with the form's Name as the section. The normal state saves
        ' Top, Height, Width, Left and State 0. The maximized state saves only State 2 and keeps
        ' the last normal bounds. The minimized state saves nothing.
        Try

            Dim strAppName As String
            Dim strSection As String
            Dim strKey As String
            Dim strSetting As String

            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "Top"
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.Top. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                strSetting = CStr(Me.Top)
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                'UPGRADE_WARNING: Couldn't resolve default property of object strSetting. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Me.Top = CInt(strSetting)
                Me.Name = strSection

                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "Height"
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.Height. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                strSetting = CStr(Me.Height)
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                'UPGRADE_WARNING: Couldn't resolve default property of object strSetting. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Me.Height = CInt(strSetting)
                Me.Name = strSection

                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "Width"
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.Width. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                strSetting = CStr(Me.Width)
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                'UPGRADE_WARNING: Couldn't resolve default property of object strSetting. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Me.Width = CInt(strSetting)
                Me.Name = strSection

                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "Left"
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.Left. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                strSetting = CStr(Me.Left)
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                'UPGRADE_WARNING: Couldn't resolve default property of object strSetting. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Me.Left = CInt(strSetting)
                Me.Name = strSection

                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "State"
                strSetting = "0"
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                Me.Name = strSection

            ElseIf Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                strAppName = "AL2015"
                strSection = Me.Name
                strKey = "State"
                strSetting = "2"
                gf_SaveRegSetting(strAppName, strSection, strKey, strSetting)
                Me.Name = strSection
            End If


            ' Any exception in this block is swallowed, so closing the form is never stopped by
            ' it.
            gp_cnAGGlobal(False)
            gp_cnGlobal(False)
        Catch ex As Exception
        End Try
        ' This runs outside the Try, so usage tracking ends even when saving the settings fails.
        ' It is skipped when no tracker object exists.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If
    End Sub


    'Save Region Start
    Private Sub cmbAlertType_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAlertType.ValueChanged

        Dim sSQL As String
        Dim dtAlertWise As DataTable
        Dim sCurrentAlertID As String
        Dim CustomerGroupTable As DataTable
        Dim salesRepTable As DataTable
        Dim drow As DataRow
        sCurrentAlertID = cmbAlertType.Value   'UPGRADE_WARNING: Couldn't resolve default property of object cmbAlertType.Value. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        ' An empty alert type value changes nothing, leaving the groups, labels and lists as they
        ' were.
        Select Case sCurrentAlertID
            Case ""
            Case Else

                sSQL = "SELECT AlertBaseTable.UsesCompField,AlertBaseTable.CompFieldType,AlertBaseTable.DateFieldName, AlertBaseTable.DateFieldLabel,"
                'Description
                sSQL = sSQL & "AlertBaseTable.Filter1FieldName,AlertBaseTable.Filter2FieldName,"
                sSQL = sSQL & "AlertBaseTable.Filter3FieldName,AlertBaseTable.Filter4FieldName, "
                sSQL = sSQL & "AlertBaseTable.Filter1FieldLabel,AlertBaseTable.Filter2FieldLabel,"
                sSQL = sSQL & "AlertBaseTable.Filter3FieldLabel,AlertBaseTable.Filter4FieldLabel "
                'FROM Clause
                sSQL = sSQL & "FROM AlertBaseTable "

                ' Val keeps the leading number of the value and formats it with the invariant
                ' culture, so only digits reach the SQL. For example, "12" gives 12, "12abc" gives
                ' 12, and a non-numeric value gives 0.
                sSQL = sSQL & "WHERE AlertID = " & Val(sCurrentAlertID).ToString(Globalization.CultureInfo.InvariantCulture) & ";"

                dtAlertWise = gf_GetDataTable(sSQL, cnAGGlobal)
                ' When the query returns no rows, the date and filter groups and the operator
                ' controls keep their previous state.
                If Not dtAlertWise Is Nothing AndAlso dtAlertWise.Rows.Count > 0 Then
                    ' A DBNull field joined with "" gives an empty string, so a null field name
                    ' counts as absent and disables its group.
                    If dtAlertWise.Rows(0)("DateFieldName") & "" <> "" Then
                        grpFilterDate.Enabled = True
                        chkDateOn.Text = dtAlertWise.Rows(0)("DateFieldLabel")
                        ' Generic words in the stored label are swapped for the user's custom
                        ' terms. Replace is case-sensitive, so only words spelled with a leading
                        ' capital change.
                        chkDateOn.Text = chkDateOn.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)
                        chkDateOn.Text = chkDateOn.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
                        chkDateOn.Text = chkDateOn.Text.Replace("Activity", clsBQAlert.ActivityCustomLabel)
                        chkDateOn.Text = chkDateOn.Text.Replace("Vendor", clsBQAlert.VendorCustomLabel)
                        chkDateOn.Text = chkDateOn.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                    Else
                        grpFilterDate.Enabled = False
                    End If

                    If dtAlertWise.Rows(0)("Filter1FieldName") & "" <> "" Then
                        grpFilter1.Enabled = True
                        chkFilter1.Text = dtAlertWise.Rows(0)("Filter1FieldLabel")
                        chkFilter1.Text = chkFilter1.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
                        chkFilter1.Text = chkFilter1.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)
                        chkFilter1.Text = chkFilter1.Text.Replace("Activity", clsBQAlert.ActivityCustomLabel)
                        chkFilter1.Text = chkFilter1.Text.Replace("Vendor", clsBQAlert.VendorCustomLabel)
                        chkFilter1.Text = chkFilter1.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                    Else
                        grpFilter1.Enabled = False
                    End If

                    If dtAlertWise.Rows(0)("Filter2FieldName") & "" <> "" Then
                        grpFilter2.Enabled = True
                        chkFilter2.Text = dtAlertWise.Rows(0)("Filter2FieldLabel")
                        chkFilter2.Text = chkFilter2.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
                        chkFilter2.Text = chkFilter2.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)
                        chkFilter2.Text = chkFilter2.Text.Replace("Activity", clsBQAlert.ActivityCustomLabel)
                        chkFilter2.Text = chkFilter2.Text.Replace("Vendor", clsBQAlert.VendorCustomLabel)
                        chkFilter2.Text = chkFilter2.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                    Else
                        grpFilter2.Enabled = False
                    End If

                    If dtAlertWise.Rows(0)("Filter3FieldName") & "" <> "" Then
                        grpFilter3.Enabled = True
                        chkFilter3.Text = dtAlertWise.Rows(0)("Filter3FieldLabel")
                        chkFilter3.Text = chkFilter3.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
                        chkFilter3.Text = chkFilter3.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)

                        chkFilter3.Text = chkFilter3.Text.Replace("Activity", clsBQAlert.ActivityCustomLabel)
                        CustomerGroupTable = New DataTable
                        ' The filter 3 list holds active isSub = -1 rows when the field name
                        ' contains "Vendor", otherwise active isSub = 0 rows. Only the matching
                        ' label word is replaced in each branch.
                        If dtAlertWise.Rows(0)("Filter3FieldName").ToString().Contains("Vendor") Then
                            chkFilter3.Text = chkFilter3.Text.Replace("Vendor", clsBQAlert.VendorCustomLabel)
                            sSQL = "SELECT EmployeeID as ID, EmpFName as First_Name, EmpLName as Last_Name FROM Employee WHERE isSub=-1 AND Status='Active' Order BY EmployeeID;"
                        Else
                            chkFilter3.Text = chkFilter3.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                            sSQL = "SELECT EmployeeID as ID, EmpFName as First_Name, EmpLName as Last_Name FROM Employee WHERE isSub=0 AND Status='Active' Order BY EmployeeID;"
                        End If

                        CustomerGroupTable = gf_GetDataTable(sSQL, cnGlobal)

                        ' Both combos are cleared and then given the same table, so the From and
                        ' To lists always match.
                        cmbFilterFrom3.ValueMember = "ID"
                        cmbFilterTo3.ValueMember = "ID"

                        cmbFilterFrom3.DataSource = Nothing
                        cmbFilterTo3.DataSource = Nothing

                        cmbFilterFrom3.DataSource = CustomerGroupTable
                        cmbFilterTo3.DataSource = CustomerGroupTable

                    Else
                        grpFilter3.Enabled = False
                    End If

                    If dtAlertWise.Rows(0)("Filter4FieldName") & "" <> "" Then
                        grpFilter4.Enabled = True
                        chkFilter4.Text = dtAlertWise.Rows(0)("Filter4FieldLabel")
                        chkFilter4.Text = chkFilter4.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
                        chkFilter4.Text = chkFilter4.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)

                        chkFilter4.Text = chkFilter4.Text.Replace("Activity", clsBQAlert.ActivityCustomLabel)
                        chkFilter4.Text = chkFilter4.Text.Replace("Vendor", clsBQAlert.VendorCustomLabel)
                        chkFilter4.Text = chkFilter4.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                    Else
                        grpFilter4.Enabled = False
                    End If

                    ' A null, empty or "0" UsesCompField hides the operator and value controls,
                    ' which also turns off the value check in cmdSave_Click. The "of" label and
                    ' combo stay hidden for every type.
                    If dtAlertWise.Rows(0)("UsesCompField") & "" = "" _
                    Or dtAlertWise.Rows(0)("UsesCompField") & "" = "0" Then
                        'No operator and value selection possible
                        txtValue.Enabled = False
                        'To hide the operator and value contrls when not relevant
                        cmbOperator.Visible = False
                        txtValue.Visible = False
                        lblValue.Visible = False
                        lblOf.Visible = False
                        cmbOf.Visible = False
                        lblWhere.Visible = False
                    Else
                        txtValue.Enabled = True
                        'To show the operator and value contrls when relevant
                        cmbOperator.Visible = True
                        txtValue.Visible = True
                        lblValue.Visible = True
                        lblOf.Visible = False
                        cmbOf.Visible = False
                        lblWhere.Visible = True
                    End If
                End If

                ' For filter 4, types 4, 6 and 7 list the distinct EmpManager values of active
                ' employees. Every other type lists active employees whose EmployeeID appears on a
                ' project. This list loads even when the alert row query returns no rows.
                If sCurrentAlertID <> "4" And sCurrentAlertID <> "6" And sCurrentAlertID <> "7" Then
                    sSQL = "SELECT DISTINCT (Employee.EmployeeID) as ID, Employee.EmpFName as First_Name, EmpLName as Last_Name"
                    sSQL = sSQL & " FROM Employee INNER JOIN Project ON Employee.EmployeeID = Project.EmployeeID WHERE Employee.Status='Active';"
                Else
                    sSQL = "SELECT DISTINCT (Employee.EmpManager) as ID, Employee1.EmpFName as First_Name, Employee1.EmpLName as Last_Name"
                    sSQL = sSQL & " FROM Employee INNER JOIN Employee As Employee1 ON Employee.EmpManager = Employee1.EmployeeID WHERE Employee.Status='Active';"
                End If

                salesRepTable = gf_GetDataTable(sSQL, cnGlobal)
                ' Alert types 14 and 16 get an extra "Supervisor" entry appended after the query.
                ' Only its ID column is set, so its name columns are null.
                If sCurrentAlertID = "14" Or sCurrentAlertID = "16" Then
                    drow = salesRepTable.NewRow
                    drow(0) = "Supervisor"
                    salesRepTable.Rows.Add(drow)
                End If
                cmbFilterFrom4.DataSource = Nothing
                cmbFilterTo4.DataSource = Nothing

                cmbFilterFrom4.DataSource = salesRepTable
                cmbFilterTo4.DataSource = salesRepTable
        End Select

    End Sub

    ''' <summary>
    ''' The drop-down is sized to the combo's own width, and its column headers are hidden.
    ''' </summary>
    Private Sub cmbOperator_InitializeLayout(ByVal eventSender As System.Object, ByVal eventArgs As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbOperator.InitializeLayout
        cmbOperator.DropDownWidth = cmbOperator.Width
        gp_SetColorScheme(eventSender, True, False, True, True, 10, 0)
        cmbOperator.DisplayLayout.Bands(0).ColHeadersVisible = False
    End Sub

    ''' <summary>
    ''' Switches the form to add mode. The grid is disabled so the selection cannot change during
    ''' the add. Only Cancel stays enabled on the toolbar until cmdSave_Click restores the rest.
    ''' </summary>
    Private Sub cmdNew_Click()
        'UPGRADE_WARNING: Couldn't resolve default property of object UTabMain.Tabs(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        UTabMain.Tabs("SetanAlert").Selected = True
        'UPGRADE_WARNING: Couldn't resolve default property of object gdViewAlerts.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        gdViewAlerts.Enabled = False
        'UPGRADE_WARNING: Couldn't resolve default property of object cmbAlertType.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmbAlertType.Enabled = True

        txtAlertName.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object cmbOperator.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmbOperator.Enabled = True
        txtValue.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object cmbOf.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmbOf.Enabled = False
        'UPGRADE_WARNING: Couldn't resolve default property of object lblOf.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        lblOf.Enabled = False

        With UTBManagerAgentAlert
            'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Tools("kDelete").SharedProps.Enabled = False
            'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Tools("kClose").SharedProps.Enabled = False
            'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Tools("kRun").SharedProps.Enabled = False
            'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Tools("kCancel").SharedProps.Enabled = True
            'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            .Tools("kNew").SharedProps.Enabled = False
        End With

        ' The new row takes the column defaults set in fp_BindControls. AlertCrcyMgr is assigned
        ' only there, so that method must have run first.
        AlertCrcyMgr.AddNew()


        ' These values are written through the bindings into the new row. The prompt texts remain
        ' the row's data unless the user replaces them, and the Refine tab stays disabled until a
        ' save.
        txtMaxNoAlerts.Text = 5
        txtAlertName.Text = "Type in the Alert Description / Name here..."
        txtAlertName.SelectAll()
        txtValue.Text = ""   'Select First Item from list
        'UPGRADE_WARNING: Couldn't resolve default property of object cmbOperator.Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmbOperator.Rows(0).Selected = True
        'UPGRADE_WARNING: Couldn't resolve default property of object cmbAlertType.Rows. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmbAlertType.Rows(0).Selected = True

        txtSubject.Text = "Type in the email subject / title..."

        txtMessage.Text = "Type in the email body..."

        txtOtherEmails.Text = "Type in other email address(es) ..."
        txtAlertName.Focus()
        'UPGRADE_WARNING: Couldn't resolve default property of object UTabMain.Tabs(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        UTabMain.Tabs("RefineanAlert").Enabled = False

    End Sub

    Private Sub cmdSave_Click()
        Dim bNotSaved As Boolean = False
        Dim FilteredDataRows() As DataRow

        ' bNotSaved is set True first, so an early Exit Sub during validation keeps the form in
        ' add mode. Finally resets the controls only when it is False.
        Try
            'Field validations 

            bNotSaved = True
            If txtAlertName.Text.Trim() = String.Empty Then
                MessageBox.Show("Alert Name cannot be left blank, please enter the alert name.", "BillQuick Agent 2015", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAlertName.SelectAll()
                txtAlertName.Enabled = True
                Exit Sub
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object Me.ActiveControl. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            Me.ActiveControl = chkFilter1
            'UPGRADE_WARNING: Couldn't resolve default property of object Me.ActiveControl.DataBindings.Count. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If Me.ActiveControl.DataBindings.Count > 0 Then
                'UPGRADE_WARNING: Couldn't resolve default property of object Me.ActiveControl.DataBindings.BindingMemberInfo.BindingField. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Me.ActiveControl.DataBindings.Item(0).BindingManagerBase.EndCurrentEdit()
            End If

            ' Focus moves to a bound control, and its binding manager ends the current edit. This
            ' pushes the typed values into the row before the name check below reads the table.
            ' From here on, an exception leaves bNotSaved False, so Finally returns the form to
            ' browse mode.
            bNotSaved = False

            UTabMain.Focus()
            'Field validations end

            'Is Alert Name exists? If yes then inform the user else continue to save procedure
            FilteredDataRows = dsAlertDetail.Tables("AlertDetails").Select("AlertName ='" & txtAlertName.Text.Trim().Replace("'", "''") & "'")

            ' The edit was committed above, so the row being saved is already in the table and
            ' matches its own name. Only a count above one means another alert shares the name.
            ' Select ignores case unless the table's CaseSensitive is set. Quotes in the name are
            ' doubled for the filter, e.g. Bob's alert becomes 'Bob''s alert'.
            If FilteredDataRows.Length > 1 Then
                bNotSaved = True
                MessageBox.Show("The Alert Name you entered already exists, Please enter a different and unique Alert Name.", "BillQuick Agent 2015", MessageBoxButtons.OK, MessageBoxIcon.Information)

                txtAlertName.Enabled = True
                txtAlertName.SelectAll()
                txtAlertName.Focus()
                Exit Sub
            End If

            'value field validation.
            'UPGRADE_WARNING: Couldn't resolve default property of object txtValue.Visible. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If txtValue.Enabled And txtValue.Visible Then
                ' This check applies only when the value box is both enabled and visible.
                ' cmbAlertType_ValueChanged sets that only for alert types whose UsesCompField is
                ' set.
                If IsDBNull(txtValue.Text) Or txtValue.Text.Trim.Length = 0 Then
                    MessageBox.Show("Invalid input in value field...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtValue.Focus()

                    bNotSaved = True
                    txtAlertName.Enabled = True
                    Exit Sub
                End If
            End If

            If ValidateData() = False Then
                bNotSaved = True
                txtAlertName.Enabled = True
                Exit Sub
            End If

            ' Commits the shared currency manager's edit so the row counts as Added or Modified
            ' for the HasChanges tests below.
            AlertCrcyMgr.EndCurrentEdit()

            'UPGRADE_WARNING: Couldn't resolve default property of object dsAlertDetail.HasChanges. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If dsAlertDetail.HasChanges = True Then
                'UPGRADE_WARNING: Couldn't resolve default property of object FilteredDataRows(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FilteredDataRows(0).BeginEdit()
                'UPGRADE_WARNING: Couldn't resolve default property of object FilteredDataRows(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FilteredDataRows(0).Item("LastModified") = Now
                'UPGRADE_WARNING: Couldn't resolve default property of object FilteredDataRows(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FilteredDataRows(0).Item("LastAlertSentOn") = Now.Date

                ' FilteredDataRows(0) is the row carrying this name, stamped above with the
                ' current time and today's date. If nothing matched, indexing it throws and the
                ' Catch rolls the table back. Blank group IDs become DBNull, so an unselected
                ' group combo stores a null rather than an empty string.
                If FilteredDataRows(0)("CGID").ToString.Trim = String.Empty Then
                    FilteredDataRows(0)("CGID") = DBNull.Value
                End If
                If FilteredDataRows(0)("EGID").ToString.Trim = String.Empty Then
                    FilteredDataRows(0)("EGID") = DBNull.Value
                End If
                If FilteredDataRows(0)("VGID").ToString.Trim = String.Empty Then
                    FilteredDataRows(0)("VGID") = DBNull.Value
                End If

                'UPGRADE_WARNING: Couldn't resolve default property of object FilteredDataRows(0). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                FilteredDataRows(0).EndEdit()
            End If


            'UPGRADE_WARNING: Couldn't resolve default property of object dsAlertDetail.HasChanges. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If dsAlertDetail.HasChanges(DataRowState.Added) = True Then
                ' Added rows are checked first. Update on the dataset also sends any modified rows
                ' in the same call. The table is then cleared and refilled so it mirrors the
                ' database after the insert.
                OleDbDataAdapter1.Update(dsAlertDetail, "AlertDetails")

                dsAlertDetail.Tables("AlertDetails").Clear()

                OleDbDataAdapter1.Fill(dsAlertDetail, "AlertDetails")

                MessageBox.Show("Data Saved Successfully!", "BillQuick Agent 2015", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf dsAlertDetail.HasChanges(DataRowState.Modified) = True Then
                ' When only existing rows changed, they are written without reloading the table.
                OleDbDataAdapter1.Update(dsAlertDetail.Tables("AlertDetails"))

                MessageBox.Show("Data Saved Successfully!", "BillQuick Agent 2015", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            'UPGRADE_WARNING: Couldn't resolve default property of object UTabMain.Tabs(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            UTabMain.Tabs("RefineanAlert").Enabled = True
            Beep()

        Catch ex As Exception
            ' Any failure while saving discards every pending change in the table, including a row
            ' just made by AddNew, and says so. Finally still runs afterwards.
            dsAlertDetail.Tables("AlertDetails").RejectChanges()
            MessageBox.Show("The Alert could not be saved." & vbCrLf & ex.Message, "BillQuick Agent 2015", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            ' Exit Sub inside the Try still runs this block. When bNotSaved is False, the grid,
            ' combos and toolbar go back to the browse state that cmdNew_Click switched off.
            If bNotSaved = False Then
                bNotSaved = False
                'UPGRADE_WARNING: Couldn't resolve default property of object gdViewAlerts.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                gdViewAlerts.Enabled = True
                'UPGRADE_WARNING: Couldn't resolve default property of object cmbAlertType.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                cmbAlertType.Enabled = True

                'UPGRADE_WARNING: Couldn't resolve default property of object cmbOperator.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                cmbOperator.Enabled = True

                'UPGRADE_WARNING: Couldn't resolve default property of object cmbOf.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                cmbOf.Enabled = False
                'UPGRADE_WARNING: Couldn't resolve default property of object lblOf.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                lblOf.Enabled = False
                With UTBManagerAgentAlert
                    'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Tools("kDelete").SharedProps.Enabled = True
                    'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Tools("kClose").SharedProps.Enabled = True
                    'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Tools("kRun").SharedProps.Enabled = True
                    'UPGRADE_WARNING: Couldn't resolve default property of object .SharedProps().Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    .Tools("kCancel").SharedProps.Enabled = False

                    .Tools("kNew").SharedProps.Enabled = True
                End With
            End If
        End Try
    End Sub
    'Save Region End

End Class
