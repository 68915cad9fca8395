' Handles the report form's toolbar commands, browsing for the database path, listing SQL Server
' catalogs, adding reports from the file grid and switching reports in the group list. The toolbar
' handler dispatches on each tool's key, mostly to fp_ routines, and reuses the grid double-click
' handler to add a report. Closing the form re-enables frmAgent and its tmrTC timer. The handlers
' share the group text in cmbQueryName, the report name in fs_ReportWanted and the "Qry" table in
' dSet. Adding skips a group/report pair already in that table, and switching reports can save
' pending changes before the next report is retrieved.
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As  _
    Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        ' Keys not matched by any Case fall through with no action.
        Select Case CStr(e.Tool.Key)
            Case "kScheduledReportsOff"
                ' Stores the button's checked state as its string form ("True" or "False") under
                ' ScheduledReportsOff, then mirrors it onto the same button on frmAgent's toolbar
                ' so both forms show the same state.
                gp_WritetoReg("ScheduledReportsOff", CStr(CType(e.Tool, Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked))
                CType(frmAgent.TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = CType(TB.Tools("kScheduledReportsOff"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked
            Case "kSearch"
                txtIDSearch_Validating()
            Case "kNew"
                fp_NewClick()
            Case "kSave"
                fp_SaveClick("")
            Case "kSaveAs"
                fp_SaveAsClick()
            Case "kDelete"
                fp_DeleteClick("Group")
            Case "kHelp"
                Try
                    gp_ShowHelp(10, Me)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
                End Try
            Case "kPrint"
                fp_PrintClick()
            Case "kPreview"
                ' Moving focus to chk2 first makes the control that had focus raise its Leave and
                ' Validating events before the preview runs.
                chk2.Focus()
                fp_PreviewClick()
            Case "kClear"
                Try
                    fp_Clear()
                    ' Reselecting fs_ReportWanted after the clear raises SelectedIndexChanged on
                    ' lstRepName if the index changes, which retrieves that report's query again.
                    lstRepName.SelectedItem = fs_ReportWanted
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
                Finally
                    Cursor.Current = Cursors.Default
                End Try
            Case "kClose"
                ' Same steps as fp_Close: frmAgent and its timer must be re-enabled before this
                ' form goes away.
                frmAgent.Enabled = True
                frmAgent.tmrTC.Enabled = True
                Me.Close()
            Case "kAddReport"
                ' Sender and event args are passed as Nothing because the handler reads only the
                ' grid's active row and the group text.
                gridFileList_DoubleClick(Nothing, Nothing)
            Case "kRemoveReport"
                Try
                    ' An empty list does nothing, and a list with one report is refused, so each
                    ' group keeps at least one report.
                    If lstRepName.Items.Count = 0 Then Exit Sub
                    If lstRepName.Items.Count = 1 Then
                        MessageBox.Show("You need to keep at least one report in each report group", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If cmbQueryName.Text.Trim = "" Then
                        MessageBox.Show("Please select a group first from the dropdown", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    fp_DeleteClick("Report")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub

    Private Sub cmdDBPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDBPath.Click
        Dim sNewDirPath As String
        Dim sOldDirPath As String
        If txtDBName.Text <> "" Then
            sOldDirPath = txtDBName.Text
            ' Dir returns only the file name of an existing match, so for "C:\Data\x.mdb" it gives
            ' "x.mdb" and Left strips it, leaving "C:\Data\" as the folder the dialog starts in.
            ' If nothing matches, Dir returns an empty string and the whole text is kept.
            sNewDirPath = MyTrim(Dir(sOldDirPath))
            sOldDirPath = Microsoft.VisualBasic.Left(sOldDirPath, Len(sOldDirPath) - Len(sNewDirPath))
        Else
            ' With no path typed, the Database registry setting is used instead; if that is also
            ' empty, the dialog gets an empty start folder.
            sOldDirPath = Trim(gf_GetRegSetting("Database", "")) & ""
            If sOldDirPath <> "" Then
                sNewDirPath = MyTrim(Dir(sOldDirPath))
                sOldDirPath = Microsoft.VisualBasic.Left(sOldDirPath, Len(sOldDirPath) - Len(sNewDirPath))
            End If
        End If
        sNewDirPath = Trim(gf_OpenFile(4, sOldDirPath, "Open BillQuick Agent Database"))

        If sNewDirPath <> "" Then
            Dim sDBFullPath As String

            ' A backslash after the first character marks a drive prefix: for "Z:\db\a.mdb", "Z:"
            ' goes through GetUNCFromMappedDrive and "\db\a.mdb" is appended. A UNC path starts
            ' with a backslash (index 0) and is kept unchanged.
            If sNewDirPath.IndexOf("\") > 0 Then
                sDBFullPath = GetUNCFromMappedDrive(sNewDirPath.Substring(0, sNewDirPath.IndexOf("\")))
                sDBFullPath = sDBFullPath + sNewDirPath.Substring(sNewDirPath.IndexOf("\"))
            Else
                sDBFullPath = sNewDirPath
            End If
            sNewDirPath = sDBFullPath
            txtDBName.Text = sNewDirPath
        Else
            ' A cancelled dialog resets the box to gs_DBDir.
            txtDBName.Text = gs_DBDir
        End If
        Exit Sub

    End Sub

    Private Sub fp_Close()
        frmAgent.Enabled = True
        frmAgent.tmrTC.Enabled = True
        Me.Close()
    End Sub

    Private Sub cmbSQLDB_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSQLDB.DropDown
        ' With On Error Resume Next, a failing statement is skipped rather than raised, so the
        ' checks below use VersionMajor and the connection state to detect failure.
        On Error Resume Next
        Dim lc_Row As Short
        Dim ls_SQLDBName As String
        Dim ls_SQLServerName As String
        Dim db As SQLDMO.SQLServer
        Dim ls_SQLVersion As Integer
        Dim ls_DBPwd As String
        Dim ls_UserID As String

        ls_SQLServerName = Trim(txtDBSQLServerName.Text)
        ' The server name is also kept in the shared GenDeclerations field for other code.
        GenDeclerations.gs_ServerName = ls_SQLServerName
        gs_DBpwd = gf_GetRegSetting("SQLsaPwd", "")
            ' A stored password is decrypted; with none stored and SQL authentication chosen, the
            ' password typed into the form is used instead.
            If gs_DBpwd = "" Then
                If chkUseWinAuth.CheckState = CheckState.Unchecked Then ls_DBPwd = txtSQLUserPwd.Text.Trim
            Else
                ls_DBPwd = DoDecrypt(gs_DBpwd)
            End If

            If ls_SQLServerName = "" Then
                MessageBox.Show("Server Name cannot be blank.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtDBSQLServerName.Select()
                Exit Sub
            End If

        Cursor.Current = Cursors.WaitCursor

        Dim dtTable As DataTable


        db = New SQLDMO.SQLServer
        If chkUseWinAuth.Checked Then
            db.LoginSecure = True
            db.Connect(ls_SQLServerName)
        Else
            ' SQL authentication first tries the fixed BillQuickSQL login with the decrypted or
            ' typed password.
            db.Connect(ls_SQLServerName, "BillQuickSQL", ls_DBPwd)
        End If

        ls_SQLVersion = db.VersionMajor
        ' A major version of zero is taken as a failed login, so the ID and password typed into
        ' the form are tried next.
        If ls_SQLVersion = 0 Then
            db.Connect(ls_SQLServerName, txtSQLUserID.Text.Trim, txtSQLUserPwd.Text.Trim)
            ls_SQLVersion = db.VersionMajor
        End If

        ' Still zero after both logins, the list is emptied so no stale catalogs from an earlier
        ' server remain.
        If ls_SQLVersion = 0 Then
            MessageBox.Show("Unable to access SQL Server.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            db.Close()
            db = Nothing
            If cmbSQLDB.Items.Count > 0 Then
                cmbSQLDB.Items.Clear()
                cmbSQLDB.Text = ""
            End If
            Exit Sub
        ElseIf ls_SQLVersion < 7 Then
            Cursor.Current = Cursors.Default
            db.Close()
            db = Nothing
            MessageBox.Show("You need SQL version 7.0 or better.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cmbSQLDB.Items.Count > 0 Then
                cmbSQLDB.Items.Clear()
                cmbSQLDB.Text = ""
            End If
            Exit Sub
        End If
        db.Close()
        db = Nothing

        Dim ado_Conn As New System.Data.OleDb.OleDbConnection

        On Error Resume Next
        With ado_Conn
            If chkUseWinAuth.Checked Then
                ' Initial Catalog is left empty because the schema query below lists catalogs
                ' across the server rather than within one database.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=;User ID=" & txtSQLUserID.Text.Trim & ";Password=" & txtSQLUserPwd.Text.Trim & ";"
            End If
            .Open()
        End With
        If ado_Conn.State <> ConnectionState.Open Then
            Cursor.Current = Cursors.Default
            ' Err.Description carries the message of the error that On Error Resume Next skipped
            ' during Open.
            MessageBox.Show("Unable to access SQL Server." & vbCrLf & Err.Description, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbSQLDB.Items.Clear()
            Exit Sub
        End If

        ' A Nothing restriction asks for every catalog on the server.
        dtTable = ado_Conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})
        cmbSQLDB.Items.Clear()
        ' lc_Row is a Short, so the row bound is converted with CShort.
        For lc_Row = 0 To CShort(dtTable.Rows.Count - 1)
            ls_SQLDBName = dtTable.Rows(lc_Row).Item("CATALOG_NAME").ToString
            ls_SQLDBName = ls_SQLDBName.ToUpper

            ' The comparison uses the upper-cased copy: names ending in "ARK" and the listed
            ' system and sample databases are skipped.
            If ls_SQLDBName.Substring(ls_SQLDBName.Length - 3) <> "ARK" And ls_SQLDBName <> "MASTER" And ls_SQLDBName <> "MSDB" And ls_SQLDBName <> "MODEL" And ls_SQLDBName <> "PUBS" And ls_SQLDBName <> "NORTHWIND" Then
                Dim dtTableTable As DataTable
                ' A catalog is listed only if the Tables schema finds a table named BQSTable in
                ' it.
                dtTableTable = ado_Conn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {ls_SQLDBName, Nothing, "BQSTable", Nothing})
                If dtTableTable IsNot Nothing AndAlso dtTableTable.Rows.Count > 0 Then
                    ' The name is added in its original casing, not the upper-cased copy used for
                    ' filtering.
                    cmbSQLDB.Items.Add(dtTable.Rows(lc_Row).Item("CATALOG_NAME").ToString)
                End If
                dtTableTable = Nothing
            End If

        Next

        dtTable = Nothing
        ado_Conn.Close()
        ado_Conn = Nothing
        Cursor.Current = Cursors.Default

        Exit Sub

        If Err.Number = -2147165949 Then
            MessageBox.Show("You must upgrade your SQL Enterprise Manager and SQL-DMO (SQLOLE)." & vbCrLf & " to SQL Server 2000 (SQLDMO) to connect to this server.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Err.Number = -2147221504 Then
            MessageBox.Show("BillQuick Agent can not find the specified SQL server!" & vbCrLf & "Please enter a valid server name and try again.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Err.Number = -2147203048 Then
            MessageBox.Show("SQL Server Login failed for user '" & ls_UserID & "'. Incorrect UserID or Password.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Err.Number = -2147220588 Then
            Resume L1
        Else
            Exit Sub
        End If
L1:
11:
    End Sub
    Private Sub gridFileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gridFileList.DoubleClick

        Try

            ' Adding reports works only when gs_ProdFlavor is "ENT".
            If gs_ProdFlavor <> "ENT" Then
                MessageBox.Show("This feature is available in BillQuick Agent Enterprise only.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If cmbQueryName.Text.Trim = "" Then
                MessageBox.Show("Please select/ create a group prior to adding a report to it.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Only rows with a parent are treated as report entries; top-level rows are ignored.
            If gridFileList.ActiveRow.HasParent = True Then
                If cmbQueryName.Text.Trim = "" Then

                Else
                    ' With IsSubDir_Reports set, the name joins the folder and file cells, so
                    ' "Sales" and "Summary.rpt" give "Sales\Summary.rpt". Otherwise only the file
                    ' cell is used.
                    If IsSubDir_Reports = True Then
                        If gridFileList.Selected.Rows.Count > 0 Then
                            ' A selected top-level row cancels the add even if the active row is a
                            ' child.
                            If gridFileList.Selected.Rows(0).HasParent = True Then
                            Else
                                Exit Sub
                            End If
                        End If
                        fs_ReportWanted = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
                    Else
                        fs_ReportWanted = Trim(gridFileList.ActiveRow.Cells(0).Text)
                    End If

                    ' Single quotes are doubled for the DataTable.Select filter, so "O'Brien"
                    ' becomes "O''Brien". A group/report pair already in Qry is not added twice.
                    If dSet.Tables("Qry").Select("QueryName='" & Replace(cmbQueryName.Text.Trim, "'", "''") & "' AND QueryReportName='" & Replace(fs_ReportWanted, "'", "''") & "'").Length > 0 Then Exit Sub

                    Dim P_frmReportPanel As frmReportPanel
                    ' The panel gets the group name and the text "gridFileList", then is shown,
                    ' hidden and disposed in turn without waiting for user input.
                    P_frmReportPanel = New frmReportPanel
                    P_frmReportPanel.Text = "gridFileList"
                    P_frmReportPanel.txtNewQueryName.Text = cmbQueryName.Text.Trim
                    P_frmReportPanel.Show()
                    P_frmReportPanel.Visible = False
                    P_frmReportPanel.Dispose()

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub lstRepName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstRepName.SelectedIndexChanged
        Try
            Cursor.Current = Cursors.WaitCursor
            ' With no files in the grid, the user is sent to browse for the reports folder and
            ' nothing is retrieved.
            If gridFileList.Rows.Count <= 0 Then
                MessageBox.Show("Please browse to the location of reports folder.", My.Resources.ApplicationName, MessageBoxButtons.OK)
                cmdBrowse.PerformClick()
            Else
                ' And does not short-circuit, so fp_DetectChanges runs even when the selection
                ' equals fs_ReportWanted. The save is offered under fs_ReportWanted only when the
                ' selected item differs from it.
                If lstRepName.SelectedItem <> fs_ReportWanted And fp_DetectChanges() Then
                    If MessageBox.Show("Save changes to previous report?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then fp_SaveQuery(fs_ReportWanted)
                End If
                gp_SearchFilterDropDown(lstRepName, gridFileList)

                gridFileList.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

                fp_RetrieveQuery()
                ' DoEvents lets pending window messages, such as repaints from the retrieval, be
                ' handled before the cursor is reset.
                Application.DoEvents()
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
