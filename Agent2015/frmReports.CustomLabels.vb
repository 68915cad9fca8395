' Supports the reports form: it rewrites report column headings with the user's custom entity
' labels, lists the reports saved under a chosen query, stores a new report path for a query
' group, and tidies up when the form closes. The DataSet table "Qry" is shared state.
' fp_QueryChange reads it to fill lstRepName from the query picked in cmbQueryName.
' fp_UpdateLocation uses the same two selections to find the group to update, then reloads "Qry"
' so later lookups see the new path. On close, the global connection is rebuilt and window
' placement and choices are written to the registry.
#Region "  Imports  "
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

#End Region
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of the checks matters because each Replace works on the text left by the earlier
    ''' ones. The numbered "...Other" tokens must run before the bare "Project", "Client" and
    ''' "Employee" checks; otherwise "ProjectOther1" would become the project label followed by
    ''' "Other1". Matching is case-sensitive, and pColumnHeader must not be Nothing, or the first
    ''' Contains call raises.
    ''' </summary>
    Private Sub fp_CustomLabelFieldHeadings(ByRef pColumnHeader As String)
        'Matches the incoming Column Header text with the Column Header Label to convert the header to the custom label specified and sets the converted Name to the incoming String variable
        If pColumnHeader.Contains("ProjectOther1") Then
            ' Builds the replacement from element 0 and the numbered element, joined by a space.
            ' For example, with labels(0)="Job" and labels(1)="Code", "ProjectOther1 Total"
            ' becomes "Job Code Total".
            pColumnHeader = pColumnHeader.Replace("ProjectOther1", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1))

        End If

        If pColumnHeader.Contains("ProjectOther2") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther2", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2))
        End If

        If pColumnHeader.Contains("ProjectOther3") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther3", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3))
        End If

        If pColumnHeader.Contains("ProjectOther4") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther4", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4))
        End If

        If pColumnHeader.Contains("ProjectOther5") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther5", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5))
        End If

        If pColumnHeader.Contains("ProjectOther6") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther6", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6))
        End If

        If pColumnHeader.Contains("ProjectOther7") Then
            pColumnHeader = pColumnHeader.Replace("ProjectOther7", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7))
        End If

        If pColumnHeader.Contains("ClientOther1") Then
            pColumnHeader = pColumnHeader.Replace("ClientOther1", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1))
        End If

        If pColumnHeader.Contains("ClientOther2") Then
            pColumnHeader = pColumnHeader.Replace("ClientOther2", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2))
        End If

        If pColumnHeader.Contains("ClientOther3") Then
            pColumnHeader = pColumnHeader.Replace("ClientOther3", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3))
        End If

        If pColumnHeader.Contains("ClientOther4") Then
            pColumnHeader = pColumnHeader.Replace("ClientOther4", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4))
        End If

        If pColumnHeader.Contains("ClientOther5") Then
            pColumnHeader = pColumnHeader.Replace("ClientOther5", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5))
        End If

        ' Employee labels are offset: EmpOther1 to EmpOther5 take elements 3 to 7, not 1 to 5 as
        ' project and client do.
        If pColumnHeader.Contains("EmpOther1") Then
            pColumnHeader = pColumnHeader.Replace("EmpOther1", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3))
        End If

        If pColumnHeader.Contains("EmpOther2") Then
            pColumnHeader = pColumnHeader.Replace("EmpOther2", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4))
        End If

        If pColumnHeader.Contains("EmpOther3") Then
            pColumnHeader = pColumnHeader.Replace("EmpOther3", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5))
        End If

        If pColumnHeader.Contains("EmpOther4") Then
            pColumnHeader = pColumnHeader.Replace("EmpOther4", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6))
        End If

        If pColumnHeader.Contains("EmpOther5") Then
            pColumnHeader = pColumnHeader.Replace("EmpOther5", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7))
        End If

        ' Each bare token is swapped for element 0 of its label array. Any token text that appears
        ' inside a label substituted earlier is also replaced here.
        If pColumnHeader.Contains("Activity") Then
            pColumnHeader = pColumnHeader.Replace("Activity", gs_ActivityCode_CusLabels(0))
        End If

        If pColumnHeader.Contains("Expense") Then
            pColumnHeader = pColumnHeader.Replace("Expense", gs_ExpenseCode_CusLabels(0))
        End If

        If pColumnHeader.Contains("Project") Then
            pColumnHeader = pColumnHeader.Replace("Project", gs_Project_CusLabels(0))
        End If

        If pColumnHeader.Contains("Client") Then
            pColumnHeader = pColumnHeader.Replace("Client", gs_Client_CusLabels(0))
        End If

        If pColumnHeader.Contains("Employee") Then
            pColumnHeader = pColumnHeader.Replace("Employee", gs_Employee_CusLabels(0))
        End If

        If pColumnHeader.Contains("Vendor") Then
            pColumnHeader = pColumnHeader.Replace("Vendor", gs_Vendor_CusLabels(0))
        End If

        If pColumnHeader.Contains("Budget") Then
            pColumnHeader = pColumnHeader.Replace("Budget", gs_Budget_Cuslabels(0))
        End If

        ' Both the joined and the spaced spellings are handled, so either heading form gets the
        ' same label.
        If pColumnHeader.Contains("TimeEntry") Then
            pColumnHeader = pColumnHeader.Replace("TimeEntry", gs_TimeEntry_CusLabels(0))
        End If

        If pColumnHeader.Contains("Time Entry") Then
            pColumnHeader = pColumnHeader.Replace("Time Entry", gs_TimeEntry_CusLabels(0))
        End If

        If pColumnHeader.Contains("ExpLog") Then
            pColumnHeader = pColumnHeader.Replace("ExpLog", gs_ExpenseLog_CusLabels(0))
        End If

        If pColumnHeader.Contains("Exp Log") Then
            pColumnHeader = pColumnHeader.Replace("Exp Log", gs_ExpenseLog_CusLabels(0))
        End If

        ' A second pass on "Expense" catches occurrences brought in by the later time-entry or
        ' expense-log labels. It is skipped when the heading already holds the expense code label,
        ' so that label is not rewritten again.
        If pColumnHeader.Contains("Expense") AndAlso Not pColumnHeader.Contains(gs_ExpenseCode_CusLabels(0)) Then
            pColumnHeader = pColumnHeader.Replace("Expense", gs_ExpenseCode_CusLabels(0))
        End If
    End Sub

    ''' <summary>
    ''' Clears the open-form flag first, so the rest of the program stops treating the form as open
    ''' even if the steps below fail.
    ''' </summary>
    Private Sub frmReports_Closed(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        gb_FrmReports = False
        Dim ls_Tmp As String
        Try
            ' Closes the shared connection if it is open and reopens it on gs_ConnectString, so
            ' the report connection string matches the main one again.
            If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
            cnGlobal.ConnectionString = gs_ConnectString
            cnGlobal.Open()
            ls_ConnectStringForReports = gs_ConnectString

            ' A minimized form is first restored to Normal, so the next block saves its real
            ' bounds instead of skipping the save.
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
            End If
            frmAgent.Enabled = True

            ' Position and size are stored only in the Normal state. A maximized form records just
            ' state "2", which keeps the last normal bounds from being overwritten.
            If WindowState = FormWindowState.Normal Then
                gf_SaveRegSetting("AG2015", Name, "Top", Top)
                gf_SaveRegSetting("AG2015", Name, "Height", Height)
                gf_SaveRegSetting("AG2015", Name, "Width", Width)
                gf_SaveRegSetting("AG2015", Name, "Left", Left)
                gf_SaveRegSetting("AG2015", Name, "State", "0")
            ElseIf WindowState = FormWindowState.Maximized Then
                'Save the registry setting for the form state.
                gf_SaveRegSetting("AG2015", Name, "State", "2")
            End If
            gp_WritetoReg("Reports", gs_ReportDir)
            gp_WritetoReg("ReportsStructured", IsSubDir_Reports)
            gp_WritetoReg("UseWinAuth", chkUseWinAuth.CheckState)

            If ls_Tmp <> "" Then
                gp_SetRegistryPrefs("FRMREPORTS", "lblReport", ls_Tmp)
            End If
            ' Appending "" turns a Nothing Text into an empty string, so a blank selection is not
            ' saved.
            ls_Tmp = cmbQueryName.Text & ""
            If ls_Tmp <> "" Then
                gp_SetRegistryPrefs("FRMREPORTS", "cmbqueryname", ls_Tmp)
            End If
            gp_SetRegistryPrefs("FRMREPORTS", "chkAppend", CStr(chkAppend.CheckState))
            ' Releasing the default instance and the data objects means the next opening builds
            ' fresh ones.
            DefInstance = Nothing
            Me.OleDbDataAdapter1 = Nothing
            Me.OleDbSelectCommand1 = Nothing
            Me.OleDbInsertCommand1 = Nothing
            Me.OleDbUpdateCommand1 = Nothing
            Me.OleDbDeleteCommand1 = Nothing
            dSet = Nothing
            dAdapter = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' Runs on both success and failure, so pending messages are handled and the cursor
            ' never stays busy.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub cmbQueryName_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbQueryName.AfterCloseUp
        fp_QueryChange()
    End Sub

    Private Sub fp_QueryChange()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Dim fi_Count As Integer
            ' Single quotes are doubled for the DataTable.Select expression. A query named A'B is
            ' matched with QueryName='A''B'.
            Dim drRow() As DataRow = dSet.Tables("Qry").Select("QueryName='" & cmbQueryName.Text.Trim().Replace("'", "''") & "'")
            lstRepName.Items.Clear()

            For fi_Count = 0 To drRow.Length - 1
                lstRepName.Items.Add(drRow(fi_Count).Item("QueryReportName"))
            Next fi_Count
            ' When the query has any reports, the first one is chosen and recorded in
            ' fs_ReportWanted. Otherwise the list stays empty and fs_ReportWanted is left
            ' unchanged.
            If lstRepName.Items.Count > 0 Then
                fs_ReportWanted = lstRepName.Items(0)
                lstRepName.SelectedIndex = 0
            End If

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Without rep, the path is updated for every report in the group. With rep, only the report of
    ''' that name is updated.
    ''' </summary>
    Private Sub fp_UpdateLocation(Optional ByVal rep As String = "")
        Dim ls_SqlCmdText As String
        Dim ls_query As String
        Dim ls_GroupID As String
        Dim dCmd As New OleDb.OleDbCommand("", ConAG)
        Try
            ls_query = Trim(cmbQueryName.Text) & ""
            ' Finds the Qry row that matches both the selected query and the selected report name,
            ' escaping quotes as fp_QueryChange does.
            Dim drRow() As DataRow = dSet.Tables("Qry").Select("QueryName='" & ls_query.Replace("'", "''") & "' AND QueryReportName='" & CStr(lstRepName.SelectedItem & "").Replace("'", "''") & "'")

            ' When no row matches, this indexing raises, the catch block reports the error, and no
            ' update is run. The GroupID read next then replaces the QueryID value stored here.
            ls_GroupID = drRow(0).Item("QueryID") & ""
            If drRow.Length > 0 Then
                ls_GroupID = drRow(0).Item("GroupID") & ""
            End If

            ' OleDb placeholders bind by position. The path parameter is added first, matching the
            ' first "?", and the report name second, matching the "?" appended below.
            ls_SqlCmdText = "UPDATE Report SET Report.QueryReportpath = ? WHERE (GroupID=" & ls_GroupID & ")"
            ' A Nothing path is sent as an empty string.
            dCmd.Parameters.AddWithValue("QueryReportPath", If(fs_QueryReportPath, ""))
            If rep <> "" Then
                ls_SqlCmdText = ls_SqlCmdText & " AND QueryReportName=?"
                dCmd.Parameters.AddWithValue("QueryReportName", rep)
            End If
            dCmd.CommandText = ls_SqlCmdText
            dCmd.ExecuteNonQuery()
            ' Each table is cleared before Fill, so the reload replaces its rows instead of adding
            ' them again.
            If Not IsNothing(dSet.Tables("Autorunstng")) Then dSet.Tables("Autorunstng").Clear()
            fa_Autorunstng.Fill(dSet.Tables("Autorunstng"))
            If Not IsNothing(dSet.Tables("Qry")) Then dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet.Tables("Qry"))

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "frmReports_UpdateLocation", False)
        Finally
            ls_query = Nothing
            ls_GroupID = Nothing
            ls_SqlCmdText = Nothing
            ' The command is disposed in Finally, so it is released even when the update or refill
            ' fails.
            dCmd.Dispose()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

End Class
