' Event handlers and helpers for the reports form. They delete saved report groups or single
' reports, send print and preview requests to fp_Print2, and build comma-separated recipient lists
' from three drop-down combos. They also fill the frequency list and let the user pick an Access
' or SQL Server database for a saved report. Form-level state links the handlers: IsDirty is set
' when the server name changes and cleared once cmbSQLDB reloads its catalog list.
' fs_ReportWanted, fParametrizedReport and fb_FromCombo are read here but set elsewhere.
Option Strict Off
Option Explicit On
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports CrystalDecisions.Shared

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' delType is expected to be "Group" or "Report". After the user confirms, fp_DeleteQuery does
    ''' the deletion and this method only keeps the lists in step. "Group" empties lstRepName and
    ''' disables cmbQueryName once it has no rows. "Report" removes only the entry equal to
    ''' fs_ReportWanted.
    ''' </summary>
    Private Sub fp_DeleteClick(ByVal delType As String)
        Dim ls_msg As String
        Try
            ' The guard blocks only when neither the query combo nor the report list has a
            ' selection, so either one alone is enough to continue.
            If (cmbQueryName.SelectedRow Is Nothing And lstRepName.SelectedItem Is Nothing) Then
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If delType = "Group" Then
                ls_msg = "You have chosen to delete the report group, to delete a single report, please right click the report you want to delete?" & vbNewLine
                ls_msg = ls_msg & "Are you sure you want to delete the group?"
            ElseIf delType = "Report" Then
                ls_msg = "Are you sure you want to Delete?"
            End If

            If MessageBox.Show(ls_msg, My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                fp_DeleteQuery(delType)
                If delType = "Group" Then
                    lstRepName.Items.Clear()
                    If cmbQueryName.Rows.Count = 0 Then cmbQueryName.Enabled = False
                ElseIf delType = "Report" Then
                    lstRepName.Items.Remove(fs_ReportWanted)
                    ' Selecting the last remaining entry keeps a current report after a removal;
                    ' when the list is empty, nothing is selected.
                    If lstRepName.Items.Count > 0 Then lstRepName.SelectedIndex = lstRepName.Items.Count - 1
                End If
            End If
            Exit Sub
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "frmReports_fpDeleteClick", False)
        Finally
            ' The Finally block restores the cursor on every exit path, including the early Exit
            ' Sub statements inside the Try.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prints through the PrintDialog owned by frmAgent, so printer choices persist on that form
    ''' between calls. The target printer name comes from txtPrinter, or from the default printer
    ''' when txtPrinter is blank. A parametrized report is first prepared under a fresh GUID and
    ''' then printed with that GUID and the printer name. Any other report passes the printer name
    ''' as the second argument of fp_Print2 instead.
    ''' </summary>
    Private Sub fp_PrintClick()
        Dim lprtName As String
        Try
            Dim lprtDialog As PrintDialog

            lprtDialog = frmAgent.PrtDialog
            lprtDialog.AllowPrintToFile = True
            lprtDialog.AllowSelection = True
            lprtDialog.AllowSomePages = True
            lprtDialog.PrinterSettings = New System.Drawing.Printing.PrinterSettings()
            If txtPrinter.Text = String.Empty Then
                lprtName = lprtDialog.PrinterSettings.PrinterName
            Else
                lprtName = txtPrinter.Text
            End If
            With lprtDialog.PrinterSettings
                .PrintRange = System.Drawing.Printing.PrintRange.SomePages
            End With

            If lprtDialog.ShowDialog() = DialogResult.OK Then
                ' This clears only the local reference; the dialog and its chosen settings stay
                ' reachable through frmAgent.PrtDialog, which the next lines read.
                lprtDialog = Nothing
                Application.DoEvents()

                ' The empty branch means nothing is flagged when the user kept one copy on the
                ' expected printer. Any other choice, such as 2 copies or a different printer,
                ' sets gb_UserPrinter.
                If frmAgent.PrtDialog.PrinterSettings.Copies = 1 And frmAgent.PrtDialog.PrinterSettings.PrinterName = lprtName Then

                Else
                    gb_UserPrinter = True
                    frmAgent.PrtDialog.PrinterSettings = frmAgent.PrtDialog.PrinterSettings
                    frmAgent.PrtDialog.PrinterSettings.Copies = frmAgent.PrtDialog.PrinterSettings.Copies
                End If
                Cursor.Current = Cursors.WaitCursor
                If fParametrizedReport = True Then
                    ' The same GUID string goes to both fp_GenerateCrystalParameterPrompt and
                    ' fp_Print2, so the two calls refer to one shared name.
                    Dim ls_tempDBName As Guid = New Guid
                    ls_tempDBName = Guid.NewGuid()
                    fp_GenerateCrystalParameterPrompt(ls_tempDBName.ToString, True, False)
                    fp_Print2("PR", ls_tempDBName.ToString, lprtName)
                    ' Exit Sub inside Try still runs the Finally block, so the cursor is reset
                    ' here too.
                    Exit Sub
                Else
                    fp_Print2("PR", lprtName, "")
                End If
            End If
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "frmReports_fp_PrintClick", False)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' When IsSubDir_Reports is set and the first selected grid row has no parent row, preview is
    ''' skipped. Child rows, or no selection at all, go on to fp_Print2 in "PV" mode with empty
    ''' names.
    ''' </summary>
    Private Sub fp_PreviewClick()
        Try
            If IsSubDir_Reports = True Then
                If gridFileList.Selected.Rows.Count > 0 Then
                    If gridFileList.Selected.Rows(0).HasParent = False Then
                        Exit Sub
                    End If
                End If
            End If

            Cursor.Current = Cursors.WaitCursor
            fp_Print2("PV", "", "")
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "frmReports_fp_PreviewClick", False)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' The EGID header caption and width are set before fp_SetGridlayout runs;
    ''' cmbFreq_InitializeLayout uses the opposite order.
    ''' </summary>
    Private Sub cmbEmpGps_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmpGps.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            CType(.Columns("EGID").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Group ID"
            .Columns("EGID").Width = 150
        End With

        Call fp_SetGridlayout(e, False)

    End Sub

    Private Sub cmbClientGps_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbClientGps.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            CType(.Columns("CGID").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Group ID"
            .Columns("CGID").Width = 150

        End With

        Call fp_SetGridlayout(e, False)

    End Sub


    Private Sub cmbEmpTitles_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmpTitles.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            CType(.Columns("EmpTitle").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Title"
            .Columns("EmpTitle").Width = 150

        End With

        Call fp_SetGridlayout(e, False)


    End Sub


    ''' <summary>
    ''' Adds the chosen client group to txtEmailClientGps unless that value is already listed.
    ''' Entries are compared after trimming. If the box is empty, it is seeded with the selection,
    ''' the loop then finds that value, and nothing more is added. Example: the box holds "A, B" and
    ''' the user picks "C". Split gives "A" and " B", neither matches, the last character is "B", so
    ''' the result is "A, B, C". If the box holds "A,", the separator is skipped and the result is
    ''' "A,C".
    ''' </summary>
    Private Sub cmbClientGps_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClientGps.AfterCloseUp

        Dim lb_found As Short
        Dim lyi, lbUBound As Short
        Dim lyi_Code As String
        Dim lyi_Text, lyi_tmp As String

        lyi_Text = Trim(cmbClientGps.Text)


        If txtEmailClientGps.Text = "" Then
            txtEmailClientGps.Text = lyi_Text
        End If

        Dim lyArr() As String
        lyArr = Split(txtEmailClientGps.Text, ",")
        lbUBound = UBound(lyArr)

        For lyi = 0 To lbUBound
            lyi_tmp = Trim(lyArr(lyi))
            If lyi_tmp = lyi_Text Then
                ' lb_found starts at 0, and -1 serves as the found flag.
                lb_found = -1
                Exit For
            End If
        Next lyi
        If lb_found <> -1 Then
            lyi_tmp = Trim(txtEmailClientGps.Text)
            lyi_Code = Trim(Microsoft.VisualBasic.Right(lyi_tmp, 1))
            If lyi_Code <> "," Then
                ' The appended text is the untrimmed combo text, while the duplicate test used its
                ' trimmed form.
                txtEmailClientGps.Text = txtEmailClientGps.Text & ", " & cmbClientGps.Text
            Else
                txtEmailClientGps.Text = txtEmailClientGps.Text & cmbClientGps.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same duplicate-check-and-append steps as cmbClientGps_AfterCloseUp, applied to the
    ''' employee titles combo and txtEmailTitles.
    ''' </summary>
    Private Sub cmbEmpTitles_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEmpTitles.AfterCloseUp

        Dim lb_found As Short
        Dim lyi, lbUBound As Short
        Dim lyi_Code As String
        Dim lyi_Text, lyi_tmp As String

        lyi_Text = Trim(cmbEmpTitles.Text)


        If txtEmailTitles.Text = "" Then
            txtEmailTitles.Text = lyi_Text
        End If

        Dim lyArr() As String
        lyArr = Split(txtEmailTitles.Text, ",")
        lbUBound = UBound(lyArr)

        For lyi = 0 To lbUBound
            lyi_tmp = Trim(lyArr(lyi))
            If lyi_tmp = lyi_Text Then
                lb_found = -1
                Exit For
            End If
        Next lyi
        If lb_found <> -1 Then
            lyi_tmp = Trim(txtEmailTitles.Text)
            lyi_Code = Trim(Microsoft.VisualBasic.Right(lyi_tmp, 1))
            If lyi_Code <> "," Then
                txtEmailTitles.Text = txtEmailTitles.Text & ", " & cmbEmpTitles.Text
            Else
                txtEmailTitles.Text = txtEmailTitles.Text & cmbEmpTitles.Text
            End If
        End If


    End Sub


    ''' <summary>
    ''' Uses the same duplicate-check-and-append steps as cmbClientGps_AfterCloseUp, applied to the
    ''' employee groups combo and txtEmailEmpGps.
    ''' </summary>
    Private Sub cmbEmpGps_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEmpGps.AfterCloseUp
        Dim lb_found As Short
        Dim lyi, lbUBound As Short
        Dim lyi_Code As String
        Dim lyi_Text, lyi_tmp As String

        lyi_Text = Trim(cmbEmpGps.Text)


        If txtEmailEmpGps.Text = "" Then
            txtEmailEmpGps.Text = lyi_Text
        End If

        Dim lyArr() As String
        lyArr = Split(txtEmailEmpGps.Text, ",")
        lbUBound = UBound(lyArr)

        For lyi = 0 To lbUBound
            lyi_tmp = Trim(lyArr(lyi))
            If lyi_tmp = lyi_Text Then
                lb_found = -1
                Exit For
            End If
        Next lyi
        If lb_found <> -1 Then
            lyi_tmp = Trim(txtEmailEmpGps.Text)
            lyi_Code = Trim(Microsoft.VisualBasic.Right(lyi_tmp, 1))
            If lyi_Code <> "," Then
                txtEmailEmpGps.Text = txtEmailEmpGps.Text & ", " & cmbEmpGps.Text
            Else
                txtEmailEmpGps.Text = txtEmailEmpGps.Text & cmbEmpGps.Text
            End If
        End If

    End Sub


    ''' <summary>
    ''' Builds a one-column table of nine fixed frequency names and binds it to cmbFreq. Rows appear
    ''' in the order they are added, so moving or renaming a line changes what the user sees and
    ''' what gets stored.
    ''' </summary>
    Private Sub fp_fillfrequency()

        Dim lrow As DataRow
        Dim lDatatable As DataTable

        lDatatable = New DataTable
        lDatatable.Columns.Add("Frequency")

        lrow = lDatatable.NewRow()
        lrow(0) = "Daily"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Weekly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Bi-Weekly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Half-Month"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Monthly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Bi-Monthly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Quarterly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Yearly"
        lDatatable.Rows.Add(lrow)
        lrow = lDatatable.NewRow()
        lrow(0) = "Never"
        lDatatable.Rows.Add(lrow)

        cmbFreq.DataSource = lDatatable

    End Sub


    ''' <summary>
    ''' Unlike the other combo layouts, this runs fp_SetGridlayout first and then the colour scheme;
    ''' column 0 is the single Frequency column from fp_fillfrequency.
    ''' </summary>
    Private Sub cmbFreq_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFreq.InitializeLayout

        Call fp_SetGridlayout(e, False)
        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns(0).Width = 160

        End With

    End Sub


    Private Sub cmbFreq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFreq.KeyUp
        Call gp_ddkeyup(e, cmbFreq)
    End Sub


    ''' <summary>
    ''' Passing sender is equivalent to passing cmbEmpGps, since this handler is attached only to
    ''' that control.
    ''' </summary>
    Private Sub cmbEmpGps_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbEmpGps.KeyUp
        Call gp_ddkeyup(e, sender)
    End Sub


    ''' <summary>
    ''' This method has no Handles clause, so it runs only if it is attached with AddHandler.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            gp_ShowHelp(10, Me)

        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''' <summary>
    ''' Clicks that happen while fb_FromCombo is set are ignored. Both branches select the same tab,
    ''' so a user click shows the scheduling tab whatever the new check state is.
    ''' </summary>
    Private Sub chkQueryAutomate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQueryAutomate.Click

        If fb_FromCombo Then Exit Sub

        If chkQueryAutomate.CheckState = CheckState.Checked Then
            ssTab.SelectedTab = ssTab.Tabs("Report Scheduling and Auto Run Settings")
        Else
            ssTab.SelectedTab = ssTab.Tabs("Report Scheduling and Auto Run Settings")
        End If

    End Sub

    Private Sub lblClearAutoRunSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClearAutoRunSetting.Click
        ' Writes the fixed value "01/01/1900" under LastTmrProcCall. The message tells the user
        ' that memorized reports run again after restarting the program.
        gp_WritetoReg("LastTmrProcCall", "01/01/1900")
        MessageBox.Show("Auto run report setting is cleared. You need to exit BillQuick Agent to re-run the memorized reports.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' A single handler serves all four radio buttons. The two Access options enable only the
    ''' Access frame, and either SQL option enables only the SQL frame, so exactly one frame is
    ''' enabled at any time.
    ''' </summary>
    Private Sub rbUseBQAccessDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUseBQAccessDB.CheckedChanged, rbUseSQLDB.CheckedChanged, rbUseAccessDB.CheckedChanged, rbUseBQSQLDB.CheckedChanged
        If rbUseAccessDB.Checked = True Or rbUseBQAccessDB.Checked = True Then
            FrameSelectSQLDB.Enabled = False
            FrameSelectACCDB.Enabled = True
        Else
            FrameSelectSQLDB.Enabled = True
            FrameSelectACCDB.Enabled = False
        End If
    End Sub
    Private Sub cmbSQLDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSQLDB.Click
        ' IsDirty is set in this file only by editing the server name. The catalog list is
        ' therefore queried once per server edit, and changing only the credentials does not
        ' trigger a reload.
        If IsDirty = True Then
            fp_populateDBNames()
            IsDirty = False
        End If
    End Sub

    ''' <summary>
    ''' Lists the database names on the server given in txtDBSQLServerName and fills cmbSQLDB with
    ''' them. It needs a server name, and also a user ID unless Windows authentication is checked;
    ''' otherwise it closes the dropdown and returns. With the BillQuick SQL option, only catalogs
    ''' containing a table named BQSTable are listed.
    ''' </summary>
    Private Sub fp_populateDBNames()
        If txtDBSQLServerName.Text.Trim = "" Or (chkUseWinAuth.CheckState <> CheckState.Checked And txtSQLUserID.Text.Trim = "") Then
            cmbSQLDB.DroppedDown = False
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        Dim SQLColl As OleDb.OleDbConnection

        SQLColl = New OleDb.OleDbConnection

        ' From here on, a failing statement is skipped and execution continues. Err is checked
        ' only after Open, so later failures show no message.
        On Error Resume Next
        Dim ls_tmpDB As String
        Dim rs_Coll As DataTable
        Dim lyi As Int16
        Dim dt As DataTable

        With SQLColl
            If chkUseWinAuth.CheckState = CheckState.Checked Then
                ' Initial Catalog is left empty so the connection is made at server level, which
                ' lets the Catalogs schema list every database.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim() & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim() & ";Initial Catalog=;User ID=" & txtSQLUserID.Text.Trim() & ";Password=" & txtSQLUserPwd.Text.Trim() & ";"
            End If
            .Open()
        End With

        If Err.Number <> 0 Then
            Cursor.Current = Cursors.Default
            MsgBox("Error Occurred:" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Information, "Message")
            SQLColl.Close()
            SQLColl = Nothing
            Exit Sub
        End If

        ' This is a string comparison. It works because the major version is zero-padded: "06.50"
        ' sorts below "07" and is rejected, while "08.00" and "10.50" sort above it and pass.
        If SQLColl.ServerVersion < "07" Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("BillQuick requires server version 7.0 or better", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            SQLColl.Close()
            SQLColl = Nothing
            Exit Sub
        End If

        rs_Coll = SQLColl.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})

        cmbSQLDB.Items.Clear()
        For lyi = 0 To rs_Coll.Rows.Count - 1
            ls_tmpDB = rs_Coll.Rows(lyi).Item("CATALOG_NAME").ToString
            ls_tmpDB = ls_tmpDB.ToUpper

            If rbUseBQSQLDB.Checked Then
                ' The restriction array is ordered as catalog, schema, table name and table type,
                ' so this looks for BQSTable in any schema of one catalog. The upper-cased name is
                ' used for the lookup, but the original spelling is what gets added to the list.
                dt = SQLColl.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {ls_tmpDB, Nothing, "BQSTable", Nothing})
                ' The Nothing check matters because, under Resume Next, a failed schema call can
                ' leave dt unset.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                    cmbSQLDB.Items.Add(rs_Coll.Rows(lyi).Item("CATALOG_NAME").ToString)
                End If
                dt = Nothing
            Else
                cmbSQLDB.Items.Add(rs_Coll.Rows(lyi).Item("CATALOG_NAME").ToString)
            End If

        Next lyi
        rs_Coll = Nothing

        SQLColl.Close()
        SQLColl = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub txtDBSQLServerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBSQLServerName.TextChanged
        IsDirty = True
    End Sub
    ''' <summary>
    ''' Validates in this order: a saved report name in cmbQueryName, a selected report in
    ''' lstRepName, then server, database and user ID (the user ID only when Windows authentication
    ''' is off). Only then is the change applied through fp_UpdateDB. Any exception is reported and
    ''' the form is closed through fp_Close.
    ''' </summary>
    Private Sub cmdApplySQLDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplySQLDB.Click
        Try
            If cmbQueryName.Text.Trim = "" Then
                MessageBox.Show("Please select a saved report before applying any databases", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' With Option Strict Off this comparison is late-bound, so a missing selection
            ' (Nothing) counts as equal to "" and also shows the message.
            If lstRepName.SelectedItem = "" Then
                MessageBox.Show("Please select a saved report before applying any databases", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If txtDBSQLServerName.Text = "" Or cmbSQLDB.Text = String.Empty Or (chkUseWinAuth.Checked = False And (txtSQLUserID.Text = "" Or cmbSQLDB.Text = "")) Then
                MessageBox.Show("One or more of the required fields are blank. Please make sure that " & vbCrLf & "you have specified the Server Name, UserID & Database Name!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If cmbQueryName.Text = "" Then
                MessageBox.Show("Please select a saved report for which you want to change the database", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The tmrTC timer on frmAgent is switched off before fp_UpdateDB runs, and this
            ' handler never switches it back on.
            frmAgent.tmrTC.Enabled = False
            fp_UpdateDB()
        Catch exc As Exception
            gp_ExceptionHandler(exc, False, "BillQuick Agent", True)
            fp_Close()
        End Try
    End Sub

End Class
