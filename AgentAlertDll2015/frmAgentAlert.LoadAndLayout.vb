' Manages the agent alert form's toolbar commands, window placement, lookup data and grid layouts.
' Load restores the window from registry settings under "AL2015", keyed by the form's Name, and
' FormClosed writes them back, so the two handlers must keep the same key and value names. Load
' then points the data adapter at cnAGGlobal, refreshes the alert base table, fills the alert grid
' and binds the alert type, filter range, group and operator combos. Usage tracking starts at the
' end of Load and ends on close, only when ObjBQInstrumentGlobal exists. The grid layout handlers
' hide the stored alert definition columns and show Active as an image.
Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Routes each toolbar click by its tool key to the matching command handler. Keys not listed
    ''' here do nothing beyond the check just below.
    ''' </summary>
    Private Sub UTBManagerAgentAlert_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UTBManagerAgentAlert.ToolClick

        ' Runs before the key is examined, so any tool click, known or not, locks the alert name
        ' box whenever the grid holds at least one row.
        If gdViewAlerts.Rows.Count <> 0 Then
            txtAlertName.Enabled = False
        End If

        Select Case e.Tool.Key

            Case "kNew"
                Call cmdNew_Click()

            Case "kSave"
                Call cmdSave_Click()

            Case "kDelete"
                Call cmdDelete_Click()

            Case "kClose"
                ' Cancel runs before Close, so its effects happen before FormClosed saves the
                ' window placement.
                Call cmdCancel_Click()
                Me.Close()

            Case "kHelp"
                Try
                    ' 9 is the help topic ID. gp_ShowHelp already catches its own errors, so this
                    ' outer catch only reports failures of the call itself.
                    Call gp_ShowHelp(9, Me)
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message, "Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End Try

            Case "kRun"
                Call cmdRun_Click()

            Case "kCancel"
                Call cmdCancel_Click()

            Case "kSearch", "kGo"
                Call cmdSearch_Click()

        End Select

    End Sub

    ''' <summary>
    ''' Opens the topic in gs_HelpFile by topic ID, which is passed as text (9 becomes "9"). Any
    ''' failure is shown as a warning and is not rethrown.
    ''' </summary>
    Private Sub gp_ShowHelp(ByVal HelpIndex As Int16, ByRef pForm As Form)
        Try
            System.Windows.Forms.Help.ShowHelp(pForm, gs_HelpFile, HelpNavigator.TopicId, CStr(HelpIndex))
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Saves either the state alone or the full bounds. Load reads these same names under "AL2015"
    ''' and the form's Name.
    ''' </summary>
    Private Sub frmAgentAlert_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim ModuleName As String
        Dim KeyName As String
        Dim SubKeyName As String
        Dim SubKeyValue As String
        ' A minimized or maximized window saves only State "2" and keeps the last saved bounds.
        ' Load opens that state maximized, not minimized.
        If Me.WindowState = FormWindowState.Minimized OrElse Me.WindowState = FormWindowState.Maximized Then
            ModuleName = "AL2015"
            KeyName = Me.Name
            SubKeyName = "State"
            SubKeyValue = "2"
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Name = KeyName
        Else
            ModuleName = "AL2015"
            KeyName = Me.Name
            SubKeyName = "Top"
            ' SubKeyValue is a String, so the coordinate is converted to text, for example Top 120
            ' is stored as "120". The next line converts it back to the same number.
            SubKeyValue = Me.Top
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Top = SubKeyValue
            Me.Name = KeyName
            ModuleName = "AL2015"
            KeyName = Me.Name
            SubKeyName = "Height"
            SubKeyValue = Me.Height
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Height = SubKeyValue
            Me.Name = KeyName
            ModuleName = "AL2015"
            KeyName = Me.Name
            SubKeyName = "Width"
            SubKeyValue = Me.Width
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Width = SubKeyValue
            Me.Name = KeyName
            ModuleName = "AL2015"
            KeyName = Me.Name
            SubKeyName = "Left"
            SubKeyValue = Me.Left
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Left = SubKeyValue
            Me.Name = KeyName
            ModuleName = "AL2015"
            KeyName = Me.Name
            ' State "0" is written after the four bounds. Load treats any value other than "2" as
            ' a normal window and applies the saved bounds.
            SubKeyName = "State"
            SubKeyValue = "0"
            Call gf_SaveRegSetting(ModuleName, KeyName, SubKeyName, SubKeyValue)
            Me.Name = KeyName
        End If

        ' Ends the tracking that Load started under the same form name, only when the tracker
        ' object exists.
        If Not ObjBQInstrumentGlobal Is Nothing Then
            ObjBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If

    End Sub

    ''' <summary>
    ''' Any exception stops the remaining steps at the point of failure. The Finally refresh and the
    ''' usage tracking after the Try still run.
    ''' </summary>
    Private Sub frmAgentAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            UTBManagerAgentAlert.Toolbars(0).Settings.CaptionPlacement = Infragistics.Win.TextPlacement.VerticalCenterOfChild

            Me.BackColor = gc_FormColor

            ' A missing State reads as "0", so bounds are restored. A first run with nothing saved
            ' places the form at 0,0 at its minimum size. A stored value that is not numeric makes
            ' CInt throw, which skips the rest of Load.
            If gf_GetRegSetting("AL2015", Me.Name, "State", "0") <> "2" Then
                Me.SetBounds(CInt(gf_GetRegSetting("AL2015", Me.Name, "Left", "0")), CInt(gf_GetRegSetting("AL2015", Me.Name, "Top", "0")), CInt(gf_GetRegSetting("AL2015", Me.Name, "Width", CStr(Me.MinimumSize.Width))), CInt(gf_GetRegSetting("AL2015", Me.Name, "Height", CStr(Me.MinimumSize.Height))))
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            Call gp_SetTabs(UTabMain)

            AppPath = Application.StartupPath


            ' All four adapter commands use cnAGGlobal, so saves and deletes go through the same
            ' connection as the alert queries that follow.
            gp_cnAGGlobal(True)
            Me.OleDbDataAdapter1.SelectCommand.Connection = cnAGGlobal
            Me.OleDbDataAdapter1.UpdateCommand.Connection = cnAGGlobal
            Me.OleDbDataAdapter1.InsertCommand.Connection = cnAGGlobal
            Me.OleDbDataAdapter1.DeleteCommand.Connection = cnAGGlobal

            ' Runs before the grid fill and before AlertBaseTable is read for the type combo, so
            ' both see the updated base rows.
            Call fp_UpdateAlertBaseTable()

            Call fp_FloodGridViewAlert()

            Dim lsSQLStr As String

            ' Populate Alert Type
            lsSQLStr = "SELECT AlertID, AlertDescription , AlertPosition " & _
                        "FROM AlertBaseTable Order by AlertPosition ASC;"

            Dim lDt As DataTable

            ' Types are listed in AlertPosition order. The combo's layout handler hides the ID and
            ' position columns.
            lDt = gf_GetDataTable(lsSQLStr, cnAGGlobal)

            Me.cmbAlertType.DataSource = lDt

            ' Filter From and To 1
            gp_cnGlobal(True)

            ' Client, project, employee and group lookups come from cnGlobal, not from the alert
            ' connection.
            lsSQLStr = "SELECT ClientID as ID, ClientCompany as Company " & _
                        "FROM Client " & _
                        "WHERE Status='Active' " & _
                        "Order BY ClientID;"


            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)

            ' ValueMember is set before DataSource on each combo. From and To are given the same
            ' DataTable instance, so both list identical rows.
            cmbFilterFrom1.ValueMember = "ID"
            cmbFilterTo1.ValueMember = "ID"
            cmbFilterFrom1.DataSource = lDt
            cmbFilterTo1.DataSource = lDt

            ' Filter From and To 2
            lsSQLStr = "SELECT ProjectID as ID, ProjectName as Name " & _
                        "FROM Project " & _
                        "WHERE ProjectStatus IN ('Active','Main') " & _
                        "Order BY ProjectID;"


            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)

            cmbFilterFrom2.ValueMember = "ID"
            cmbFilterTo2.ValueMember = "ID"
            cmbFilterFrom2.DataSource = lDt
            cmbFilterTo2.DataSource = lDt

            ' Filter From and To 3
            lsSQLStr = "SELECT EmployeeID as ID, EmpFName as First_Name, EmpLName as Last_Name " & _
                        "FROM Employee " & _
                        "WHERE Status='Active' " & _
                        "Order BY EmployeeID;"


            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)

            cmbFilterFrom3.ValueMember = "ID"
            cmbFilterTo3.ValueMember = "ID"
            cmbFilterFrom3.DataSource = lDt
            cmbFilterTo3.DataSource = lDt

            ' Filter From and To 4
            lsSQLStr = "SELECT DISTINCT (Employee.EmployeeID) as ID, Employee.EmpFName as First_Name, EmpLName as Last_Name"
            ' Lists each active employee who is the EmployeeID on at least one Project row. There
            ' is no ORDER BY, so the database decides the row order.
            lsSQLStr += " FROM Employee INNER JOIN Project ON Employee.EmployeeID = Project.EmployeeID WHERE Employee.Status='Active';"

            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)

            cmbFilterFrom4.ValueMember = "ID"
            cmbFilterTo4.ValueMember = "ID"
            cmbFilterFrom4.DataSource = lDt
            cmbFilterTo4.DataSource = lDt

            ' Populate combo buxes for groups
            lsSQLStr = "SELECT CGID as Group_ID,CGName as Group_Name FROM ClientGroup ORDER BY CGID;"
            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)
            cmbCG.ValueMember = "Group_ID"
            cmbCG.DataSource = lDt

            ' IsVendorGroup = -1 splits the groups: rows with any other value go to the employee
            ' group combo, and -1 rows go to the vendor group combo.
            lsSQLStr = "SELECT EGID as Group_ID,EGName as Group_Name FROM EmployeeGroup WHERE IsVendorGroup<>-1 ORDER BY EGID;"
            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)
            cmbEG.ValueMember = "Group_ID"
            cmbEG.DataSource = lDt

            lsSQLStr = "SELECT EGID as Group_ID,EGName as Group_Name FROM EmployeeGroup WHERE IsVendorGroup=-1 ORDER BY EGID;"
            lDt = gf_GetDataTable(lsSQLStr, cnGlobal)
            cmbVG.ValueMember = "Group_ID"
            cmbVG.DataSource = lDt

            ' Populate Operator combo box
            Dim lsOperator() As String = {"=", ">", "<", ">=", "<=", "<>"}
            ' The operators are bound as plain strings, so the selected item is the operator text
            ' itself.
            Me.cmbOperator.DataSource = lsOperator

            With Me.UTBManagerAgentAlert

                ' Cancel starts disabled, and nothing in Load enables it again.
                .Tools("kCancel").SharedProps.Enabled = False

            End With

            ' Selects and activates the first row only when the AlertDetails table exists and has
            ' rows. An empty list leaves no row selected.
            If Not dsAlertDetail.Tables("AlertDetails") Is Nothing Then
                If dsAlertDetail.Tables("AlertDetails").Rows.Count > 0 Then
                    gdViewAlerts.Rows(0).Selected = True
                    gdViewAlerts.Rows(0).Activated = True
                End If
            End If

            ' The form is shown before the text reset below, so that step acts on a visible combo.
            Me.Show()

            ' Font Dialog adjustment
            Dim lsCurrentText As String
            ' Clearing and restoring the same text makes the combo apply its current text again
            ' after the form is shown.
            lsCurrentText = cmbAlertType.Text
            cmbAlertType.Text = ""
            cmbAlertType.Text = lsCurrentText


            chkFilter1.Text = clsBQAlert.ClientCustomLabel
            chkFilter2.Text = clsBQAlert.ProjectCustomLabel


            ' The label choice depends on the checkbox's existing text. The Contains test is
            ' case-sensitive, so only "Vendor" with a capital V selects the vendor label.
            If chkFilter3.Text.Contains("Vendor") Then
                chkFilter3.Text = clsBQAlert.VendorCustomLabel
            Else
                chkFilter3.Text = clsBQAlert.EmployeeCustomLabel
            End If

            ' Group labels are the custom labels plus " Group", for example "Customer" gives
            ' "Customer Group".
            chkCG.Text = clsBQAlert.ClientCustomLabel & " Group"
            chkEG.Text = clsBQAlert.EmployeeCustomLabel & " Group"
            chkVG.Text = clsBQAlert.VendorCustomLabel & " Group"

        Catch ex As Exception
            ' The message includes the source and stack trace to help locate which load step
            ' failed.
            MessageBox.Show("An Error Occurred in  frmAgentAlert_Load  : " & ex.Message & vbNewLine & ex.Source & vbNewLine & ex.StackTrace & vbNewLine, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Refresh()

        End Try

        ' Sits outside the Try, so tracking starts even when Load failed partway.
        If Not ObjBQInstrumentGlobal Is Nothing Then
            ObjBQInstrumentGlobal.StartUsageTrack(Me.Name)
        End If

    End Sub


    ''' <summary>
    ''' Hides the ID, filter, email and scheduling columns, so the alert name, modified date, Active
    ''' flag and any columns not named here stay visible.
    ''' </summary>
    Private Sub gdViewAlerts_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gdViewAlerts.InitializeLayout

        Dim valueListCol1 As Infragistics.Win.ValueList

        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("AlertID").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("AlertDetailsID").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("AlertName").Header.Caption = "Alert Name"
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("LastModified").Header.Caption = "Date Modified"
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("CompValue").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("CompFieldOperator").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("EmailAddresses").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasEmailAddressAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasCGAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasEGAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasVGAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("CGID").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("EGID").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("VGID").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasOtherEmailAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("OtherEmailAddresses").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("EmailSubject").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("EmailMessageBody").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("HasOnScreenAlert").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("DateOn").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("DateAnd").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("DateFrom").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("DateTo").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterOn1").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterAnd1").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter1a").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter1b").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterOn2").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterAnd2").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter2a").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter2b").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterOn3").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterAnd3").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter3a").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter3b").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterOn4").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("FilterAnd4").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter4a").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Filter4b").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("LastAlertSentOn").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("SendCount").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("IgnoreLastScanDate").Hidden = True
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("MaxMessages").Hidden = True

        ' The widths are given as strings that convert to integers.
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Active").Width = "17"
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("LastModified").Width = "25"

        ' Shows Active as a picture: value 1 shows the approve image and 0 shows the reject image,
        ' both centred.
        valueListCol1 = e.Layout.ValueLists.Add("Active")
        valueListCol1.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.Picture

        With valueListCol1.ValueListItems.Add(1)
            .Appearance.Image = My.Resources.Resources.Approve
            .Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
        End With

        With valueListCol1.ValueListItems.Add(0)
            .Appearance.Image = My.Resources.Resources.Reject_16x16
            .Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
        End With
        Me.gdViewAlerts.DisplayLayout.Bands(0).Columns("Active").ValueList = valueListCol1

        gp_SetColorScheme(sender, True, True, True, False, 10, 0)

    End Sub

    ''' <summary>
    ''' Shows only the description column, as wide as the combo, with the band header hidden, so the
    ''' dropdown reads as a single list.
    ''' </summary>
    Private Sub cmbAlertType_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAlertType.InitializeLayout

        Me.cmbAlertType.DisplayLayout.Bands(0).Columns("AlertID").Hidden = True
        Me.cmbAlertType.DisplayLayout.Bands(0).Columns("AlertDescription").Width = Me.cmbAlertType.Width
        Me.cmbAlertType.DisplayLayout.Bands(0).Columns("AlertDescription").Header.Caption = "Alert Type"
        Me.cmbAlertType.DisplayLayout.Bands(0).Columns("AlertPosition").Hidden = True
        Me.cmbAlertType.DisplayLayout.Bands(0).HeaderVisible = False

        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

    End Sub

End Class
