Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports System.Data.OleDb
Imports BQSecurityClass
Imports ADODB
Imports Infragistics.Win
Imports System.IO
Imports Agent2015.clsLateFeesCalculator
Imports Agent2015.clsLateFeeParams

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the selection clause for one filter row, FilterNum 1 to 6, of the report screen. Rows
    ''' 1 and 2 give date ranges and rows 3 to 6 give value ranges. The result is empty when the row
    ''' is incomplete or when ff_CheckFilterCrystalNET turns the field down. When firstfilled is
    ''' True, the clause is prefixed with " AND " or " OR " according to the row's "a" option.
    ''' </summary>
    Private Function ff_CheckFilterStringNET(ByRef FilterNum As Short, ByRef firstfilled As Short, ByRef ReportFile As String) As String

        '-----------------------------------------------------------
        ' Purpose: Checks filters on the report screen, assigning
        '          values to the variables and returning a string
        '          to be passed to the select clause of the report
        ' Inputs:  Filter Number
        ' Outputs: Variables, String, Status
        '*********************************************************

        Dim SearchFile As String
        Dim SearchFld As String
        Dim TypeIsString As Short
        Dim TypeIsInteger As Short
        Dim SearchType As Short
        Dim SearchFrom As String
        Dim SearchTo As String
        Dim Temp As String
        Dim Temp2 As String
        Dim UseSQLServer As Short
        Dim Status As String
        Dim LRep_Temp As String
        Dim LRep_Typ As String
        Dim fldYear As String
        Dim fldMonth As String
        Dim fldDay As String
        Dim ThruYear As String
        Dim ThruMonth As String
        Dim ThruDay As String
        Dim lDate As Date

        ' Stays empty for any FilterNum outside 1 to 6, and for rows 2 to 6 whose field, start or
        ' end is blank, because those paths fall through to PassBack.
        ff_CheckFilterStringNET = ""

        ' All date ranges were including all dates wherever a report field list did not contain a date field
        ' Task #20190122132916 - Modified code to add missing date fields and sorted the list

        Dim lReportDateFields() As String = New String(66) {}
        lReportDateFields(0) = "Payment Method"
        lReportDateFields(1) = gs_ActivityCode_CusLabels(0) & " Billable"
        lReportDateFields(2) = gs_ExpenseLog_CusLabels(0) & " Billable"
        lReportDateFields(3) = gs_ExpenseLog_CusLabels(0) & " Billed" '' Expense Billed
        lReportDateFields(4) = gs_TimeEntry_CusLabels(0) & " Bill Status" '' Time Bill Status
        lReportDateFields(5) = gs_TimeEntry_CusLabels(0) & " Extra Work" '' Time Extra
        lReportDateFields(6) = gs_TimeEntry_CusLabels(0) & " Bill" '' Time Billed
        lReportDateFields(7) = gs_TimeEntry_CusLabels(0) & " OT"
        lReportDateFields(8) = gs_TimeEntry_CusLabels(0) & " Approved" '' Time Approved 
        lReportDateFields(9) = "Time Expense Overtime" '' Time OT
        lReportDateFields(10) = "Time Expense Billable"
        lReportDateFields(11) = "Time Expense is Vendor"
        lReportDateFields(12) = "Time Expense Extra"
        lReportDateFields(13) = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(1) '' Time Flag 1 (user defined)
        lReportDateFields(14) = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(2) '' Time Flag 2 (user defined)
        lReportDateFields(15) = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(3) '' Time Flag 3 (user defined)
        lReportDateFields(16) = "Time Expense Memo Exists"
        lReportDateFields(17) = "Time Expense Reimbursable"
        lReportDateFields(18) = gs_ExpenseCode_CusLabels(0) & " Paid to Employee"
        lReportDateFields(19) = gs_ExpenseCode_CusLabels(0) & " is Product"
        lReportDateFields(20) = "Time Expense Approved"
        lReportDateFields(21) = "Time Expense Billable"
        lReportDateFields(22) = "Time Expense Bill Status"
        lReportDateFields(23) = "Time Expense Approved"
        lReportDateFields(24) = "Time Expense Overtime"
        lReportDateFields(25) = "Time Expense is Vendor"
        lReportDateFields(26) = "Time Expense Extra"
        lReportDateFields(27) = "Time Expense Flag 1"
        lReportDateFields(28) = "Time Expense Flag 2"
        lReportDateFields(29) = gs_TimeEntry_CusLabels(0) & " Approval Status"
        lReportDateFields(30) = gs_ExpenseLog_CusLabels(0) & " Approval Status"
        lReportDateFields(31) = "Invoice Approval Status"
        lReportDateFields(32) = gs_Vendor_CusLabels(0) & " Bill Approval Status"
        lReportDateFields(33) = "Time Expense Flag 3"
        lReportDateFields(34) = "Time Expense Approval Status"
        lReportDateFields(35) = "Time Expense Memo Exists"
        lReportDateFields(36) = "Time Expense Reimbursable"
        lReportDateFields(37) = gs_ExpenseCode_CusLabels(0) & " Paid to Employee"
        lReportDateFields(38) = gs_ExpenseCode_CusLabels(0) & " is Product"
        lReportDateFields(39) = gs_ActivityCode_CusLabels(0) & " Is Inactive"
        lReportDateFields(40) = gs_ExpenseCode_CusLabels(0) & " Billable"
        lReportDateFields(41) = gs_ExpenseCode_CusLabels(0) & " Is Inactive"
        lReportDateFields(42) = "Time Expense Item"
        lReportDateFields(43) = gs_ExpenseLog_CusLabels(0) & " Approved"
        lReportDateFields(44) = "Payment Retainer"
        lReportDateFields(45) = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(1) '' Expense Flag 1 (user defined)
        lReportDateFields(46) = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(2) '' Expense Flag 2 (user defined)
        lReportDateFields(47) = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(3) '' Expense Flag 3 (user defined)        
        lReportDateFields(48) = "Journal Type"
        lReportDateFields(49) = "Account Type"
        lReportDateFields(50) = "Account Is Inactive"
        lReportDateFields(51) = gs_Vendor_CusLabels(0) & " Records"
        lReportDateFields(52) = "Late Fee Invoices"
        lReportDateFields(53) = "ToDo Entry Type"
        lReportDateFields(54) = "Priority"
        lReportDateFields(55) = "Work Flow Entry Type"
        lReportDateFields(56) = "Work Flow Action"
        lReportDateFields(57) = "Transaction Type"
        lReportDateFields(58) = "Payee Type"
        lReportDateFields(59) = "To Print"
        lReportDateFields(60) = "Depositor Type"
        lReportDateFields(61) = "PTO Approval Status"
        lReportDateFields(62) = "Allocation Priority"
        lReportDateFields(63) = gs_ExpenseCode_CusLabels(0) & " Reimbursable"
        lReportDateFields(64) = "Time Expense Type"
        lReportDateFields(65) = gs_ExpenseCode_CusLabels(0) & " Type"
        lReportDateFields(66) = gs_ExpenseLog_CusLabels(0) & " Type"

        ' BinarySearch below needs the array sorted with the same default comparer. Only the sign
        ' of its result is used, so a caption that appears more than once is still found.
        System.Array.Sort(lReportDateFields)

        ' Each case reads one row's field combo, its range controls and its AND option. Rows 1 and
        ' 2 use date pickers, and rows 3 to 6 use from and to combos.
        Select Case FilterNum
            Case 1
                SearchFld = Trim(cmbField1.Text) & ""
                SearchFrom = dateFrom1.Value
                SearchTo = dateTo1.Value
                ' Under Option Strict Off the Boolean is stored in a Short, so checked becomes -1
                ' and unchecked 0. The Select Case True/False blocks further down match those
                ' values.
                SearchType = opt1a.Checked
                GoTo DateSearch
            Case 2
                SearchFld = Trim(cmbField2.Text) & ""
                SearchFrom = dateFrom2.Value
                SearchTo = dateTo2.Value
                SearchType = opt2a.Checked
                ' A row missing its field, start or end skips both builders and returns an empty
                ' clause.
                If SearchFld <> "" And SearchFrom <> "" And SearchTo <> "" Then
                    GoTo DateSearch
                End If
            Case 3
                SearchFld = Trim(cmbField3.Text) & ""

                ' Task #20190122132916 - If the report field is not in the list of date fields use the text of the combo
                If System.Array.BinarySearch(lReportDateFields, SearchFld) < 0 Then
                    SearchFrom = Trim(cmbFrom3.Text) & ""
                    SearchTo = Trim(cmbTo3.Text) & ""
                Else
                    SearchFrom = Trim(cmbFrom3.Value) & ""
                    SearchTo = Trim(cmbTo3.Value) & ""
                End If

                SearchType = opt3a.Checked
                If SearchFld <> "" And SearchFrom <> "" And SearchTo <> "" Then
                    GoTo NumandStringSearch
                End If
            Case 4
                SearchFld = Trim(cmbField4.Text) & ""

                ' Task #20190122132916 - If the report field is not in the list of date fields use the text of the combo
                If System.Array.BinarySearch(lReportDateFields, SearchFld) < 0 Then
                    SearchFrom = Trim(cmbFrom4.Text) & ""
                    SearchTo = Trim(cmbTo4.Text) & ""
                Else
                    SearchFrom = Trim(cmbFrom4.Value) & ""
                    SearchTo = Trim(cmbTo4.Value) & ""
                End If

                SearchType = opt4a.Checked
                If SearchFld <> "" And SearchFrom <> "" And SearchTo <> "" Then
                    GoTo NumandStringSearch
                End If
            Case 5
                SearchFld = Trim(cmbField5.Text) & ""

                ' Task #20190122132916 - If the report field is not in the list of date fields use the text of the combo
                If System.Array.BinarySearch(lReportDateFields, SearchFld) < 0 Then
                    SearchFrom = Trim(cmbFrom5.Text) & ""
                    SearchTo = Trim(cmbTo5.Text) & ""
                Else
                    SearchFrom = Trim(cmbFrom5.Value) & ""
                    SearchTo = Trim(cmbTo5.Value) & ""
                End If

                SearchType = opt5a.Checked
                If SearchFld <> "" And SearchFrom <> "" And SearchTo <> "" Then
                    GoTo NumandStringSearch
                End If
            Case 6
                SearchFld = Trim(cmbField6.Text) & ""

                ' Task #20190122132916 - If the report field is not in the list of date fields use the text of the combo
                If System.Array.BinarySearch(lReportDateFields, SearchFld) < 0 Then
                    SearchFrom = Trim(cmbFrom6.Text) & ""
                    SearchTo = Trim(cmbTo6.Text) & ""
                Else
                    SearchFrom = Trim(cmbFrom6.Value) & ""
                    SearchTo = Trim(cmbTo6.Value) & ""
                End If

                SearchType = opt6a.Checked
                If SearchFld <> "" And SearchFrom <> "" And SearchTo <> "" Then
                    GoTo NumandStringSearch
                End If
        End Select


        ' Reached only when no case jumped to a builder, and it returns the empty result.
        GoTo PassBack
