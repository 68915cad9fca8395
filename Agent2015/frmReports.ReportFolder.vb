' Lets the user pick a reports folder, lists its .rpt files in gridFileList and opens the report
' panel dialog in "New", "Save" or "Save As" mode. cmdBrowse_Click is the entry point for loading:
' it stores the chosen folder in gs_ReportDir and fs_QueryReportPath, then fills the grid flat or
' grouped by subfolder, depending on IsSubDir_Reports. Both fill methods rebuild the shared
' dtReportFiles table and recreate the _objFind search helper over it. The browse handler also
' records the folder in the registry and can move rows of the "Qry" table that pointed at the
' previous folder to the new one.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Object
Imports System.IO
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars


Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region "Declaration of variables and all."
#End Region

#Region "Report New Function"
    Private Sub fp_NewQ()
        Dim ofrmReportPanel As frmReportPanel
        Try
            ' Only this entry point sets fs_SaveType; the button handlers below open the same
            ' dialog without touching it.
            fs_SaveType = "NEW"

            ofrmReportPanel = New frmReportPanel

            With ofrmReportPanel
                .callingForm = "frmReports"
                .newStatus = "Save"
                .errMessage = "Cannot change"
                ' The dialog's top sits at the vertical middle of this form, and its left edge
                ' centres it horizontally: with Left 100, Width 800 and a panel 400 wide,
                ' dialogLeft is 100 + 400 - 200 = 300.
                .dialogTop = Me.Top + (Me.Height / 2)
                .dialogLeft = Me.Left + (Me.Width / 2) - (ofrmReportPanel.Width / 2)
            End With

            ofrmReportPanel.ShowDialog(Me)

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)
        Finally
            ofrmReportPanel.Dispose()
        End Try
    End Sub
#End Region

#Region "Report Save as Function"
    Private Sub cmdSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ofrmReportPanel As frmReportPanel

        ' Save As needs an already chosen report in fs_ReportWanted; with none it warns and
        ' returns before any dialog is created.
        If fs_ReportWanted = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Try
            ofrmReportPanel = New frmReportPanel
            With ofrmReportPanel
                .callingForm = "frmReports"
                .newStatus = "Save As"
                .errMessage = "Cannot change"
                .dialogTop = Me.Top + (Me.Height / 2)
                .dialogLeft = Me.Left + (Me.Width / 2) - (ofrmReportPanel.Width / 2)
            End With
            ofrmReportPanel.ShowDialog(Me)

            ' The query combo is enabled only once it holds rows, so it stays disabled until there
            ' is something to pick.
            If Me.cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)

        Finally
            ofrmReportPanel.Dispose()
        End Try

    End Sub
#End Region

#Region "Report NEW Button"
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ofrmReportPanel As frmReportPanel

        ' A new query needs a loaded report list. If none is loaded, the browse handler is run
        ' once, and the check is repeated because the user may cancel it.
        If Me.gridFileList.ActiveRow Is Nothing Then
            MessageBox.Show("Please load reports." & vbNewLine & "Reports folder has not been loaded.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            cmdBrowse_Click(Nothing, Nothing)
            If Me.gridFileList.ActiveRow Is Nothing Then
                Cursor.Current = Cursors.Default
                Exit Sub
            End If
        End If

        If Me.lstRepName.SelectedItem Is Nothing OrElse Me.lstRepName.SelectedItem.Trim = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' A blank frequency is defaulted to "Never" before the dialog opens, so the panel always
        ' sees a value.
        If Me.cmbFreq.Text.Trim.Length = 0 Then
            Me.cmbFreq.Text = "Never"
        End If

        Try
            ofrmReportPanel = New frmReportPanel
            With ofrmReportPanel
                .callingForm = "frmReports"
                .newStatus = "New"
                .errMessage = "Cannot change"
                .dialogTop = Me.Top + (Me.Height / 2)
                .dialogLeft = Me.Left + (Me.Width / 2) - (ofrmReportPanel.Width / 2)
            End With
            ofrmReportPanel.ShowDialog(Me)

            If Me.cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)

        Finally
            ofrmReportPanel.Dispose()
        End Try
    End Sub
#End Region

