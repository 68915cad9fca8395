' Event handlers and helpers for the reports form: loading and closing it, refreshing its query
' data, keeping the filter combo rows in step, and finding a report template file on disk. Load
' prepares toolbars, colours, combos, the database choice, the Windows-authentication setting and
' the printer, then selects the first query and starts usage tracking, which FormClosed ends.
' Activated reloads the three query tables only while gs_NewRptSch is set. For filter rows 3 to 6,
' choosing a field fills that row's value combos, and a change of field resets the row;
' ls_Last_Filter slots 0 to 3 hold the last field for rows 3 to 6. Leaving a From or To combo
' copies its value into an empty partner and sets the row's check box from whether either holds
' text.
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports ADODB
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Linq
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinPrintPreviewDialog

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes straight through to fp_GetFilterListNET_v11, so callers of either name get the same
    ''' filter list.
    ''' </summary>
    Private Sub fp_GetFilterListNET()
        '***********************************************************************
        'DESCRIPTION:   Gets the Filter list based on the selected queryname
        '
        'PARAMETERS:
        'RETURNS:
        'MODIFIED:      10/24/2007
        '**********************************************************************

        fp_GetFilterListNET_v11()
    End Sub

    ''' <summary>
    ''' Returns the full path of a .rpt file by scanning only the immediate subfolders of the report
    ''' root, not the root itself, and returning the first match in GetDirectories order. System
    ''' reports are searched only in folders whose name is in BillQuick_StandardFolders, and custom
    ''' reports only in folders whose name is not. The returned path is built from the folder and
    ''' the caller's pReportFileName, not from the file found on disk. Exceptions from
    ''' GetDirectories or GetFiles are not caught here and reach the caller.
    ''' </summary>
    Private Function fp_GetTemplatepath(ByVal pReportFileName As String, ByVal pIsSystemReport As Boolean) As String
        '***********************************************************************
        'DESCRIPTION:   Gets report path
        'Parameters:    pReportFileName - Report name
        '               pIsSystemReport - Wheter it is a system report or not
        'RETURNS:       Path of the report
        'MODIFIED:      09/16/2007
        '**********************************************************************
        Dim lReportPath As String
        Dim lReportPathArray() As String
        Dim lFoldersArray() As String
        Dim lstemplatepath As String
        Dim lsFoldername As String
        Dim lsbqreportdir As String

        ' The registry "Reports" value wins. In VB an empty string compares equal to Nothing, so
        ' an empty registry value also falls back to gs_ReportDir.
        lsbqreportdir = regDeclarations.gf_GetfromReg("", "Reports")
        If lsbqreportdir = Nothing Then lsbqreportdir = GenDeclerations.gs_ReportDir

        'Gets the full path of the report
        lFoldersArray = IO.Directory.GetDirectories(lsbqreportdir)

        'Condition for system report
        If pIsSystemReport = True Then

            'Looks into the report folder
            For Each lsFoldername In lFoldersArray

                'Looks for the report path in the standard BillQuick folder
                If Array.BinarySearch(BillQuick_StandardFolders, lsFoldername.Substring(lsFoldername.LastIndexOf("\") + 1)) >= 0 Then
                    If System.IO.Directory.Exists(lsFoldername) Then
                        Dim filepaths As String() = System.IO.Directory.GetFiles(lsFoldername & "\", "*.rpt")

                        For Each lstemplatepath In filepaths
                            ' The match ignores case, but the result keeps the caller's spelling.
                            ' For example, with the file Std\INVOICE.RPT on disk and
                            ' pReportFileName "Invoice.rpt", the method returns
                            ' root\Std\Invoice.rpt.
                            If lstemplatepath.Substring(lstemplatepath.LastIndexOf("\") + 1).ToUpper = pReportFileName.ToUpper Then
                                lReportPath = lsFoldername & "\" & pReportFileName
                                fp_GetTemplatepath = lReportPath
                                Exit Function
                            End If
                        Next
                    End If
                End If
            Next
        Else
            ' A name that already contains a backslash counts as a full path. It is returned
            ' unchanged, with no check that the file exists.
            If pReportFileName.Contains("\") Then
                lReportPath = pReportFileName
            Else
                'Looks into the report directory
                For Each lsFoldername In lFoldersArray

                    'Looks for the report path in the custom report folder
                    If Array.BinarySearch(BillQuick_StandardFolders, lsFoldername.Substring(lsFoldername.LastIndexOf("\") + 1)) < 0 Then
                        If System.IO.Directory.Exists(lsFoldername) Then
                            Dim filepaths As String() = System.IO.Directory.GetFiles(lsFoldername & "\", "*.rpt")
                            For Each lstemplatepath In filepaths
                                ' Unlike the system branch there is no ToUpper here, so case
                                ' matters according to the project's Option Compare setting.
                                If lstemplatepath.Substring(lstemplatepath.LastIndexOf("\") + 1) = pReportFileName Then
                                    lReportPath = lsFoldername & "\" & pReportFileName
                                    fp_GetTemplatepath = lReportPath
                                    Exit Function
                                End If
                            Next
                        End If
                    End If
                Next
            End If

        End If

        ' If no folder holds the file, lReportPath was never assigned and the function returns
        ' Nothing, so callers must allow for that.
        fp_GetTemplatepath = lReportPath
        Exit Function
    End Function

    ''' <summary>
    ''' The From text is tested untrimmed but copied trimmed. With From "  " and To empty, To gets
    ''' "", both trim to empty, and chk6 ends up unchecked. Unlike the rows 3 to 5 handlers, this
    ''' one ends by pumping messages with DoEvents.
    ''' </summary>
    Private Sub cmbFrom6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom6.Leave
        If cmbFrom6.Text <> "" And cmbTo6.Text = "" Then cmbTo6.Text = Trim(cmbFrom6.Text)
        If (Trim(cmbFrom6.Text) <> "" Or Trim(cmbTo6.Text) <> "") Then
            chk6.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk6.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The From and To value combos send KeyDown to gp_ddkeyup, while the field combos below send
    ''' KeyUp to the same routine.
    ''' </summary>
    Private Sub cmbFrom3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom3.KeyDown
        gp_ddkeyup(e, cmbFrom3)
    End Sub

    Private Sub cmbFrom4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom4.KeyDown
        gp_ddkeyup(e, cmbFrom4)
    End Sub

    Private Sub cmbFrom5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom5.KeyDown
        gp_ddkeyup(e, cmbFrom5)
    End Sub

    Private Sub cmbFrom6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom6.KeyDown
        gp_ddkeyup(e, cmbFrom6)
    End Sub

    Private Sub cmbTo3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo3.KeyDown
        gp_ddkeyup(e, cmbTo3)
    End Sub

    Private Sub cmbTo5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo5.KeyDown
        gp_ddkeyup(e, cmbTo5)
    End Sub

    Private Sub cmbTo6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo6.KeyDown
        gp_ddkeyup(e, cmbTo6)
    End Sub

    Private Sub cmbTo4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo4.KeyDown
        gp_ddkeyup(e, cmbTo4)
    End Sub

    ''' <summary>
    ''' The tables are cleared before refilling because Fill adds rows to what is already in the
    ''' DataSet. The flag is reset only after all three fills succeed, so if any fill throws, the
    ''' flag stays True and the next activation tries the full reload again.
    ''' </summary>
    Private Sub frmReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try
            If gs_NewRptSch Then
                dSet.Tables("Qry").Clear()
                OleDbDataAdapter1.Fill(dSet, "Qry")
                dSet.Tables("Autorunstng").Clear()
                fa_Autorunstng.Fill(dSet, "Autorunstng")
                dSet.Tables("Grp").Clear()
                daQryName.Fill(dSet, "Grp")
                gs_NewRptSch = False
            End If
        Catch ex As Exception
            ' Errors are reported through the shared handler rather than thrown, so a failed
            ' refresh does not stop the form from activating.
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try


    End Sub

    ''' <summary>
    ''' Ends the usage tracking that Load started, keyed by the same form Name.
    ''' </summary>
    Private Sub frmReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If
    End Sub

    ''' <summary>
    ''' Asks only when fp_DetectChanges reports edits. Answering No never cancels the close, since
    ''' e.Cancel is left untouched. Yes saves through fp_SaveClick with an empty argument before the
    ''' form goes.
    ''' </summary>
    Private Sub frmReports_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If fp_DetectChanges() Then
            If MessageBox.Show("Do you want to save changes to " & fs_ReportWanted & "?" & vbNewLine & "If you have made any database changes, please go to Database Options and click apply button", My.Resources.ApplicationName, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                fp_SaveClick("")
            End If
        End If
        'Rerun this function, so that the custom labels are back to there original form.
        gp_FillCustomLabelsArrays("ALL", "REPORTS", CStr(True), cnGlobal.ConnectionString)
    End Sub

    Private Sub frmReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gp_ProcessTB(TB)
        ' The scheduled-reports toggle starts from the state of the same tool on frmAgent's
        ' toolbar, so both toolbars show the same state when the form opens.
        CType(TB.Tools("kScheduledReportsOff"), StateButtonTool).Checked = CType(frmAgent.TB.Tools("kScheduledReportsOff"), StateButtonTool).Checked
        ' Sets the global flag that marks this form as loaded.
        gb_FrmReports = True
        BackColor = gc_formColor
        'Strong rule. Please don't change
        frmReports_Fill_Panel.BackColor = gc_formColor
        GroupBox1.BackColor = gc_formColor
        gp_SetTabs(ssTab)

        fp_SetCustLabels()
        gp_FillDatePeriods(cmbDate1)
        gp_FillDatePeriods(cmbDate2)

        'Issue No.21402;Disable the qyery name combo if it is empty..
        If cmbQueryName.Rows.Count <= 0 Then
            cmbQueryName.Enabled = False
            DefInstance.TB.Tools("ksave").SharedProps.Enabled = False
        End If

        'Rerun this function, so that the custom labels are back to there original form.
        gp_FillCustomLabelsArrays("ALL", "REPORTS", CStr(True), gs_ConnectString)

        ' The filter-by combos and the frequency list are filled before the first query is
        ' selected at the end of Load.
        fp_FillFilterByCombos()

        'Fill the frequency options combo
        fp_fillfrequency()

        ' The provider match ignores case ("sql" also counts). Any other value, including empty,
        ' selects the Access option and enables only its frame.
        If UCase(gs_DataProvider) = "SQL" Then
            rbUseBQSQLDB.Checked = True
            FrameSelectSQLDB.Enabled = True
            FrameSelectACCDB.Enabled = False
        Else
            rbUseBQAccessDB.Checked = True
            FrameSelectACCDB.Enabled = True
            FrameSelectSQLDB.Enabled = False
        End If

        'Get the check state from the registry
        If Not IsDBNull(gf_GetRegSetting("UseWinAuth", "")) And gf_GetRegSetting("UseWinAuth", "") <> "" Then
            chkUseWinAuth.CheckState = CType(CInt(gf_GetRegSetting("UseWinAuth", "")), CheckState)
        Else
            chkUseWinAuth.CheckState = CheckState.Unchecked
        End If

        'Set 'Printer For Current Report' default value to be the Agent default printer
        txtPrinter.Text = frmAgent.PrtDialog.PrinterSettings.PrinterName

        ' The global connection is set up before fp_QueryChange runs on the first query.
        gp_cnGlobal(True, "")
        'Issue No.21402;Query name displayed blank;Select the first row AFTER loading all functions..
        If cmbQueryName.Rows.Count > 0 Then
            ' fp_QueryChange is called explicitly after the first row is set as the selection.
            cmbQueryName.SelectedRow = cmbQueryName.Rows(0)
            fp_QueryChange()
        End If
        'Active control fix
        Me.ActiveControl = cmbQueryName

        ' Paired with EndUsageTrack in FormClosed.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.StartUsageTrack(Me.Name)
        End If

    End Sub

    ''' <summary>
    ''' The field combos share the colour scheme. Fields 1 and 2 get a 160-wide first column, fields
    ''' 3 to 6 get 130, and all hide their column headers.
    ''' </summary>
    Private Sub cmbField1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField1.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 160
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField2_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField2.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 160
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField4_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField5_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField6_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    ''' <summary>
    ''' KeyUp from every field combo goes to gp_ddkeyup with that combo.
    ''' </summary>
    Private Sub cmbField2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField2.KeyUp
        gp_ddkeyup(e, cmbField2)
    End Sub

    Private Sub cmbField1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField1.KeyUp
        gp_ddkeyup(e, cmbField1)
    End Sub

    Private Sub cmbField3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField3.KeyUp
        gp_ddkeyup(e, cmbField3)
    End Sub

    Private Sub cmbField4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField4.KeyUp
        gp_ddkeyup(e, cmbField4)
    End Sub

    Private Sub cmbField5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField5.KeyUp
        gp_ddkeyup(e, cmbField5)
    End Sub

    Private Sub cmbField6_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField6.KeyUp
        gp_ddkeyup(e, cmbField6)
    End Sub

    ''' <summary>
    ''' Handles filter row 3, which uses ls_Last_Filter slot 0. The check box is only ever set here,
    ''' never cleared. On the first close-up the slot is just seeded, so no reset happens. After
    ''' that, any change causes a reset: with the slot at "Client" and "Project" chosen, the slot
    ''' becomes "Project" and fp_ResetComboandButtonOptions("3") runs. Clearing the field to blank
    ''' also counts as a change and resets the row.
    ''' </summary>
    Private Sub cmbField3_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField3.AfterCloseUp
        System.Windows.Forms.Application.DoEvents()
        ' Value combos are filled only when a field is chosen. Messages are pumped before this so
        ' that Text is read after pending UI work has run.
        If Trim(cmbField3.Text) <> "" Then fp_FillCombos(cmbField3)
        ' Keeps the field text in fs_GotFocusText, shared by the four field handlers.
        fs_GotFocusText = cmbField3.Text
        If (Trim(sender.Text) <> "") Then
            chk3.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        If ls_Last_Filter(0) = String.Empty Then
            ls_Last_Filter(0) = cmbField3.Text.Trim
        End If
        If Not ls_Last_Filter(0) = cmbField3.Text.Trim Then
            ls_Last_Filter(0) = cmbField3.Text.Trim
            fp_ResetComboandButtonOptions("3")
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same logic for filter row 4, using ls_Last_Filter slot 1 and reset key "4".
    ''' </summary>
    Private Sub cmbField4_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField4.AfterCloseUp
        System.Windows.Forms.Application.DoEvents()
        If Trim(cmbField4.Text) <> "" Then fp_FillCombos(cmbField4)
        fs_GotFocusText = cmbField4.Text
        If (Trim(sender.Text) <> "") Then
            chk4.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        If ls_Last_Filter(1) = String.Empty Then
            ls_Last_Filter(1) = cmbField4.Text.Trim
        End If
        If Not ls_Last_Filter(1) = cmbField4.Text.Trim Then
            ls_Last_Filter(1) = cmbField4.Text.Trim
            fp_ResetComboandButtonOptions("4")
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same logic for filter row 5, using ls_Last_Filter slot 2 and reset key "5".
    ''' </summary>
    Private Sub cmbField5_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField5.AfterCloseUp
        System.Windows.Forms.Application.DoEvents()
        If Trim(cmbField5.Text) <> "" Then fp_FillCombos(cmbField5)
        fs_GotFocusText = cmbField5.Text
        If Trim(sender.Text) <> "" Then
            chk5.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        If ls_Last_Filter(2) = String.Empty Then
            ls_Last_Filter(2) = cmbField5.Text.Trim
        End If
        If Not ls_Last_Filter(2) = cmbField5.Text.Trim Then
            ls_Last_Filter(2) = cmbField5.Text.Trim
            fp_ResetComboandButtonOptions("5")
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same logic for filter row 6, using ls_Last_Filter slot 3 and reset key "6".
    ''' </summary>
    Private Sub cmbField6_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField6.AfterCloseUp
        System.Windows.Forms.Application.DoEvents()
        If Trim(cmbField6.Text) <> "" Then fp_FillCombos(cmbField6)
        fs_GotFocusText = cmbField6.Text
        If (Trim(sender.Text) <> "") Then
            chk6.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        If ls_Last_Filter(3) = String.Empty Then
            ls_Last_Filter(3) = cmbField6.Text.Trim
        End If
        If Not ls_Last_Filter(3) = cmbField6.Text.Trim Then
            ls_Last_Filter(3) = cmbField6.Text.Trim
            fp_ResetComboandButtonOptions("6")
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Windows sends WM_GETMINMAXINFO to ask a window for its size limits. When the form is an MDI
    ''' child, this writes the form's MinimumSize into the minimum tracking size so resizing cannot
    ''' go below it.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If Me.IsMdiChild Then
            Select Case m.Msg
                Case WM_GETMINMAXINFO
                    Dim MMI As MINMAXINFO = CType(m.GetLParam(GetType(MINMAXINFO)), MINMAXINFO)
                    MMI.ptMinTrackSize.x = Me.MinimumSize.Width
                    MMI.ptMinTrackSize.y = Me.MinimumSize.Height
                    ' The edited structure has to be copied back into LParam, because MMI is a
                    ' copy. Base WndProc is still called for every message, including this one.
                    Runtime.InteropServices.Marshal.StructureToPtr(MMI, m.LParam, True)
            End Select
        End If
        MyBase.WndProc(m)
    End Sub


    ''' <summary>
    ''' The From and To value combos get only the shared colour scheme, with no column width or
    ''' header changes.
    ''' </summary>
    Private Sub cmbFrom3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbFrom4_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbFrom5_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbFrom6_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbTo3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbTo4_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbTo5_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub

    Private Sub cmbTo6_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub


    ''' <summary>
    ''' Same rule as for row 6: a From value fills an empty To, and chk3 follows whether either side
    ''' has text after trimming. This handler does not call DoEvents.
    ''' </summary>
    Private Sub cmbFrom3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom3.Leave
        If cmbFrom3.Text <> "" And cmbTo3.Text = "" Then cmbTo3.Text = Trim(cmbFrom3.Text)
        If (Trim(cmbFrom3.Text) <> "" Or Trim(cmbTo3.Text) <> "") Then
            chk3.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk3.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same From-to-To rule for row 4, driving chk4.
    ''' </summary>
    Private Sub cmbFrom4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom4.Leave
        If cmbFrom4.Text <> "" And cmbTo4.Text = "" Then cmbTo4.Text = Trim(cmbFrom4.Text)
        If (Trim(cmbFrom4.Text) <> "" Or Trim(cmbTo4.Text) <> "") Then
            chk4.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same From-to-To rule for row 5, driving chk5.
    ''' </summary>
    Private Sub cmbFrom5_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFrom5.Leave
        If cmbFrom5.Text <> "" And cmbTo5.Text = "" Then cmbTo5.Text = Trim(cmbFrom5.Text)
        If (Trim(cmbFrom5.Text) <> "" Or Trim(cmbTo5.Text) <> "") Then
            chk5.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk5.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Works the other way round: a value left in To is copied into an empty From for row 3. For
    ''' example, From "" and To "A1" become From "A1", and chk3 is checked.
    ''' </summary>
    Private Sub cmbTo3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTo3.Leave
        If cmbTo3.Text <> "" And cmbFrom3.Text = "" Then cmbFrom3.Text = Trim(cmbTo3.Text)
        If (Trim(cmbFrom3.Text) <> "" Or Trim(cmbTo3.Text) <> "") Then
            chk3.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk3.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same To-to-From rule for row 4, driving chk4.
    ''' </summary>
    Private Sub cmbTo4_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTo4.Leave
        If cmbTo4.Text <> "" And cmbFrom4.Text = "" Then cmbFrom4.Text = Trim(cmbTo4.Text)
        If (Trim(cmbFrom4.Text) <> "" Or Trim(cmbTo4.Text) <> "") Then
            chk4.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chk4.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

End Class