DateSearch:

        ' Task #20190119123437 - Added argument to function for Query Builder. Otherwise, argument is ignored.
        Temp = SearchFld

        ' Its return value, held in Status, is the field reference written on both sides of the
        ' range.
        Temp2 = ""
        ' Task #20190119123437 - Added argument to function for Query Builder. Otherwise, argument is ignored.
        Status = gf_GetReportFieldName(Temp, SearchFile, Temp2, "")

        ' SearchFrom holds the picker value as text, so CDate parses it back with the current
        ' culture. Only year, month and day are kept, which drops any time of day and makes the
        ' range cover whole days.
        lDate = CDate(SearchFrom)
        fldYear = lDate.Year
        lDate = CDate(SearchFrom)
        fldMonth = lDate.Month
        lDate = CDate(SearchFrom)
        fldDay = lDate.Day
        lDate = CDate(SearchTo)
        ThruYear = lDate.Year
        lDate = CDate(SearchTo)
        ThruMonth = lDate.Month
        lDate = CDate(SearchTo)
        ThruDay = lDate.Day

        ' Task #20190210163544 - Corrected code for date ranges set using the Query Builder       

        ff_CheckFilterStringNET = "("
        ' A start of year Y, month M, day D gives "Status >= Date(Y, M, D) ". The end date is
        ' appended the same way with <=, so both ends are inclusive.
        ff_CheckFilterStringNET = ff_CheckFilterStringNET & Status & " >= Date(" & fldYear & ", " & fldMonth & ", " & fldDay & ") "
        ff_CheckFilterStringNET = ff_CheckFilterStringNET & "AND " & Status & " <= Date(" & ThruYear & ", " & ThruMonth & ", " & ThruDay & ")"
        ff_CheckFilterStringNET = ff_CheckFilterStringNET & ")"
        ' ff_CheckFilterCrystalNET judges from the report file, the field reference and the
        ' caption whether the clause may be used. When it answers False, the clause is dropped and
        ' the field is not filtered.
        UseSQLServer = ff_CheckFilterCrystalNET(ReportFile, Status, SearchFld)
        If UseSQLServer = True Then
            ' The connector is added only when the caller passes firstfilled as True, so a first
            ' clause can be returned with no leading AND or OR. For example, a row with its AND
            ' option checked returns " AND (…)".
            If firstfilled = True And ff_CheckFilterStringNET <> "" Then
                Select Case SearchType
                    Case True
                        ff_CheckFilterStringNET = " AND " & ff_CheckFilterStringNET
                    Case False
                        ff_CheckFilterStringNET = " OR " & ff_CheckFilterStringNET
                End Select
            End If
        Else
            ff_CheckFilterStringNET = ""
        End If
        GoTo PassBack