#Region "Report Clearing"
    Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            fp_Clear()

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)

        Finally
            ' The cursor is reset whether or not fp_Clear throws.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Browsing for Reports Directory"
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim objDialog As FolderBrowserDialog
        Dim sRepDir, sPrevRepDir As String
        Dim sPath As String
        Try
            objDialog = New FolderBrowserDialog
            objDialog.Description = "Select the folder to load reports from..."
            objDialog.RootFolder = System.Environment.SpecialFolder.MyComputer
            objDialog.ShowNewFolderButton = False

            If objDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                sRepDir = objDialog.SelectedPath
                ' A drive-letter path such as "Z:\Reports" has its first backslash at index 2, so
                ' "Z:" goes through GetUNCFromMappedDrive and "\Reports" is appended unchanged. A
                ' path starting with a backslash has index 0 and is kept as chosen.
                If sRepDir.IndexOf("\") > 0 Then
                    sPath = GetUNCFromMappedDrive(sRepDir.Substring(0, sRepDir.IndexOf("\")))
                    sPath &= sRepDir.Substring(sRepDir.IndexOf("\"))
                Else
                    sPath = sRepDir
                End If
                sRepDir = sPath
            End If

            objDialog.Dispose()
            sRepDir = MyTrim(sRepDir)

            If sRepDir <> "" Then

                If System.IO.Directory.Exists(sRepDir) = True Then

                    ' gs_ReportDir always ends with a backslash, because later code appends file
                    ' names directly and compares it with stored paths.
                    If Strings.Right(sRepDir, 1) <> "\" Then
                        gs_ReportDir = sRepDir & "\"

                    Else
                        gs_ReportDir = sRepDir
                    End If
                End If

                ' UBound of an empty array is -1, so a folder without subfolders gives the flat
                ' list and any subfolder switches to the grouped view.
                If UBound(IO.Directory.GetDirectories(sRepDir)) < 0 Then
                    IsSubDir_Reports = False
                Else
                    IsSubDir_Reports = True
                End If

            End If
            ' If no new folder was accepted, gs_ReportDir keeps its earlier value and the list is
            ' reloaded from it. It only exits when no folder was ever set.
            If gs_ReportDir <> "" Then
                fs_QueryReportPath = gs_ReportDir
            Else
                Exit Sub
            End If

            If IsSubDir_Reports = True Then
                ' Grid event id 20 is switched off while the grouped data is rebound and switched
                ' back on afterwards.
                gridFileList.EventManager.SetEnabled(CType(20, GridEventIds), False)
                Call f_subFillReportGrps(gs_ReportDir)
                gridFileList.EventManager.SetEnabled(CType(20, GridEventIds), True)
            Else
                Call fp_FillReportList(gs_ReportDir)
            End If

            Call regDeclarations.gp_WritetoReg("ReportsStructured", CStr(IsSubDir_Reports))

            ' The previous folder must be read before it is overwritten below, because it is the
            ' key used to find the scheduled rows to move.
            sPrevRepDir = regDeclarations.gf_GetRegSetting("Reports", "")

            regDeclarations.gp_WritetoReg("Software\BRINOMEX\AG2015", "Reports", gs_ReportDir)

            regDeclarations.gp_WritetoReg("Reports", gs_ReportDir)

            If (dSet.Tables("Qry").Rows.Count > 0) Then
                If (MessageBox.Show("You have changed the reports folder location." & vbNewLine & "Would you like to update it for all scheduled" & vbNewLine & "reports?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                    ' Apostrophes are doubled so the DataTable filter stays valid: "C:\Q's\"
                    ' becomes "C:\Q''s\". Only rows whose path exactly equals the old folder,
                    ' including the trailing backslash, are changed.
                    Dim RowUpdate As DataRow() = dSet.Tables("Qry").Select("QueryReportPath='" & sPrevRepDir.Replace("'", "''") & "'")
                    Dim i As Integer

                    For i = 0 To RowUpdate.Length - 1
                        RowUpdate(i).BeginEdit()
                        RowUpdate(i).Item("QueryReportPath") = gs_ReportDir
                        RowUpdate(i).EndEdit()
                    Next

                    ' The adapter writes back to the data source only when some row was actually
                    ' modified.
                    If (dSet.HasChanges(DataRowState.Modified)) Then
                        OleDbDataAdapter1.Update(dSet.Tables("Qry"))
                    End If
                End If
            End If

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Show File List in an Array"
    Private Sub fp_FillReportList(ByVal lsPATH As String)
        Dim f As String
        Dim lsFileList(-1) As String
        Dim lnIndex As Integer
        Dim drNewRow As DataRow

        ' Any failing line is skipped silently, so an unreadable folder leaves an empty or partial
        ' list rather than an error.
        On Error Resume Next

        gridFileList.DataSource = Nothing
        dtReportFiles.Clear()
        ' Clone gives an empty table with the same columns that belongs to no DataSet. The grouped
        ' fill relies on this, because a table already held by one DataSet cannot be added to
        ' another.
        dtReportFiles = dtReportFiles.Clone

        For Each f In Directory.GetFiles(lsPATH, "*.rpt")
            ' The array starts empty and grows by one slot per file, so it ends exactly as long as
            ' the number of .rpt files.
            ReDim Preserve lsFileList(lnIndex)
            lsFileList(lnIndex) = Path.GetFileName(f)

            lnIndex += 1

            drNewRow = dtReportFiles.NewRow
            drNewRow("File") = Path.GetFileName(f)
            drNewRow("Group") = ""
            dtReportFiles.Rows.Add(drNewRow)
        Next

        ' The grid shows the plain name array, while the search helper below works on
        ' dtReportFiles, whose "Group" column is blank for every row.
        Me.gridFileList.DataSource = lsFileList

        If Not _objFind Is Nothing Then
            _objFind.fp_Dispose()
        End If

        ' Each refill disposes the old search helper and builds a new one on the freshly cloned
        ' table, since the old one refers to the table that was replaced.
        _objFind = New Find(Me.Controls, Me.TB.Toolbars(0), Me.TB.Toolbars(0).Tools("kSearch"), dtReportFiles, Me.gridFileList, False, New String() {"File", "Group"})

    End Sub
#End Region

#Region "Update Report Group on GridView"
    Private Sub f_subFillReportGrps(ByVal strReportDir As String)

        Dim ds As New DataSet
        Dim dt As DataTable
        Dim DataCol As DataColumn
        Dim drNewRow As DataRow
        Dim grpName As String
        Dim lsPath() As String
        Dim drNewGrpRow As DataRow
        Dim strFile As String

        Try
            dt = New DataTable
            DataCol = New DataColumn("Group", Type.GetType("System.String"))
            dt.Columns.Add(DataCol)

            dtReportFiles.Clear()
            dtReportFiles = dtReportFiles.Clone

            lsPath = System.IO.Directory.GetDirectories(strReportDir)

            For Each grpName In lsPath

                'Ignore word template folder
                If grpName.Substring(grpName.LastIndexOf("\") + 1, grpName.Length - (grpName.LastIndexOf("\") + 1)) = "WordTemplate" Then
                    Continue For
                End If

                drNewGrpRow = dt.NewRow
                ' The name after the last backslash becomes the group: for "C:\Reports\Billing" it
                ' starts at index 11 with length 18 - 11 = 7, giving "Billing".
                drNewGrpRow("Group") = grpName.Substring(grpName.LastIndexOf("\") + 1, grpName.Length - (grpName.LastIndexOf("\") + 1))
                dt.Rows.Add(drNewGrpRow)

                If System.IO.Directory.Exists(grpName) Then
                    Try
                        For Each strFile In System.IO.Directory.GetFiles(grpName & "\", "*.rpt")
                            drNewRow = dtReportFiles.NewRow
                            drNewRow("File") = Path.GetFileName(strFile)
                            drNewRow("Group") = grpName.Substring(grpName.LastIndexOf("\") + 1, grpName.Length - (grpName.LastIndexOf("\") + 1))
                            dtReportFiles.Rows.Add(drNewRow)
                        Next
                    Catch ex As Exception
                    End Try

                End If
            Next

            With ds
                .Tables.Add(dt)
                .Tables.Add(dtReportFiles)

                .Relations.Clear()
                ' The relation links each file row to its folder row by group name. This is what
                ' lets the grid show files nested under groups, and every file's group was added
                ' to the parent table first.
                .Relations.Add("ReportGrps", dt.Columns("Group"), dtReportFiles.Columns("Group"))
            End With

            Me.gridFileList.DataSource = dt

            If Not _objFind Is Nothing Then
                _objFind.fp_Dispose()
            End If

            _objFind = New Find(Me.Controls, Me.TB.Toolbars(0), Me.TB.Toolbars(0).Tools("kSearch"), dtReportFiles, Me.gridFileList, False, New String() {"File", "Group"})

        Catch pobjException As Exception
            gp_ExceptionHandler(pobjException, False, "BillQuick Agent", True)
        End Try

    End Sub
#End Region


End Class
