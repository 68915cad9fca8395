' Event handlers and toolbar routines for the reports form, covering report selection, filter
' entry, date presets and the New/Save/Save As commands. Choosing a row in the file grid sets
' fs_ReportWanted, selects it in lstRepName, resets every filter control and then reloads the
' queries or filters. Field combos store their text in fs_GotFocusText on Enter, so the Leave
' handlers refill dependent combos only when that text has changed. Date preset combos write both
' date pickers, with fb_SkipDDChange raised so the pickers' change handlers don't switch the combo
' back. The popup toolbar routes each button key to the fp_ routines below.
Imports System
Imports System.Data
Imports System.Runtime.InteropServices
Imports System.IO

Imports Agent2015.RptSelForm
Imports Infragistics.Win.UltraWinGrid
Imports Agent2015.MsgBox
Imports Agent2015.GenDeclerations
Imports Agent2015.API
Imports Agent2015.MultiSelectDropDown
Imports Agent2015.SelectionFormDecls
Imports Agent2015.Repdeclarations
Imports Agent2015.Crystal_Reports_Windows
Imports Agent2015.MsgBox_Enteries
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

Imports CrystalDecisions.CrystalReports.Engine

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel


Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies a typed To value into an empty From, then ticks chk5 if either side has non-blank
    ''' text and clears it otherwise. Example: From "" and To " B7 " gives From "B7" and the box
    ''' checked. A To of only spaces is copied as "", so both sides trim to blank and the box is
    ''' cleared.
    ''' </summary>
    Private Sub cmbTo5_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTo5.Leave

        'checks the box on leaving the combo in case the user types text in
        If cmbTo5.Text <> "" And cmbFrom5.Text = "" Then
            cmbFrom5.Text = Trim(cmbTo5.Text)
        End If
        If Trim(cmbFrom5.Text) <> "" Or Trim(cmbTo5.Text) <> "" Then
            chk5.CheckState = 1
        Else
            chk5.CheckState = 0
        End If

    End Sub


    ''' <summary>
    ''' Same logic as cmbTo5_Leave, applied to the sixth range pair and chk6.
    ''' </summary>
    Private Sub cmbTo6_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTo6.Leave

        'checks the box on leaving the combo in case the user types text in
        If cmbTo6.Text <> "" And cmbFrom6.Text = "" Then
            cmbFrom6.Text = Trim(cmbTo6.Text)
        End If
        If Trim(cmbFrom6.Text) <> "" Or Trim(cmbTo6.Text) <> "" Then
            chk6.CheckState = 1
        Else
            chk6.CheckState = 0
        End If

    End Sub

    ''' <summary>
    ''' Sizes the GroupName column to the combo's width so the dropdown list lines up with the
    ''' control.
    ''' </summary>
    Private Sub cmbQueryName_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbQueryName.BeforeDropDown
        cmbQueryName.DisplayLayout.Bands(0).Columns("GroupName").Width = cmbQueryName.Width
    End Sub

    ''' <summary>
    ''' The sender is late-bound, and On Error Resume Next makes the call do nothing if the sender
    ''' has no band 0 or no column 0.
    ''' </summary>
    Private Sub cmbField1_BeforeDropDown(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbField1.BeforeDropDown
        On Error Resume Next
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    ''' <summary>
    ''' Picking any non-blank field ticks chk1. An empty pick does not clear a box that is already
    ''' checked.
    ''' </summary>
    Private Sub cmbField1_AfterCloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbField1.AfterCloseUp
        If Trim(sender.Text) <> "" Then _
            chk1.CheckState = CheckState.Checked
    End Sub

    Private Sub cmbField2_AfterCloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbField2.AfterCloseUp
        If Trim(sender.Text) <> "" Then _
            chk2.CheckState = CheckState.Checked
    End Sub

    ''' <summary>
    ''' Keyboard handling for the query combo is passed on to the shared dropdown key-up routine.
    ''' </summary>
    Private Sub cmbQueryName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbQueryName.KeyUp
        mdlStandard.gp_ddkeyup_New(e, cmbQueryName)
    End Sub

    ''' <summary>
    ''' Keys are compared exactly, so a tool whose key is not listed here does nothing.
    ''' </summary>
    Private Sub PopReports_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles PopReports.ToolClick

        'based on the key of the button clicked, call the related Sub

        Select Case e.Tool.Key
            Case "New"
                Call fp_NewClick()

            Case "Save"
                Call fp_SaveClick()

            Case "Save As"
                Call fp_SaveAsClick()

            Case "Delete"
                Call fp_DeleteClick("Group")

            Case "Browse"
                cmdBrowse.PerformClick()

            Case "Print"
                Call fp_PrintClick()

            ' Clearing the form also drops the list selection, so the current report is reselected
            ' afterwards. The cursor is reset in Finally because fp_Clear may have left it as a
            ' wait cursor.
            Case "Clear"
                Try
                    Call fp_Clear()
                    lstRepName.SelectedItem = fs_ReportWanted
                Catch ex As Exception
                    Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
                Finally
                    Cursor.Current = Cursors.Default
                End Try

            Case "Preview" : Call fp_PreviewClick()

        End Select

    End Sub


    ''' <summary>
    ''' DoEvents runs queued window messages before the combo text is read. Dependent combos are
    ''' refilled only when the text is non-empty and differs from the value stored by an Enter
    ''' handler, which avoids a reload when the user just tabs through.
    ''' </summary>
    Private Sub cmbField3_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField3.Leave

        System.Windows.Forms.Application.DoEvents()
        If fs_GotFocusText <> cmbField3.Text And cmbField3.Text <> "" Then  'gets them when you select them

            Call fp_FillCombos(cmbField3)

        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub cmbField4_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField4.Leave

        System.Windows.Forms.Application.DoEvents()
        If fs_GotFocusText <> cmbField4.Text And cmbField4.Text <> "" Then 'gets them when you select them

            Call fp_FillCombos(cmbField4)

        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Unlike the handlers for fields 3 and 4, this one calls DoEvents only after the refill.
    ''' </summary>
    Private Sub cmbField5_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField5.Leave

        If fs_GotFocusText <> cmbField5.Text And cmbField5.Text <> "" Then  'gets them when you select them

            Call fp_FillCombos(cmbField5)

        End If
        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Concatenating with "" turns a Nothing text into an empty string, so the Leave comparison
    ''' always has a string to compare.
    ''' </summary>
    Private Sub cmbField4_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField4.Enter

        fs_GotFocusText = cmbField4.Text & ""

    End Sub

    Private Sub cmbField5_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField5.Enter

        fs_GotFocusText = cmbField5.Text & ""

    End Sub

    Private Sub cmbField6_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles cmbField6.Enter

        fs_GotFocusText = cmbField6.Text & ""

    End Sub


    ''' <summary>
    ''' In subdirectory mode the grid has two bands. Band 0 holds the report groups and band 1 holds
    ''' the files, with column 1 hidden; AfterSelectChange uses that hidden column to build the
    ''' path.
    ''' </summary>
    Private Sub gridFileList_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridFileList.InitializeLayout

        'sets the cell appearance of rows so that it looks like aligned columns (no border)
        e.Layout.Override.CellAppearance.BorderAlpha = Alpha.Transparent
        e.Layout.Override.RowAppearance.BorderColor = Color.White

        'If sub directories exist, then set sub-directories for reports
        If IsSubDir_Reports = True Then
            With gridFileList.DisplayLayout
                .ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand
                .Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
                .Bands(0).Columns(0).Header.Caption = "Report Group"
                .Bands(1).Columns(0).Header.Caption = "Report File Name"
                .Bands(1).Columns(1).Hidden = True
                .Bands(1).Columns(0).Width = 160
            End With
        End If

        ' The flat-mode caption is set after the colour scheme and layout helpers have run.
        Call gp_SetColorScheme(sender, True, False, False, False, 10, 0)
        Call fp_SetGridlayout(e, False)
        If IsSubDir_Reports = False Then gridFileList.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Report File Name"


    End Sub

    ''' <summary>
    ''' On Error Resume Next lets the rest of the reset run even when ActiveRow is Nothing or a cell
    ''' is missing.
    ''' </summary>
    Private Sub gridFileList_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles gridFileList.AfterSelectChange

        On Error Resume Next

        'If sub directories is True, then build fs_ReportWanted from the active row's cells
        If IsSubDir_Reports = True Then
            If gridFileList.Selected.Rows.Count > 0 Then
                ' A selected row with no parent is a group header, not a report, so it is ignored.
                If gridFileList.Selected.Rows(0).HasParent = False Then
                    Exit Sub
                End If
            End If
            ' Builds the group-relative path from the hidden group cell and the file name.
            ' Example: group "Sales" and file "Monthly.rpt" give "Sales\Monthly.rpt".
            fs_ReportWanted = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
        Else
            fs_ReportWanted = Trim(gridFileList.ActiveRow.Cells(0).Text)
        End If

        lstRepName.SelectedItem = fs_ReportWanted

        'Clear the screen
        cmbFrom3.Text = ""
        cmbFrom4.Text = ""
        cmbFrom5.Text = ""
        cmbFrom6.Text = ""
        cmbFrom7.Text = ""
        cmbFrom8.Text = ""
        cmbTo3.Text = ""
        cmbTo4.Text = ""
        cmbTo5.Text = ""
        cmbTo6.Text = ""
        cmbTo7.Text = ""
        cmbTo8.Text = ""
        txtQuery.Text = ""
        chk1.CheckState = CheckState.Unchecked
        chk2.CheckState = CheckState.Unchecked
        chk3.CheckState = CheckState.Unchecked
        chk4.CheckState = CheckState.Unchecked
        chk5.CheckState = CheckState.Unchecked
        chk6.CheckState = CheckState.Unchecked
        chk7.CheckState = CheckState.Unchecked
        chk8.CheckState = CheckState.Unchecked

        cmbField1.Text = ""
        cmbField2.Text = ""
        cmbField3.Text = ""
        cmbField4.Text = ""
        cmbField5.Text = ""
        cmbField6.Text = ""
        cmbField7.Text = ""
        cmbField8.Text = ""

        ' "Select Items" and the range option are the defaults for each discrete/range filter
        ' pair.
        txtDiscrete1.Text = "Select Items"
        txtDiscrete2.Text = "Select Items"
        txtDiscrete3.Text = "Select Items"
        txtDiscrete4.Text = "Select Items"
        txtDiscrete5.Text = "Select Items"
        txtDiscrete6.Text = "Select Items"

        optRange1.Checked = True
        optRange2.Checked = True
        optRange3.Checked = True
        optRange4.Checked = True
        optRange5.Checked = True
        optRange6.Checked = True

        ' If fs_ReportWanted matches one of the list items, it is replaced with the list's own
        ' selected item, so later comparisons with lstRepName.SelectedItem agree.
        If lstRepName.SelectedItem <> "" Then
            Dim ls_Temp As String

            For Each ls_Temp In lstRepName.Items
                If ls_Temp = fs_ReportWanted Then
                    fs_ReportWanted = lstRepName.SelectedItem
                    Exit For
                End If
            Next
        End If

        'Clear the screen and fill the query combo
        If rbUseAccessDB.Checked = True Or rbUseSQLDB.Checked = True Then
            Call fp_Clear()
        Else
            Call gp_FillCustomLabelsArrays("ALL", "REPORTS", "True", ls_ConnectStringForReports)
            Call fp_GetFilterListNET()
        End If

        ' Sends a synthetic left-button release through the Win32 mouse_event call.
        mouse_event(MOUSEEVENTF_LEFTUP, 1, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Activates the first row after a sort so that ActiveRow points at a visible row again.
    ''' </summary>
    Private Sub gridFileList_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles gridFileList.AfterSortChange
        If gridFileList.Rows.Count > 0 Then gridFileList.Rows(0).Activated = True
    End Sub


    ''' <summary>
    ''' "Select..." is the placeholder entry and leaves the dates unchanged. gp_selStaticDate
    ''' returns the range for the chosen preset through its ByRef arguments.
    ''' </summary>
    Private Sub cmbDate1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDate1.SelectedIndexChanged
        'Dates to be displayed in the FROM and TO text boxes after selecting from the combo
        Dim ld_DateFrom As DateTime
        Dim ld_DateTo As DateTime

        Try
            If cmbDate1.Text = "Select..." Then
                Exit Sub
            End If

            ' The flag stops the pickers' ValueChanged handlers from moving the combo while the
            ' dates are written. It is cleared in Catch as well, so a failed lookup cannot leave
            ' it stuck.
            fb_SkipDDChange = True
            Call gp_selStaticDate(cmbDate1.Text, ld_DateFrom, ld_DateTo, conn)

            dateFrom1.Value = ld_DateFrom
            dateTo1.Value = ld_DateTo

            fb_SkipDDChange = False
        Catch ex As Exception
            fb_SkipDDChange = False
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try

    End Sub

    Private Sub cmbDate2_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDate2.SelectedIndexChanged
        'Dates to be displayed in the FROM and TO text boxes after selecting from the combo
        Dim ld_DateFrom As DateTime
        Dim ld_DateTo As DateTime

        Try
            If cmbDate2.Text = "Select..." Then
                Exit Sub
            End If

            fb_SkipDDChange = True
            Call gp_selStaticDate(cmbDate2.Text, ld_DateFrom, ld_DateTo, conn)

            dateFrom2.Value = ld_DateFrom
            dateTo2.Value = ld_DateTo

            fb_SkipDDChange = False

        Catch ex As Exception
            fb_SkipDDChange = False
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try

    End Sub


    ''' <summary>
    ''' A manual edit of either picker moves cmbDate1 to its last item. If the index really changes,
    ''' the combo's own handler runs with the flag set, so the two handlers do not loop. With no
    ''' items the index becomes -1, which clears the selection.
    ''' </summary>
    Private Sub dateFrom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateFrom1.ValueChanged, dateTo1.ValueChanged
        If Not fb_SkipDDChange Then
            cmbDate1.SelectedIndex = cmbDate1.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as dateFrom_TextChanged, for the second date pair and cmbDate2.
    ''' </summary>
    Private Sub dateTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dateFrom2.ValueChanged, dateTo2.ValueChanged
        If Not fb_SkipDDChange Then
            cmbDate2.SelectedIndex = cmbDate2.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' In subdirectory mode a selected group row stops the preview. "PV" is the mode passed to
    ''' fp_Print2, and both of its other arguments are empty.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try
            'If sub directories yes, then check if it is a group or not.
            If IsSubDir_Reports = True Then
                If gridFileList.Selected.Rows.Count > 0 Then
                    If gridFileList.Selected.Rows(0).HasParent = False Then
                        Exit Sub
                    End If
                End If
            End If
            Cursor.Current = Cursors.WaitCursor
            fp_Print2("PV", "", "")

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Fills three recipient combos from cnGlobal: employee group IDs, client group IDs, and
    ''' distinct non-empty employee titles, each sorted. One command and one adapter are reused, and
    ''' each query fills its own named table in a single DataSet.
    ''' </summary>
    Private Sub fp_SelEmailGroups()

        Dim ldba_Sel As System.Data.OleDb.OleDbDataAdapter
        Dim lds_SelDataSet As System.Data.DataSet
        Dim lcmd_Sel As OleDbCommand
        Dim SQLstring As String

        Try
            lcmd_Sel = New OleDb.OleDbCommand
            ldba_Sel = New OleDb.OleDbDataAdapter
            lds_SelDataSet = New DataSet

            With lcmd_Sel
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With

            SQLstring = "SELECT EGID FROM EmployeeGroup ORDER BY EGID;"

            lcmd_Sel.CommandText = SQLstring
            ldba_Sel.SelectCommand = lcmd_Sel
            If Not lds_SelDataSet.Tables.Item("EGID") Is Nothing Then
                lds_SelDataSet.Tables("EGID").Clear()
            End If
            ldba_Sel.Fill(lds_SelDataSet, "EGID")
            ' Each combo is bound to its table as soon as it is filled. DoEvents lets the UI
            ' repaint between the queries.
            cmbEmpGps.DataSource = lds_SelDataSet.Tables("EGID")
            System.Windows.Forms.Application.DoEvents()

            SQLstring = "SELECT  CGID FROM ClientGroup ORDER BY CGID;"
            lcmd_Sel.CommandText = SQLstring
            ldba_Sel.SelectCommand = lcmd_Sel
            If Not lds_SelDataSet.Tables.Item("CGID") Is Nothing Then
                lds_SelDataSet.Tables("CGID").Clear()
            End If
            ldba_Sel.Fill(lds_SelDataSet, "CGID")
            cmbClientGps.DataSource = lds_SelDataSet.Tables("CGID")
            System.Windows.Forms.Application.DoEvents()

            ' The DISTINCT and the null/empty filter keep duplicate and blank titles out of the
            ' list.
            SQLstring = "SELECT DISTINCT EmpTitle FROM Employee Where EmpTitle Is Not Null and EmpTitle <> '' ORDER BY EmpTitle;"
            lcmd_Sel.CommandText = SQLstring
            ldba_Sel.SelectCommand = lcmd_Sel
            If Not lds_SelDataSet.Tables.Item("EmpTitle") Is Nothing Then
                lds_SelDataSet.Tables("EmpTitle").Clear()
            End If
            ldba_Sel.Fill(lds_SelDataSet, "EmpTitle")
            cmbEmpTitles.DataSource = lds_SelDataSet.Tables("EmpTitle")
            System.Windows.Forms.Application.DoEvents()

            lcmd_Sel = Nothing
            lds_SelDataSet.Dispose()
            ldba_Sel.Dispose()

        Catch ex As Exception
            'No Error handling required.
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Opens the report panel in "New" mode for the selected report. It needs a populated grid and
    ''' a selected, active row with no children, so group rows are refused.
    ''' </summary>
    Private Sub fp_NewClick()

        'Code block to handle ad hoc panel when a new query is prepared
        Dim fsnew As frmReportPanel

        'checks in case a user didn't select a report 
        If gridFileList.Rows.Count = 0 Then
            MessageBox.Show("Report name cannot be left blank." & vbCrLf & _
        "Please select a report from the list.", My.Resources.ApplicationName, _
        System.Windows.Forms.MessageBoxButtons.OK, _
        MessageBoxIcon.Information)

            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' OrElse short-circuits, so HasChild is never read when ActiveRow is Nothing.
        If gridFileList.Selected.Rows.Count = 0 OrElse gridFileList.ActiveRow Is Nothing OrElse gridFileList.ActiveRow.HasChild = True Then
            MessageBox.Show("No report has been selected." & vbCrLf & _
        "Please select a report from the list.", My.Resources.ApplicationName, _
        System.Windows.Forms.MessageBoxButtons.OK, _
        MessageBoxIcon.Information)

            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        'if frequency text is blank, then set it to Never
        If cmbFreq.Text.Trim.Length = 0 Then cmbFreq.Text = "Never"

        Try
            fsnew = New frmReportPanel
            With fsnew
                .callingForm = "frmReports" : .newStatus = "New"
                .errMessage = "Cannot change"
                ' The dialog's top edge is placed at the form's vertical midpoint, and the dialog
                ' is centred horizontally. Example: Left 100, Width 800 and dialog width 400 give
                ' dialogLeft 100 + 400 - 200 = 300.
                .dialogTop = Me.Top + ((Me.Height) / 2)
                .dialogLeft = Me.Left + ((Me.Width) / 2) - (fsnew.Width / 2)
            End With

            fsnew.ShowDialog(Me)

            'checks in case the last query was deleted
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

            If lstRepName.Items.Count > 0 Then
                lstRepName.SelectedIndex = 0
            End If

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)

        Finally
            fsnew.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current query settings. ls_RepToSave is passed unchanged to fp_SaveQuery, and when
    ''' omitted it is an empty string.
    ''' </summary>
    Private Sub fp_SaveClick(Optional ByVal ls_RepToSave As String = "")

        Try

            'checks if a report (group) was selected
            If cmbQueryName.Text.Trim = "" Then
                MessageBox.Show("Report group name cannot be left blank." & vbCrLf & _
            "Please select it from the list.", My.Resources.ApplicationName, _
            System.Windows.Forms.MessageBoxButtons.OK, _
            MessageBoxIcon.Information)

                Exit Sub

            End If

            ' Any ticked email option or any non-blank recipient field means the user wants the
            ' report sent. Without a frequency and the auto-run box, the group will not be
            ' scheduled, so a warning is shown but the save still goes ahead.
            If chkEmail.CheckState = CheckState.Checked Or _
                Not txtEmailAddresses.Text.Trim = "" Or _
                chkEmpGps.CheckState = CheckState.Checked Or _
                Not txtEmailEmpGps.Text.Trim = "" Or _
                Not cmbEmpGps.Text.Trim = "" Or _
                chkClientGps.CheckState = CheckState.Checked Or _
                Not txtEmailClientGps.Text.Trim = "" Or _
                Not cmbClientGps.Text.Trim = "" Or _
                chktitle.CheckState = CheckState.Checked Or _
                Not txtEmailTitles.Text.Trim = "" Or _
                Not cmbEmpTitles.Text.Trim = "" Then

                If (cmbFreq.Text.Trim = "") Or (chkQueryAutomate.Checked = False) Then
                    MessageBox.Show("Warning! Selected report group will not be scheduled until you check the" & vbCrLf & _
                "auto run checkbox and select a frequency from the Frequency dropdown." & vbCrLf & _
                "However, VelroVio Agent will save the rest of the settings.", My.Resources.ApplicationName, _
                System.Windows.Forms.MessageBoxButtons.OK, _
                MessageBoxIcon.Warning)
                    cmbFreq.Focus()
                End If
            End If

            Cursor.Current = Cursors.WaitCursor

            ' fs_SaveType is set before the check below, so it reads "SAVE" even if the save stops
            ' there.
            fs_SaveType = "SAVE"
            ' Nothing is saved, and no message is shown, when the list selection no longer matches
            ' fs_ReportWanted.
            If lstRepName.SelectedItem <> fs_ReportWanted Then Exit Sub
            Call fp_SaveQuery(ls_RepToSave)

            'checks incase the last query was deleted 
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)

        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the report panel in "Save As" mode. It needs only a non-empty fs_ReportWanted, not an
    ''' active grid row.
    ''' </summary>
    Private Sub fp_SaveAsClick()

        'Code block to handle ad hoc panel when a query is updated
        Dim fs As frmReportPanel

        'checks if a report (group) is selected
        If fs_ReportWanted = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbCrLf & _
        "Please select it from the list.", My.Resources.ApplicationName, _
        MessageBoxButtons.OK, _
        MessageBoxIcon.Information)

            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Try
            fs = New frmReportPanel
            With fs
                .callingForm = "frmReports" : .newStatus = "Save As"
                .errMessage = "Cannot change"
                .dialogTop = Me.Top + ((Me.Height) / 2)
                .dialogLeft = Me.Left + ((Me.Width) / 2) - (fs.Width / 2)
            End With

            fs.ShowDialog(Me)

            'checks in case the last query was deleted
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
                ' While query rows exist, the "Qry" table in dSet is filled again after the dialog
                ' closes, so it reflects what the panel saved.
                OleDbDataAdapter1.Fill(dSet, "Qry")
                System.Windows.Forms.Application.DoEvents()
            End If

            If lstRepName.Items.Count > 0 Then
                lstRepName.SelectedIndex = 0
            End If

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "VelroVio Agent", True)

        Finally
            fs.Dispose()
        End Try

    End Sub

End Class