' The value-range path is reached from rows 3 to 6. Here gf_GetReportFieldName also receives the
' from and to values.
NumandStringSearch:
        ' Cleared so the type tests below see only what the lookup just reported.
        SearchFile = ""
        ' Task #20190119123437 - Added argument to function for Query Builder. Otherwise, argument is ignored.
        Status = gf_GetReportFieldName(SearchFld, SearchFile, SearchFrom, SearchTo)
        ' A "Boolean" type sets TypeIsString, which leads to the CInt branch. "Integer" leads to
        ' the CLng branch, and any other type is compared as quoted text.
        If SearchFile = "Boolean" Then
            TypeIsString = True
        End If
        If SearchFile = "Integer" Then
            TypeIsInteger = True
        End If
        If TypeIsString = False Then
            If TypeIsInteger = False Then
                ' When both ends are "N", rows whose field is null also pass. The clause then
                ' reads "((ISNULL(F)) OR (F >= 'N' AND F <= 'N'))".
                If SearchFrom = "N" And SearchTo = "N" Then
                    ff_CheckFilterStringNET = "("
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & "(ISNULL(" & Status
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & ")) OR ("
                    ' ff_QuoteLiteral doubles any single quote, so a value such as it's stays one
                    ' literal as 'it''s'.
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & Status & " >= '" & ff_QuoteLiteral(SearchFrom) & "' "
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & "AND " & Status & " <= '" & ff_QuoteLiteral(SearchTo) & "'"
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & "))"
                Else
                    ff_CheckFilterStringNET = "("
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & Status & " >= '" & ff_QuoteLiteral(SearchFrom) & "' "
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & "AND " & Status & " <= '" & ff_QuoteLiteral(SearchTo) & "'"
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & ")"
                End If
            Else
                ' The result is still empty at this point, because it was cleared at entry and
                ' nothing on this path has set it. This test therefore always opens the
                ' parenthesis that the closing line matches.
                If ff_CheckFilterStringNET = "" Then
                    ff_CheckFilterStringNET = ff_CheckFilterStringNET & "("
                End If
                ' CLng throws on non-numeric text. Numeric text is rewritten as a plain number, so
                ' "007" is written as 7.
                ff_CheckFilterStringNET = ff_CheckFilterStringNET & Status & " >= " & CStr(CLng(SearchFrom)) & " "
                ff_CheckFilterStringNET = ff_CheckFilterStringNET & "AND " & Status & " <= " & CStr(CLng(SearchTo)) & ""
                ff_CheckFilterStringNET = ff_CheckFilterStringNET & ")"
            End If
        Else
            ' Reversed ends are swapped, so a from of 1 and a to of 0 still give ">= 0 AND <= 1".
            If CInt(SearchFrom) <= CInt(SearchTo) Then
                LRep_Temp = SearchFrom
                LRep_Typ = SearchTo
            Else
                LRep_Temp = SearchTo
                LRep_Typ = SearchFrom
            End If
            ff_CheckFilterStringNET = "("
            ff_CheckFilterStringNET = ff_CheckFilterStringNET & Status & " >= " & CStr(CInt(LRep_Temp)) & " AND " & Status & " <= " & CStr(CInt(LRep_Typ)) & ")"
        End If
        ' Uses the same acceptance check and connector handling as the date path.
        UseSQLServer = ff_CheckFilterCrystalNET(ReportFile, Status, SearchFld)
        If UseSQLServer = True Then
            If firstfilled = True And ff_CheckFilterStringNET <> "" Then
                Select Case SearchType
                    Case True
                        ff_CheckFilterStringNET = " AND " & ff_CheckFilterStringNET
                    Case False
                        ff_CheckFilterStringNET = " OR " & ff_CheckFilterStringNET
                End Select
            End If
        Else
            ff_CheckFilterStringNET = ""
        End If
