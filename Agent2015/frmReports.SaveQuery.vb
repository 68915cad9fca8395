Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tables "Qry" (Report), "Grp" (ReportGroup) and "Autorunstng" (AutoRunSettings), loaded by
    ''' fp_FormLoad.
    ''' </summary>
    Private dSet As DataSet
    Private fa_Autorunstng As OleDbDataAdapter

    ' Filter fields offered for a report, as "{Table.Field}" codes; gf_GetReportFieldEasyName
    ' gives the names shown. Date fields fill filters 1-2, the others 3-6, the groups 7-8.
    Private Shared ReadOnly fs_DateFieldCodes() As String = {"{TimeEntry.TEDate}", "{ExpenseLog.ELDate}", "{Payment.PayDate}", _
        "{Project.ProjectStartDate}", "{Employee.EmpDateHired}", "{TransactionTable.TransactionDate}", "{TransactionTable.InvoiceDate}", _
        "{TimeExpense.TEDate}"}
    Private Shared ReadOnly fs_FieldCodes() As String = {"{Project.ProjectID}", "{Client.ClientID}", "{Employee.EmployeeID}", _
        "{Activity.ActivityID}", "{Expense.ExpID}", "{Budget.BudgetID}", "{Client.ClientZip}", "{Employee.EmpDepartment}", _
        "{Employee.EmpTitle}", "{Project.ProjectStatus}", "{Project.ProjectConType}", "{Project.FSID}", "{Project.ParentProjectID}", _
        "{TimeEntry.EmployeeID}", "{TimeEntry.ProjectID}", "{TimeEntry.ActivityID}", "{TimeEntry.TEBill}", "{TimeEntry.TEBillStatus}", _
        "{TimeEntry.TEOT}", "{TimeEntry.ApprovalStatus}", "{ExpenseLog.EmployeeID}", "{ExpenseLog.ProjectID}", "{ExpenseLog.ExpID}", _
        "{ExpenseLog.ELBillable}", "{ExpenseLog.ELBilled}", "{ExpenseLog.ApprovalStatus}", "{Payment.PayID}", "{Payment.ClientID}", _
        "{Payment.PayMethod}", "{TransactionTable.TransactionInvNum}", "{TransactionTable.ProjectID}", "{TimeExpense.ProjectID}", _
        "{TimeExpense.EmployeeID}", "{TimeExpense.TEBill}", "{TimeExpense.ApprovalStatus}"}
    Private Shared ReadOnly fs_GroupFieldCodes() As String = {"{ProjectGroup.PGID}", "{ClientGroup.CGID}", "{ActivityGroup.AGID}", _
        "{ExpenseGroup.XGID}", "{EmployeeGroup.EGID}", "{VendorGroup.VGID}"}

    ' Frequency names of cmbFreq in the order of their stored codes "1" to "9".
    Private Shared ReadOnly fs_Frequencies() As String = {"Daily", "Weekly", "Bi-Weekly", "Half-Month", "Monthly", "Bi-Monthly", "Quarterly", "Yearly", "Never"}

    ''' <summary>
    ''' Fills the filter field lists with the fields of the chosen report (all of them when the
    ''' report file names no tables) and notes whether the report asks for parameters.
    ''' </summary>
    Private Sub fp_GetFilterListNET_v11()
        Try
            Dim ls_Tables As New List(Of String)
            fParametrizedReport = False
            Dim ls_File As String = gs_ReportDir & fs_ReportWanted
            If fs_ReportWanted & "" <> "" AndAlso File.Exists(ls_File) Then
                Dim lrpt As New ReportDocument
                lrpt.Load(ls_File)
                For li As Integer = 0 To lrpt.Database.Tables.Count - 1
                    ls_Tables.Add(lrpt.Database.Tables(li).Name.ToUpper)
                Next
                fp_CheckParametrizedReport(lrpt)
                lrpt.Close()
            End If

            lArrayFields = ff_FilterFields(fs_DateFieldCodes, ls_Tables)
            lArrayFields2 = ff_FilterFields(fs_FieldCodes, ls_Tables)

            Dim ldt_Groups As New DataTable
            ldt_Groups.Columns.Add("Field")
            ldt_Groups.Columns.Add("FieldName")
            ldt_Groups.Rows.Add("", "")
            For Each ls_Code As String In fs_GroupFieldCodes
                ldt_Groups.Rows.Add(gf_GetReportFieldEasyName(ls_Code, "") & "", ls_Code)
            Next

            fp_FillFilterByCombos()
            cmbField7.DataSource = ldt_Groups
            cmbField7.DisplayMember = "Field"
            cmbField7.ValueMember = "Field"
            cmbField8.DataSource = ldt_Groups.Copy
            cmbField8.DisplayMember = "Field"
            cmbField8.ValueMember = "Field"
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_GetFilterListNET_v11", False)
        End Try
    End Sub

    ''' <summary>
    ''' The easy names of the codes whose table the report uses, in order, without repeats. An
    ''' empty table list lets every code in.
    ''' </summary>
    Private Shared Function ff_FilterFields(ByVal pCodes() As String, ByVal pTables As List(Of String)) As String()
        Dim ls_Names As New List(Of String)
        For Each ls_Code As String In pCodes
            Dim ls_Table As String = ls_Code.Substring(1, ls_Code.IndexOf(".") - 1).ToUpper
            If pTables.Count = 0 OrElse pTables.Contains(ls_Table) Then
                Dim ls_Name As String = gf_GetReportFieldEasyName(ls_Code, "") & ""
                If Not ls_Names.Contains(ls_Name) Then ls_Names.Add(ls_Name)
            End If
        Next
        Return ls_Names.ToArray
    End Function

    ''' <summary>
    ''' Saves the screen for report pRepToSave (or the chosen report) of the group in
    ''' cmbQueryName: its Report row (filters, query text, auto run, inactive flag; the database
    ''' settings only for a new row, Database Options' Apply changes them), the group's
    ''' AutoRunSettings row, and for a parameter report its parameter values in AGSTable. A group
    ''' that does not exist yet is created.
    ''' </summary>
    Private Sub fp_SaveQuery(ByVal pRepToSave As String)
        Dim ls_Group As String = cmbQueryName.Text.Trim
        Dim ls_Report As String = If(pRepToSave & "" <> "", pRepToSave, fs_ReportWanted & "")
        If ls_Group = "" Or ls_Report = "" Then
            MessageBox.Show("Select a report group and a report before saving.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim li_GroupID As Integer = ff_GetGroupID(ls_Group, True)

            dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet, "Qry")
            Dim lrow As DataRow
            Dim lrows() As DataRow = dSet.Tables("Qry").Select("GroupID=" & li_GroupID & " AND QueryReportName='" & ls_Report.Replace("'", "''") & "'")
            If lrows.Length > 0 Then
                lrow = lrows(0)
                fp_FillReportRow(lrow, ls_Group, li_GroupID, ls_Report, False)
            Else
                lrow = dSet.Tables("Qry").NewRow
                fp_FillReportRow(lrow, ls_Group, li_GroupID, ls_Report, True)
                dSet.Tables("Qry").Rows.Add(lrow)
            End If
            OleDbDataAdapter1.Update(dSet.Tables("Qry"))

            Dim lsched() As DataRow = dSet.Tables("Autorunstng").Select("QueryID=" & li_GroupID)
            If lsched.Length > 0 Then
                fp_FillScheduleRow(lsched(0), li_GroupID)
            Else
                Dim lnew As DataRow = dSet.Tables("Autorunstng").NewRow
                fp_FillScheduleRow(lnew, li_GroupID)
                dSet.Tables("Autorunstng").Rows.Add(lnew)
            End If
            fa_Autorunstng.Update(dSet.Tables("Autorunstng"))

            dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet, "Qry")
            dSet.Tables("Autorunstng").Clear()
            fa_Autorunstng.Fill(dSet, "Autorunstng")

            If fParametrizedReport Then
                lrows = dSet.Tables("Qry").Select("GroupID=" & li_GroupID & " AND QueryReportName='" & ls_Report.Replace("'", "''") & "'")
                If lrows.Length > 0 Then fp_GenerateCrystalParameterPrompt(lrows(0)("QueryID") & "", False, False)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_SaveQuery", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' True when the screen differs from what is saved for the chosen report of the chosen group
    ''' (its Report row and the group's schedule). False when nothing saved is on screen.
    ''' </summary>
    Private Function fp_DetectChanges() As Boolean
        Try
            If dSet Is Nothing OrElse dSet.Tables("Qry") Is Nothing Then Return False
            Dim ls_Group As String = cmbQueryName.Text.Trim
            Dim ls_Report As String = fs_ReportWanted & ""
            If ls_Group = "" Or ls_Report = "" Then Return False
            Dim lrows() As DataRow = dSet.Tables("Qry").Select("QueryName='" & ls_Group.Replace("'", "''") & "' AND QueryReportName='" & ls_Report.Replace("'", "''") & "'")
            If lrows.Length = 0 Then Return False
            Dim li_GroupID As Integer = CInt(lrows(0)("GroupID"))

            Dim lscreen As DataRow = dSet.Tables("Qry").Clone.NewRow
            fp_FillReportRow(lscreen, ls_Group, li_GroupID, ls_Report, False)
            For Each ls_Column As String In ff_ScreenColumns()
                If Not ff_SameValue(lrows(0)(ls_Column), lscreen(ls_Column)) And Not ff_Unused(lrows(0), lscreen, ls_Column) Then Return True
            Next

            Dim lsched() As DataRow = dSet.Tables("Autorunstng").Select("QueryID=" & li_GroupID)
            If lsched.Length = 0 Then Return cmbFreq.Text.Trim <> "" Or chkQueryAutomate.Checked
            Dim lscreenSched As DataRow = dSet.Tables("Autorunstng").Clone.NewRow
            fp_FillScheduleRow(lscreenSched, li_GroupID)
            For Each ls_Column As String In New String() {"Frequency", "ActionPreview", "ActionPrint", "ActionEmail", "ActionEmpGps", _
                    "ActionClientGps", "ActionEmailEmplTitle", "Emailto", "EmailEmpGps", "EmailClientGps", "EmailEmplTitles"}
                If Not ff_SameValue(lsched(0)(ls_Column), lscreenSched(ls_Column)) Then Return True
            Next
            ' Columns a saved row may leave empty, which the screen then shows with a default.
            For Each ls_Column As String In New String() {"StartDate", "EndDate", "PrinterName", "Emailbody"}
                If lsched(0)(ls_Column) IsNot DBNull.Value AndAlso Not ff_SameValue(lsched(0)(ls_Column), lscreenSched(ls_Column)) Then Return True
            Next
            If lsched(0)("ProcessOn") IsNot DBNull.Value AndAlso _
               ff_NextRunFromLastRun(cmbFreq.Text, CDate(lsched(0)("ProcessOn")).Date) <> CDate(cmbProcessOn.Value).Date Then Return True
            Return False
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_DetectChanges", False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A column that says nothing on either side: a filter's settings while the filter is off on
    ''' both, the append flag while both query strings are empty (a report just added to a group
    ''' keeps the screen's defaults there).
    ''' </summary>
    Private Shared Function ff_Unused(ByVal pSaved As DataRow, ByVal pScreen As DataRow, ByVal pColumn As String) As Boolean
        If pColumn = "QueryAppend" Then Return (pSaved("QueryString") & "").Trim = "" And (pScreen("QueryString") & "").Trim = ""
        If Not pColumn Like "Q#*" Or pColumn Like "Q#On" Then Return False
        Dim ls_On As String = pColumn.Substring(0, 2) & "On"
        Return ff_SameValue(pSaved(ls_On), "False") And ff_SameValue(pScreen(ls_On), "False")
    End Function

    ''' <summary>
    ''' Report columns taken from the screen on every save.
    ''' </summary>
    Private Shared Function ff_ScreenColumns() As String()
        Dim ls_Columns As New List(Of String)({"QueryString", "QueryAppend", "QueryAutomate", "QSAnd", "QSon", "IsInactive", _
            "Q1RangeType", "Q2RangeType"})
        For li As Integer = 1 To 8
            ls_Columns.AddRange(New String() {"Q" & li & "On", "Q" & li & "And", "Q" & li & "Field", "Q" & li & "From", "Q" & li & "To"})
        Next
        Return ls_Columns.ToArray
    End Function

    ''' <summary>
    ''' Two stored values are the same when both are empty (an empty saved yes/no counts as no),
    ''' both are the same date, or they are equal as text (yes/no values as True/False).
    ''' </summary>
    Private Shared Function ff_SameValue(ByVal pSaved As Object, ByVal pScreen As Object) As Boolean
        Dim ls_Saved As String = If(pSaved Is DBNull.Value Or pSaved Is Nothing, "", CStr(pSaved)).Trim
        Dim ls_Screen As String = If(pScreen Is DBNull.Value Or pScreen Is Nothing, "", CStr(pScreen)).Trim
        If ls_Saved = ls_Screen Then Return True
        If ls_Saved = "" And (ls_Screen = "False" Or ls_Screen = "0") Then Return True
        If IsDate(ls_Saved) And IsDate(ls_Screen) And Not IsNumeric(ls_Saved) Then Return CDate(ls_Saved).Date = CDate(ls_Screen).Date
        If (ls_Saved = "-1" Or ls_Saved = "0") And (ls_Screen = "True" Or ls_Screen = "False") Then Return CBool(ls_Saved) = CBool(ls_Screen)
        If (ls_Screen = "-1" Or ls_Screen = "0") And (ls_Saved = "True" Or ls_Saved = "False") Then Return CBool(ls_Saved) = CBool(ls_Screen)
        Return False
    End Function

    ''' <summary>
    ''' Writes the screen into a Report row. Dates are stored month/day/year, filters 3-8 of a
    ''' billing database as "BRINOMEX_RANGE^from" or "BRINOMEX_DISCRETE^a.|b" (fp_RetrieveQuery
    ''' reads both back). A new row also takes the database chosen under Database Options.
    ''' </summary>
    Private Sub fp_FillReportRow(ByVal pRow As DataRow, ByVal pGroup As String, ByVal pGroupID As Integer, ByVal pReport As String, ByVal pNew As Boolean)
        Dim lb_Tagged As Boolean = rbUseBQAccessDB.Checked Or rbUseBQSQLDB.Checked
        Dim lchk() As CheckBox = {chk1, chk2, chk3, chk4, chk5, chk6, chk7, chk8}
        Dim lopt() As RadioButton = {opt1a, opt2a, opt3a, opt4a, opt5a, opt6a, opt7a, opt8a}
        Dim lfield() As Infragistics.Win.UltraWinGrid.UltraCombo = {cmbField1, cmbField2, cmbField3, cmbField4, cmbField5, cmbField6, cmbField7, cmbField8}
        Dim lfrom() As Infragistics.Win.UltraWinGrid.UltraCombo = {Nothing, Nothing, cmbFrom3, cmbFrom4, cmbFrom5, cmbFrom6, cmbFrom7, cmbFrom8}
        Dim lto() As Infragistics.Win.UltraWinGrid.UltraCombo = {Nothing, Nothing, cmbTo3, cmbTo4, cmbTo5, cmbTo6, cmbTo7, cmbTo8}
        Dim ldiscrete() As RadioButton = {Nothing, Nothing, optDiscrete1, optDiscrete2, optDiscrete3, optDiscrete4, optDiscrete5, optDiscrete6}

        pRow("GroupID") = pGroupID
        pRow("QueryName") = pGroup
        pRow("QueryReportName") = pReport
        pRow("QueryString") = txtQuery.Text
        pRow("QueryAppend") = chkAppend.Checked
        pRow("QueryAutomate") = chkQueryAutomate.Checked
        pRow("QSAnd") = optQSa.Checked
        pRow("QSon") = optQSo.Checked
        pRow("IsInactive") = If(chkInactive.Checked, -1, 0)
        For li As Integer = 0 To 7
            Dim ls_Q As String = "Q" & (li + 1)
            pRow(ls_Q & "On") = lchk(li).Checked
            pRow(ls_Q & "And") = lopt(li).Checked
            pRow(ls_Q & "Field") = lfield(li).Text.Trim
            If li < 2 Then
                Dim ldate_From As DateTimePicker = If(li = 0, dateFrom1, dateFrom2)
                Dim ldate_To As DateTimePicker = If(li = 0, dateTo1, dateTo2)
                Dim lcmb_Period As ComboBox = If(li = 0, cmbDate1, cmbDate2)
                pRow(ls_Q & "From") = ff_USDate(ldate_From.Value)
                pRow(ls_Q & "To") = ff_USDate(ldate_To.Value)
                pRow(ls_Q & "RangeType") = If(lcmb_Period.Text.Trim = "", "Select...", lcmb_Period.Text.Trim)
                pRow(ls_Q & "RangeOn") = CStr(lcmb_Period.Text.Trim <> "" And lcmb_Period.Text.Trim <> "Select...")
            Else
                Dim ls_Discrete As String = ""
                If ldiscrete(li).Checked And ds_Filters IsNot Nothing Then ls_Discrete = fp_MakeDiscreteFilterString(CStr(li - 1)) & ""
                If Not lb_Tagged Then
                    pRow(ls_Q & "From") = lfrom(li).Text.Trim
                ElseIf ls_Discrete <> "" Then
                    pRow(ls_Q & "From") = "BRINOMEX_DISCRETE^" & ls_Discrete
                ElseIf lfrom(li).Text.Trim <> "" Then
                    pRow(ls_Q & "From") = "BRINOMEX_RANGE^" & lfrom(li).Text.Trim
                Else
                    pRow(ls_Q & "From") = ""
                End If
                pRow(ls_Q & "To") = If(ls_Discrete = "", lto(li).Text.Trim, "")
            End If
        Next
        pRow("Q7FieldWanted") = cmbField7.Value & ""
        pRow("Q8FieldWanted") = cmbField8.Value & ""

        If pNew Then
            If pRow.Table.Columns.Contains("IsLegacy") Then pRow("IsLegacy") = 0
            pRow("QueryReportpath") = gs_ReportDir
            If rbUseAccessDB.Checked Or rbUseBQAccessDB.Checked Then
                pRow("IsBQDB") = If(rbUseAccessDB.Checked, 0, 1)
                pRow("DBName") = txtDBName.Text.Trim
                pRow("DBPwd") = DoEncrypt(txtPwd.Text.Trim)
                pRow("DBSQLServerName") = ""
                pRow("DBSQLUserID") = ""
                pRow("UsesWinAuth") = "0"
            Else
                pRow("IsBQDB") = If(rbUseBQSQLDB.Checked, 2, 3)
                pRow("DBName") = cmbSQLDB.Text.Trim
                pRow("DBPwd") = DoEncrypt(txtSQLUserPwd.Text.Trim)
                pRow("DBSQLServerName") = txtDBSQLServerName.Text.Trim
                pRow("DBSQLUserID") = txtSQLUserID.Text.Trim
                pRow("UsesWinAuth") = If(chkUseWinAuth.Checked, "1", "0")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the scheduling tab into the group's AutoRunSettings row. cmbProcessOn shows the next
    ''' run; the row keeps the last run, one period earlier (fp_RetrieveQuery adds it back).
    ''' </summary>
    Private Sub fp_FillScheduleRow(ByVal pRow As DataRow, ByVal pGroupID As Integer)
        pRow("QueryID") = pGroupID
        pRow("Frequency") = ff_FrequencyCode(cmbFreq.Text)
        pRow("ProcessOn") = ff_LastRunFromNextRun(cmbFreq.Text, CDate(cmbProcessOn.Value).Date)
        pRow("StartDate") = cmbStartby.Value.Date
        pRow("EndDate") = cmbEndby.Value.Date
        pRow("ActionPreview") = If(chkPreview.Checked, -1, 0)
        pRow("ActionPrint") = If(chkprint.Checked, -1, 0)
        pRow("ActionEmail") = If(chkEmail.Checked, -1, 0)
        pRow("ActionEmpGps") = If(chkEmpGps.Checked, -1, 0)
        pRow("ActionClientGps") = If(chkClientGps.Checked, -1, 0)
        pRow("ActionEmailEmplTitle") = If(chktitle.Checked, -1, 0)
        pRow("Emailto") = txtEmailAddresses.Text.Trim
        pRow("EmailEmpGps") = txtEmailEmpGps.Text.Trim
        pRow("EmailClientGps") = txtEmailClientGps.Text.Trim
        pRow("EmailEmplTitles") = txtEmailTitles.Text.Trim
        pRow("PrinterName") = txtPrinter.Text.Trim
        pRow("Emailbody") = txtEmailbody.Text
    End Sub

    ''' <summary>
    ''' The stored code "1" (Daily) to "9" (Never) of a frequency name; "9" for a blank or unknown name.
    ''' </summary>
    Private Shared Function ff_FrequencyCode(ByVal pFrequency As String) As String
        For li As Integer = 0 To fs_Frequencies.Length - 1
            If String.Compare(fs_Frequencies(li), pFrequency.Trim, True) = 0 Then Return CStr(li + 1)
        Next
        Return "9"
    End Function

    ''' <summary>
    ''' The last-run date that makes a report of this frequency due on pNextRun: one period back
    ''' (Daily 1 day, Weekly 7, Bi-Weekly 14, Half-Month 15, Monthly 1 month ... Yearly 12 months).
    ''' Never keeps the date.
    ''' </summary>
    Private Shared Function ff_LastRunFromNextRun(ByVal pFrequency As String, ByVal pNextRun As Date) As Date
        Select Case pFrequency.Trim.ToUpper
            Case "DAILY" : Return pNextRun.AddDays(-1)
            Case "WEEKLY" : Return pNextRun.AddDays(-7)
            Case "BI-WEEKLY" : Return pNextRun.AddDays(-14)
            Case "HALF-MONTH" : Return pNextRun.AddDays(-15)
            Case "MONTHLY" : Return pNextRun.AddMonths(-1)
            Case "BI-MONTHLY" : Return pNextRun.AddMonths(-2)
            Case "QUARTERLY" : Return pNextRun.AddMonths(-3)
            Case "YEARLY" : Return pNextRun.AddMonths(-12)
            Case Else : Return pNextRun
        End Select
    End Function

    ''' <summary>
    ''' The next run fp_RetrieveQuery shows for a last run: one period later; a blank frequency
    ''' shows a year earlier.
    ''' </summary>
    Private Shared Function ff_NextRunFromLastRun(ByVal pFrequency As String, ByVal pLastRun As Date) As Date
        Select Case pFrequency.Trim.ToUpper
            Case "DAILY" : Return pLastRun.AddDays(1)
            Case "WEEKLY" : Return pLastRun.AddDays(7)
            Case "BI-WEEKLY" : Return pLastRun.AddDays(14)
            Case "HALF-MONTH" : Return pLastRun.AddDays(15)
            Case "MONTHLY" : Return pLastRun.AddMonths(1)
            Case "BI-MONTHLY" : Return pLastRun.AddMonths(2)
            Case "QUARTERLY" : Return pLastRun.AddMonths(3)
            Case "YEARLY" : Return pLastRun.AddMonths(12)
            Case "" : Return pLastRun.AddDays(-365)
            Case Else : Return pLastRun
        End Select
    End Function

    ''' <summary>
    ''' month/day/year with "/" whatever the culture, the form fp_RetrieveQuery splits.
    ''' </summary>
    Private Shared Function ff_USDate(ByVal pDate As Date) As String
        Return pDate.Month & "/" & pDate.Day & "/" & pDate.Year
    End Function

    ''' <summary>
    ''' The GroupID of a report group; with pCreate a missing group is added and "Grp" reloaded.
    ''' 0 when it is missing and not created.
    ''' </summary>
    Private Function ff_GetGroupID(ByVal pGroup As String, ByVal pCreate As Boolean) As Integer
        If ConAG.State <> ConnectionState.Open Then ConAG.Open()
        Dim lcmd As New OleDbCommand("SELECT GroupID FROM ReportGroup WHERE GroupName=?;", ConAG)
        lcmd.Parameters.AddWithValue("?", pGroup)
        Dim lo_ID As Object = lcmd.ExecuteScalar()
        If (lo_ID Is Nothing Or lo_ID Is DBNull.Value) And pCreate Then
            Dim lins As New OleDbCommand("INSERT INTO ReportGroup (GroupName) VALUES (?);", ConAG)
            lins.Parameters.AddWithValue("?", pGroup)
            lins.ExecuteNonQuery()
            lo_ID = lcmd.ExecuteScalar()
            dSet.Tables("Grp").Clear()
            daQryName.Fill(dSet, "Grp")
        End If
        If lo_ID Is Nothing Or lo_ID Is DBNull.Value Then Return 0
        Return CInt(lo_ID)
    End Function

    ''' <summary>
    ''' OK of the name panel. "New" starts group pGroup with the chosen report; "Save As" copies the
    ''' chosen group's reports into the new group pGroup and saves the screen there. False (with a
    ''' message) for a blank or taken name.
    ''' </summary>
    Friend Function fp_SaveGroupAs(ByVal pGroup As String, ByVal pStatus As String) As Boolean
        pGroup = pGroup.Trim
        If pGroup = "" Then
            MessageBox.Show("Report group name cannot be left blank.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If ff_GetGroupID(pGroup, False) <> 0 Then
            MessageBox.Show("A report group named " & pGroup & " already exists." & vbNewLine & "Please enter another name.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If fs_ReportWanted & "" = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Try
            Dim ls_OldGroup As String = cmbQueryName.Text.Trim
            Dim li_GroupID As Integer = ff_GetGroupID(pGroup, True)
            If pStatus = "Save As" And ls_OldGroup <> "" Then
                dSet.Tables("Qry").Clear()
                OleDbDataAdapter1.Fill(dSet, "Qry")
                For Each lold As DataRow In dSet.Tables("Qry").Select("QueryName='" & ls_OldGroup.Replace("'", "''") & "' AND QueryReportName<>'" & fs_ReportWanted.Replace("'", "''") & "'")
                    Dim lnew As DataRow = dSet.Tables("Qry").NewRow
                    For Each lcol As DataColumn In dSet.Tables("Qry").Columns
                        If lcol.ColumnName.ToUpper <> "QUERYID" Then lnew(lcol.ColumnName) = lold(lcol.ColumnName)
                    Next
                    lnew("GroupID") = li_GroupID
                    lnew("QueryName") = pGroup
                    dSet.Tables("Qry").Rows.Add(lnew)
                Next
                OleDbDataAdapter1.Update(dSet.Tables("Qry"))
            End If
            cmbQueryName.Text = pGroup
            fp_SaveQuery(fs_ReportWanted)
            fp_SelectGroup(pGroup)
            Return True
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_SaveGroupAs", True)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds the chosen report file to group pGroup with no filters, the database of the group's
    ''' other reports and the group's schedule, then shows it.
    ''' </summary>
    Friend Sub fp_AddReportToGroup(ByVal pGroup As String)
        Try
            Dim li_GroupID As Integer = ff_GetGroupID(pGroup, False)
            If li_GroupID = 0 Or fs_ReportWanted & "" = "" Then Exit Sub
            dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet, "Qry")
            Dim lsame() As DataRow = dSet.Tables("Qry").Select("GroupID=" & li_GroupID)
            Dim lnew As DataRow = dSet.Tables("Qry").NewRow
            If lsame.Length > 0 Then
                For Each ls_Column As String In New String() {"DBName", "IsBQDB", "DBPwd", "DBSQLServerName", "DBSQLUserID", "UsesWinAuth", "QueryAutomate"}
                    lnew(ls_Column) = lsame(0)(ls_Column)
                Next
            Else
                lnew("IsBQDB") = If(UCase(gs_DataProvider) = "SQL", 2, 1)
                lnew("QueryAutomate") = False
            End If
            lnew("GroupID") = li_GroupID
            lnew("QueryName") = pGroup
            lnew("QueryReportName") = fs_ReportWanted
            lnew("QueryReportpath") = gs_ReportDir
            lnew("QueryString") = ""
            lnew("QueryAppend") = False
            lnew("QSAnd") = False
            lnew("QSon") = True
            lnew("IsInactive") = 0
            If lnew.Table.Columns.Contains("IsLegacy") Then lnew("IsLegacy") = 0
            lnew("Q1RangeType") = "Select..."
            lnew("Q2RangeType") = "Select..."
            For li As Integer = 1 To 8
                lnew("Q" & li & "On") = False
                lnew("Q" & li & "And") = True
            Next
            dSet.Tables("Qry").Rows.Add(lnew)
            OleDbDataAdapter1.Update(dSet.Tables("Qry"))
            dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet, "Qry")
            Dim ls_Report As String = fs_ReportWanted
            lstRepName.Items.Add(ls_Report)
            lstRepName.SelectedItem = ls_Report
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_AddReportToGroup", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows group pGroup in cmbQueryName and lists its reports.
    ''' </summary>
    Private Sub fp_SelectGroup(ByVal pGroup As String)
        dSet.Tables("Grp").Clear()
        daQryName.Fill(dSet, "Grp")
        For Each lrow As Infragistics.Win.UltraWinGrid.UltraGridRow In cmbQueryName.Rows
            If lrow.Cells("GroupName").Text = pGroup Then cmbQueryName.SelectedRow = lrow
        Next
        cmbQueryName.Text = pGroup
        cmbQueryName.Enabled = True
        fp_QueryChange()
    End Sub

End Class