' This is the single exit point. The function-name variable carries whatever clause was built.
PassBack:
    End Function
    ''' <summary>
    ''' Nothing becomes an empty string. The same escaping serves both the report clauses and
    ''' DataTable.Select filters, where a'b becomes a''b.
    ''' </summary>
    Private Shared Function ff_QuoteLiteral(ByVal value As String) As String
        ' Doubles single quotes so the value stays inside a single-quoted literal
        Return If(value, "").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Needs a group row chosen in cmbQueryName and a Yes answer before the group is deleted.
    ''' fp_Clear blanks lstRepName, so its selection is set back to fs_ReportWanted afterwards.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try
            If cmbQueryName.SelectedRow Is Nothing Then
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Leaving here still runs Finally, which resets the cursor.
                Exit Sub
            End If
            If MessageBox.Show("Are you sure you want to Delete?", "Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Cursor.Current = Cursors.WaitCursor
                Call fp_DeleteQuery("Group")
                lstRepName.SelectedItem = fs_ReportWanted
            End If
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' Return the waiting cursor back to the default cursor  
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' With "Group", removes the ReportGroup row named in cmbQueryName and its saved parameters,
    ''' then clears the form. With "Report", removes the Report row matching that name and the
    ''' report selected in lstRepName. Any other value only refills Qry.
    ''' </summary>
    Private Sub fp_DeleteQuery(ByVal deleteType As String)
        Try
            Dim SearchStr As String = cmbQueryName.Text.Trim()
            Dim SQL As String
            SQL = "SELECT * FROM [Report] ORDER BY [QueryName];"
            ' Clearing first means the refill holds only the rows now in the Report table, so the
            ' search under "Report" works on current data.
            If dSet.Tables("Qry") IsNot Nothing Then dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.FillSchema(dSet, SchemaType.Source, "Qry")
            OleDbDataAdapter1.Fill(dSet, "Qry")

            Dim rows() As DataRow
            Dim rowsRep() As DataRow
            If (SearchStr <> "") Then
                Select Case deleteType
                    Case "Group"
                        rows = dSet.Tables("Grp").Select("GroupName='" & ff_QuoteLiteral(SearchStr) & "'")
                        If rows.Length > 0 Then
                            ' Saved parameters are removed before the row is deleted, because
                            ' fp_DeleteSavedParams looks up the GroupID by name in ReportGroup.
                            fp_DeleteSavedParams(True, SearchStr)
                            rows(0).Delete()
                            ' Update runs only when a deletion is pending. daQryName gets its
                            ' delete command from cmdBdr, which fp_FormLoad attaches to it.
                            If dSet.HasChanges(DataRowState.Deleted) Then
                                daQryName.Update(dSet.Tables("Grp"))
                            End If
                            fp_Clear()
                        End If
                        rows = Nothing
                    Case "Report"
                        rowsRep = dSet.Tables("Qry").Select("QueryName='" & ff_QuoteLiteral(SearchStr) & "' AND QueryReportName='" & ff_QuoteLiteral(lstRepName.SelectedItem) & "'")

                        If rowsRep.Length > 0 Then
                            ' Parameters for a single report are keyed by the row's QueryID rather
                            ' than by a name.
                            fp_DeleteSavedParams(False, CStr(rowsRep(0)("QueryID")))
                            rowsRep(0).Delete()
                            If dSet.HasChanges(DataRowState.Deleted) Then
                                OleDbDataAdapter1.Update(dSet.Tables("Qry"))
                            End If
                        End If

                        rowsRep = Nothing
                End Select
            Else
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub


    ''' <summary>
    ''' For a group, collects the QueryID of every Report row in that group. Otherwise pGroupName is
    ''' taken as the QueryID itself. For each ID, deletes the AGSTable rows whose ParamName starts
    ''' with the ID plus "_" and whose ParamValue contains Chr(254). Errors go back to the caller.
    ''' </summary>
    Private Sub fp_DeleteSavedParams(ByVal pIsGroup As Boolean, ByVal pGroupName As String)
        Dim SqlStr As String
        Dim qryVar, fieldVar As String
        Dim I As Integer

        Dim cmd As New OleDbCommand("", ConAG)
        Dim reader As OleDbDataReader
        Dim str_Array() As String
        Try

            I = 0
            If pIsGroup Then
            SqlStr = "Select GroupID FROM ReportGroup WHERE GroupName='" & gf_CleanString(pGroupName) & "'"
            fieldVar = gf_ExecuteQueryScalar(SqlStr, ConAG)
            ' A group name with no match returns an empty scalar, and nothing is deleted.
            If fieldVar = "" Then Exit Sub

            ' The GroupID text is written into the SQL unquoted.
            SqlStr = "Select QueryID FROM Report WHERE GroupID=" & fieldVar
            cmd.CommandText = SqlStr
            reader = cmd.ExecuteReader()
            Do While reader.Read()
                ' The array grows by one slot per row read. When the group has no reports,
                ' str_Array stays Nothing and the check below exits.
                ReDim Preserve str_Array(I)
                str_Array(I) = reader(0)
                I = I + 1
            Loop
            reader.Close()
            Else
                ReDim str_Array(0)
                str_Array(0) = pGroupName
            End If
            If str_Array Is Nothing Then Exit Sub

            For Each qryVar In str_Array

                ' INSTR(...) = 1 is a prefix test. The trailing underscore stops ID 1 from
                ' matching parameters that belong to ID 12.
                SqlStr = "DELETE FROM AGSTable WHERE (INSTR(ParamName,'" & qryVar & "_') = 1 AND INSTR(ParamValue,'" & Chr(254) & "') > 0);"
                gf_ExecuteQuery(SqlStr, ConAG)

            Next

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the handler in fp_DeleteQuery.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Puts the parameter sheet back to its defaults. Filter rows 1 to 8 become unchecked, with the
    ''' AND option set and their fields blank. The query, schedule, print and email settings are
    ''' emptied, the discrete boxes are reset and the default email body is restored.
    ''' </summary>
    Private Sub fp_Clear()
        'Clear form

        ' Show the waiting cursor.
        Cursor.Current = Cursors.WaitCursor
        lstRepName.SelectedItem = ""
        ' When fb_FromCombo is True, the group name the user just picked in cmbQueryName is kept.
        If (fb_FromCombo = False) Then
            cmbQueryName.Text = ""
        End If

        'User Parameter Sheet
        txtQuery.Text = ""
        chk1.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt1a.Checked = True
        opt1o.Checked = False
        cmbField1.Text = ""
        ' Date pickers are set to the current moment rather than left blank.
        dateFrom1.Value = Now
        dateTo1.Value = Now

        chk2.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt2a.Checked = True
        opt2o.Checked = False
        cmbField2.Text = ""
        dateFrom2.Value = Now
        dateTo2.Value = Now


        chk3.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt3a.Checked = True
        opt3o.Checked = False
        cmbField3.Text = ""
        cmbFrom3.Text = ""
        cmbTo3.Text = ""

        chk4.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt4a.Checked = True
        opt4o.Checked = False
        cmbField4.Text = ""
        cmbFrom4.Text = ""
        cmbTo4.Text = ""

        chk5.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt5a.Checked = True
        opt5o.Checked = False
        cmbField5.Text = ""
        cmbFrom5.Text = ""
        cmbTo5.Text = ""

        chk6.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt6a.Checked = True
        opt6o.Checked = False
        cmbField6.Text = ""
        cmbFrom6.Text = ""
        cmbTo6.Text = ""

        chk7.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt7a.Checked = True
        opt7o.Checked = False
        cmbField7.Text = ""
        cmbFrom7.Text = ""
        cmbTo7.Text = ""

        chk8.CheckState = System.Windows.Forms.CheckState.Unchecked
        opt8a.Checked = True
        opt8o.Checked = False
        cmbField8.Text = ""
        cmbFrom8.Text = ""
        cmbTo8.Text = ""

        'Query string
        optQSa.Checked = False
        ' With optQSa unchecked, fp_Print2 joins an appended query with OR by default.
        optQSo.Checked = True
        txtQuery.Text = ""

        'added Frequency settings
        cmbFreq.Text = ""

        'added print setting
        chkprint.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkClientGps.CheckState = System.Windows.Forms.CheckState.Unchecked
        cmbPrinterName.Text = ""
        chktitle.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtEmailTitles.Text = ""

        'added email settings
        chkEmail.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtEmailAddresses.Text = ""

        chkEmpGps.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtEmailEmpGps.Text = ""

        chkClientGps.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtEmailClientGps.Text = ""

        chktitle.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtEmailTitles.Text = ""
        ' FormatDateTime with ShortDate drops the time and uses the system's short-date format.
        cmbProcessOn.Value = FormatDateTime(Now, DateFormat.ShortDate)
        cmbEmpGps.Text = ""
        cmbClientGps.Text = ""
        cmbEmpTitles.Text = ""
        cmbDate1.Text = ""
        cmbDate2.Text = ""

        'automate checks
        chkQueryAutomate.CheckState = System.Windows.Forms.CheckState.Unchecked

        'Discrete
        txtDiscrete1.Text = "Select Items"
        txtDiscrete2.Text = "Select Items"
        txtDiscrete3.Text = "Select Items"
        txtDiscrete4.Text = "Select Items"
        txtDiscrete5.Text = "Select Items"
        txtDiscrete6.Text = "Select Items"

        'Range
        optRange1.Checked = True
        optRange2.Checked = True
        optRange3.Checked = True
        optRange4.Checked = True
        optRange5.Checked = True
        optRange6.Checked = True

        ' This is the same default body that fp_FormLoad writes.
        txtEmailbody.Text = "This report was generated automatically by BillQuick Agent." & vbNewLine & vbNewLine
        txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & vbNewLine & vbNewLine
        txtEmailbody.Text = txtEmailbody.Text & "Thank You. "

        ' Return the waiting cursor back to the default cursor  
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Every column of the bound group table is hidden first, and then only GroupName is shown
    ''' under a readable caption. The dropdown therefore lists group names only.
    ''' </summary>
    Private Sub cmbQueryName_InitializeLayout(ByVal eventSender As Object, ByVal eventArgs As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbQueryName.InitializeLayout
        Dim i As Short
        gp_SetColorScheme(eventSender, False, False, True, True, 10, 0)

        For i = 0 To (cmbQueryName.DisplayLayout.Bands(0).Columns.Count - 1)
            cmbQueryName.DisplayLayout.Bands(0).Columns(i).Hidden = True
        Next i

        cmbQueryName.DisplayLayout.Bands(0).Columns("GroupName").Hidden = False
        cmbQueryName.DisplayLayout.Bands(0).Columns("GroupName").Header.Caption = "Group Name"


    End Sub


End Class
