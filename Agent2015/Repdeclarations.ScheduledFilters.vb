' Builds the record-selection formula and pick-list tables of each scheduled report and e-mails
' the report to its recipients. gp_EmailInvoices handles each Tab_Report row and calls
' ff_FilterString, which walks filters 1 to 8 in order. Date and value ranges go to
' gf_CheckFilterStringTimer, parameter filters of the form (field IN {?PARAMn}) to
' gf_CheckFilterStringTimerParam, and pick lists to fp_SetDiscreteFiltersTimer, which fills the
' _SelectItem tables of ds_Filters. The first fragment stands alone and each later one is prefixed
' with AND or OR, driven by a FirstFilled flag that turns -1 once a fragment exists. ds_Filters
' and lb_ShwMsg are shared by these calls, so ds_Filters is cleared before each run.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Globalization

' The report filters of the scheduled reports, moved here from frmAgent (.10, .11, .12, .13, .16
' and its fields ds_Filters and lb_ShwMsg) so that the Agent program's timer and the service
' build them with the same code.
Partial Module Repdeclarations

    ''' <summary>
    ''' The filter tables of the scheduled report being built (_SelectItem1 to _SelectItem6,
    ''' _SelectItem10 and _SelectItem11, each with a Sel column), handed to the report.
    ''' </summary>
    Public ds_Filters As New DataSet
    ''' <summary>
    ''' Decides whether a missing report file may be announced with a message box. It starts False,
    ''' turns True each time a row's report file is found and False after a missing one. A missing
    ''' file is therefore announced only when the previous check found a file, and the several
    ''' filter checks of one pass show the message at most once.
    ''' </summary>
    Private lb_ShwMsg As Boolean

    ''' <summary>
    ''' Joins the fragments of all switched-on filters of every Tab_Report row into one selection
    ''' formula. ls_ReportFile is used only by the group filters 7 and 8. Fragments are joined with
    ''' a single space, because each fragment after the first already begins with " AND " or " OR ".
    ''' The result is "" when no filter gives a fragment. After a reported error it is whatever was
    ''' assigned before the error.
    ''' </summary>
    Public Function ff_FilterString(ByVal l_dtSet_Report As DataSet, ByVal ls_ReportFile As String) As String

        Dim i As Short
        Dim lsTemp As String
        Dim lsReturnString As String
        Dim ls_FilterString As String
        Dim ls_ParamaterArray() As String
        Dim ls_ReportField As String
        Dim ls_FilterDbType As String
        Try

            ff_FilterString = ""

            ls_FilterString = ""
            lsReturnString = ""
            ' i is the FirstFilled flag handed to each helper. It is 0 until some filter yields a
            ' fragment and -1 (True) from then on, which makes the next helper prefix its own
            ' fragment with AND or OR.
            i = 0

            ' Each helper reads Tab_Report again by itself. This loop only decides, row by row,
            ' which of the eight filters are switched on and which helper builds each one.
            Dim rdoFilterRow As DataTable = l_dtSet_Report.Tables("Tab_Report")

            ' - Loop through all possible Filters 
            ' - In the order they need to be applied 
            For iCounter = 0 To rdoFilterRow.Rows.Count - 1
                'Filter 1 
                If rdoFilterRow.Rows(iCounter)("Q1On") = True Then
                    ' Filter 1 is a date range. The fragment comes back already prefixed once i is
                    ' -1. Example: a first fragment "(F >= Date(...) AND F <= Date(...))" is
                    ' stored as it is, and a later " AND (G >= 5 AND G <= 9)" is appended after a
                    ' space.
                    ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 1, i)
                    If ls_FilterString <> "" Then
                        If lsReturnString <> "" Then
                            lsReturnString = lsReturnString & " " & ls_FilterString
                        Else
                            lsReturnString = ls_FilterString
                        End If
                        i = -1
                    End If
                End If
                'Filter 2 
                If rdoFilterRow.Rows(iCounter)("Q2On") = -1 Then
                    ' Filter 2 takes the same date-range path as filter 1. In these on-flags, -1
                    ' stands for a set Jet BIT value.
                    ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 2, i)
                    If ls_FilterString <> "" Then
                        If lsReturnString <> "" Then
                            lsReturnString = lsReturnString & " " & ls_FilterString
                        Else
                            lsReturnString = ls_FilterString
                        End If
                        i = -1
                    End If
                End If
                ' IsBQDB chooses the provider word that fp_SetDiscreteFiltersTimer uses to build
                ' its list queries. 0 and 1 map to JET, and 2 and 3 map to SQL. Any other text,
                ' including "" from a NULL, is passed on unchanged.
                ls_FilterDbType = rdoFilterRow.Rows(iCounter)("IsBQDB") & ""
                Select Case ls_FilterDbType
                    Case "0", "1"
                        ls_FilterDbType = "JET"
                    Case "2", "3"
                        ls_FilterDbType = "SQL"
                    Case Else

                End Select
                'Filter 3 
                If rdoFilterRow.Rows(iCounter)("Q3On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q3From") & "")
                    ' Q3From holds either a range, marked by BRINOMEX_RANGE in any letter case, or
                    ' a discrete selection whose parts are separated by ^.
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 3, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ' A discrete value with at least one ^ gives a parameter fragment such as
                        ' (F IN {?PARAM3}). A value without ^ gives no fragment, but its pick-list
                        ' table is still built just below.
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 3, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q3Field")), "") & "")
                        ' Filters 3 to 6 fill _SelectItem1 to _SelectItem4 in ds_Filters with the
                        ' field's list and mark the chosen entries. The field's easy name and the
                        ' filter number ("3") select the list query.
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem1", ls_ReportField, "3", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If

                'Filter 4 
                If rdoFilterRow.Rows(iCounter)("Q4On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q4From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ' Filters 4, 5 and 6 repeat filter 3 with their own columns, their own
                        ' _SelectItem table and their own {?PARAMn} parameter.
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 4, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 4, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q4Field")), "") & "")
                        ' Filter 4's pick list goes to _SelectItem2. gp_EmailInvoices later trims
                        ' it to the selected rows.
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem2", ls_ReportField, "4", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If


                'Filter 5 
                If rdoFilterRow.Rows(iCounter)("Q5On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q5From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 5, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 5, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q5Field")), "") & "")
                        ' Filter 5's pick list goes to _SelectItem3.
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem3", ls_ReportField, "5", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                'Filter 6 
                If rdoFilterRow.Rows(iCounter)("Q6On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q6From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 6, i)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        If ls_ParamaterArray.Length > 1 Then
                            ls_FilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 6, i)
                        Else
                            ls_FilterString = ""
                        End If
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q6Field")), "") & "")
                        ' Filter 6's pick list goes to _SelectItem4.
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem4", ls_ReportField, "6", ls_FilterDbType)
                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                'Filter 7 
                If rdoFilterRow.Rows(iCounter)("Q7On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q7From") & "")
                    ' Filters 7 and 8 are group filters. Both their range form and their discrete
                    ' form first build a group table, then take their fragment from
                    ' ff_CheckFilterStringTimer_GROUP together with the report file. They do not
                    ' use the range and parameter helpers of filters 1 to 6.
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then

                        ' Group of entries from date range 
                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Range", 7)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 7, i, "Range", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If

                    Else
                        ' Group of entries from discrete set 
                        ls_ParamaterArray = lsTemp.Split("^")
                        ' A discrete group selection fills _SelectItem5 (filter 8 fills
                        ' _SelectItem6) before its group table is made. gp_EmailInvoices drops
                        ' these two tables from the report's copy when _SelectItem10 or
                        ' _SelectItem11 is present.
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q7Field")), "") & "")
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem5", ls_ReportField, "7", ls_FilterDbType)

                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Discrete", 7)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 7, i, "Discrete", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If

                    End If


                End If
                'Filter 8 
                If rdoFilterRow.Rows(iCounter)("Q8On") = -1 Then
                    lsTemp = (rdoFilterRow.Rows(iCounter)("Q8From") & "")
                    If lsTemp.ToUpper.Contains("BRINOMEX_RANGE") Then
                        ' Group of entries from date range 
                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Range", 8)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 8, i, "Range", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    Else
                        ls_ParamaterArray = lsTemp.Split("^")
                        ls_ReportField = (Repdeclarations.gf_GetReportFieldEasyName((rdoFilterRow.Rows(iCounter)("Q8Field")), "") & "")
                        fp_SetDiscreteFiltersTimer(ls_ParamaterArray, lsTemp, "_SelectItem6", ls_ReportField, "8", ls_FilterDbType)

                        Call fp_MakeGroupDiscreteDataTableTimer(rdoFilterRow.Rows(iCounter), "Discrete", 8)
                        ls_FilterString = ff_CheckFilterStringTimer_GROUP(rdoFilterRow.Rows(iCounter), 8, i, "Discrete", ls_ReportFile)

                        If ls_FilterString <> "" Then
                            If lsReturnString <> "" Then
                                lsReturnString = lsReturnString & " " & ls_FilterString
                            Else
                                lsReturnString = ls_FilterString
                            End If
                            i = -1
                        End If
                    End If
                End If
                ' The result is assigned inside the row loop, so it always holds the fragments
                ' gathered from all rows so far. After the last row it is the complete formula.
                ff_FilterString = lsReturnString
            Next iCounter
            rdoFilterRow = Nothing
            Exit Function
        Catch ex As Exception
            ' Errors are reported and not rethrown. The caller then receives the result assigned
            ' before the error.
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' The default cursor is restored on every exit, whether or not an error occurred.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds the fragment of one range filter (FilterNum 1 to 6) from the first Tab_Report row
    ''' whose report file exists and whose field, From and To are all filled. Filters 1 and 2 are
    ''' date ranges handled at CHK; filters 3 to 6 are value ranges handled at CHK2; 7 and 8 yield
    ''' nothing here. When FirstFilled is -1 the fragment gets a leading AND or OR. The result is ""
    ''' when the report file lacks the field.
    ''' </summary>
    Public Function gf_CheckFilterStringTimer(ByVal l_dtSet_Report As DataSet, ByVal FilterNum As Short, ByVal FirstFilled As Short) As String
        Dim Q1Field, Q1From, Q1To, FieldName, l_sINDate, l_sINMonth, l_sINYear, l_sOUTYear, l_sOUTMonth, l_sOUTDate As String
        Dim FltCnt, l_iType, l_iExists As Short
        Dim Q1RAngeOn As Boolean
        Dim N As Integer
        Dim l_sSQLsub, Q1From2, Q1To2 As String
        Dim Q1And As Boolean = True
        Dim Q1Rangetype As String
        Dim l_ds_Report As DataTable
        Dim SUsers As FileInfo

        Try
            ' Lists the easy names whose stored values differ from the text users pick, such as
            ' Yes/No flags, statuses and types. Only these names go through fp_GetFilterValues.
            ' Several entries are built from custom labels so that they match fields the user has
            ' renamed.
            Dim modifiedExpenseItems() As String = {"Payment Method",
                                               mdlGCustomLabels.gs_ActivityCode_CusLabels(0) & " Billable",
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " Billable",
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " Billed",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Bill Status",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Extra Work",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Bill",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " OT",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Approved",
                                               "Time Expense Overtime",
                                               "Time Expense Billable",
                                               "Time Expense is Vendor",
                                               "Time Expense Extra",
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " " & mdlGCustomLabels.gs_TimeEntry_CusLabels(1),
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " " & mdlGCustomLabels.gs_TimeEntry_CusLabels(2),
                                               mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " " & mdlGCustomLabels.gs_TimeEntry_CusLabels(3),
                                               "Time Expense Memo Exists",
                                               "Time Expense Reimbursable",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " Paid to Employee",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " is Product",
                                               "Time Expense Approved",
                                               "Time Expense Billable",
                                               "Time Expense Bill Status",
                                               "Time Expense Approved",
                                               "Time Expense Overtime",
                                               "Time Expense is Vendor",
                                               "Time Expense Extra",
                                               "Time Expense Flag 1",
                                               "Time Expense Flag 2",
                                               "Time Expense Flag 3",
                                               "Time Expense Approval Status",
                                               "Time Expense Memo Exists",
                                               "Time Expense Reimbursable",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " Paid to Employee",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " is Product",
                                               mdlGCustomLabels.gs_ActivityCode_CusLabels(0) & " Is Inactive",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " Billable",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " Is Inactive",
                                               "Time Expense Item",
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " Approved",
                                               "Payment Retainer",
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " " & mdlGCustomLabels.gs_ExpenseLog_CusLabels(1),
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " " & mdlGCustomLabels.gs_ExpenseLog_CusLabels(2),
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " " & mdlGCustomLabels.gs_ExpenseLog_CusLabels(3),
                                               "Journal Type",
                                               "Account Type",
                                               "Account Is Inactive",
                                               mdlGCustomLabels.gs_Vendor_CusLabels(0) & " Records",
                                               "Late Fee Invoices",
                                               "ToDo Entry Type",
                                               "Priority",
                                               "Work Flow Entry Type",
                                               "Work Flow Action",
                                               "Work Flow Action By",
                                               "Time Expense Type",
                                               mdlGCustomLabels.gs_ExpenseCode_CusLabels(0) & " Type",
                                               mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " Type"}

            ' Array.BinarySearch below needs ascending order. The sort and the search use the same
            ' default comparer, so a listed name is always found. Duplicate entries do not change
            ' a found/not-found answer.
            Array.Sort(modifiedExpenseItems)

            FltCnt = 0
            l_iType = 0

            Dim l_sPath As String
            l_ds_Report = l_dtSet_Report.Tables("Tab_Report")
            For N = 0 To l_ds_Report.Rows.Count - 1
                ' The report path is simply QueryReportpath followed by QueryReportName, so the
                ' stored path must end with a separator.
                l_sPath = l_ds_Report.Rows(N).Item("QueryReportpath") & l_ds_Report.Rows(N).Item("QueryReportName")
                SUsers = New FileInfo(l_sPath)
                ' A missing report file ends the call at once, with no fragment, and shows the
                ' message only under the lb_ShwMsg rule.
                If Not SUsers.Exists Then
                    If lb_ShwMsg Then
                        MessageBox.Show("The scheduled report [" & l_sPath & "] path could not be found." & Chr(13) & Chr(10) & _
                        "Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler"". ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    lb_ShwMsg = False
                    Exit Function
                Else
                    lb_ShwMsg = True
                    gf_CheckFilterStringTimer = ""
                    l_sSQLsub = ""
                    Select Case FilterNum
                        Case 1
                            '--------------------------------------------------
                            '---FILTER 1 OPTIONS...
                            '--------------------------------------------------
                            Q1Rangetype = Trim(l_ds_Report.Rows(N).Item("Q1RangeType")) & ""
                            ' A NULL field becomes "". The completeness test below then skips this
                            ' row.
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q1Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q1Field"), "") & "", ""), String)

                            Q1From = l_ds_Report.Rows(N).Item("Q1From")
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q1To")) & ""
                            Q1And = l_ds_Report.Rows(N).Item("Q1And")
                            Q1RAngeOn = l_ds_Report.Rows(N).Item("Q1RAngeOn")

                            ' Any range type other than the placeholder "Select..." is handed to
                            ' gp_selStaticDateWrapper, together with the stored From and To and
                            ' the row.
                            If Q1Rangetype <> "Select..." Then
                                Call Repdeclarations.gp_selStaticDateWrapper(Q1Rangetype, Q1From, Q1To, Nothing, l_ds_Report.Rows(N))
                            End If

                            ' Only a row whose field, From and To are all non-empty reaches CHK.
                            ' Otherwise the loop moves on to the next row.
                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK
                            End If

                        Case 2
                            '--------------------------------------------------
                            '---FILTER 2 OPTIONS...
                            '--------------------------------------------------

                            Q1Rangetype = Trim(l_ds_Report.Rows(N).Item("Q2RangeType")) & ""
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q2Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q2Field"), "") & "", ""), String)
                            Q1From = Trim(l_ds_Report.Rows(N).Item("Q2From"))
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q2To"))
                            Q1And = l_ds_Report.Rows(N).Item("Q2And")
                            Q1RAngeOn = l_ds_Report.Rows(N).Item("Q1RAngeOn")

                            If Q1Rangetype <> "Select..." Then
                                Call Repdeclarations.gp_selStaticDateWrapper(Q1Rangetype, Q1From, Q1To, Nothing, l_ds_Report.Rows(N))
                            End If

                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK
                            End If

                        Case 3
                            '--------------------------------------------------
                            '---FILTER 3 OPTIONS...
                            '--------------------------------------------------
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q3Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q3Field"), "") & "", ""), String)
                            ' Range values of filters 3 to 6 are stored with ^ separators. The
                            ' From value is the part after the first ^.
                            Q1From = (Trim(l_ds_Report.Rows(N).Item("Q3From")).Split("^"c))(1)
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q3To"))
                            Q1And = CType(Trim(l_ds_Report.Rows(N).Item("Q3And")), Boolean)

                            ' Names not in the list keep their text. For listed names, From and To
                            ' are translated by fp_GetFilterValues into stored codes; for example
                            ' "Yes" and "No" become -1 and 0.
                            If Array.BinarySearch(modifiedExpenseItems, Q1Field) < 0 Then
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                            Else
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                                fp_GetFilterValues(Q1Field, Q1From, Q1To)
                            End If

                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK2
                            End If

                        Case 4
                            '--------------------------------------------------
                            '---FILTER 4 OPTIONS...
                            '--------------------------------------------------
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q4Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q4Field"), "") & "", ""), String)
                            Q1From = (Trim(l_ds_Report.Rows(N).Item("Q4From")).Split("^"c))(1)
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q4To"))
                            Q1And = CType(Trim(l_ds_Report.Rows(N).Item("Q4And")), Boolean)

                            If Array.BinarySearch(modifiedExpenseItems, Q1Field) < 0 Then
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                            Else
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                                fp_GetFilterValues(Q1Field, Q1From, Q1To)
                            End If

                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK2
                            End If

                        Case 5
                            '--------------------------------------------------
                            '---FILTER 5 OPTIONS...
                            '--------------------------------------------------
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q5Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q5Field"), "") & "", ""), String)
                            Q1From = (Trim(l_ds_Report.Rows(N).Item("Q5From")).Split("^"c))(1)
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q5To"))
                            Q1And = CType(Trim(l_ds_Report.Rows(N).Item("Q5And")), Boolean)

                            If Array.BinarySearch(modifiedExpenseItems, Q1Field) < 0 Then
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                            Else
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                                fp_GetFilterValues(Q1Field, Q1From, Q1To)
                            End If

                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK2
                            End If

                        Case 6
                            '--------------------------------------------------
                            '---FILTER 6 OPTIONS...
                            '--------------------------------------------------
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q6Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q6Field"), "") & "", ""), String)
                            Q1From = (Trim(l_ds_Report.Rows(N).Item("Q6From")).Split("^"c))(1)
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q6To"))
                            Q1And = CType(Trim(l_ds_Report.Rows(N).Item("Q6And")), Boolean)

                            If Array.BinarySearch(modifiedExpenseItems, Q1Field) < 0 Then
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                            Else
                                Q1From = Trim(Q1From) & ""
                                Q1To = Trim(Q1To) & ""
                                fp_GetFilterValues(Q1Field, Q1From, Q1To)
                            End If

                            If Not (Q1Field = "") And Not (Q1From = "") And Not (Q1To = "") Then
                                GoTo CHK2
                            End If


                        ' Filters 7 and 8 have their own group path in ff_FilterString. Here they
                        ' fall through, so the call returns without a fragment.
                        Case 7
                            '--------------------------------------------------
                            '---FILTER 7 OPTIONS...
                            '--------------------------------------------------
                        Case 8
                            '--------------------------------------------------
                            '---FILTER 8 OPTIONS...
                            '--------------------------------------------------
                    End Select
                End If
            Next

            ' Reached when no row qualified. The result is the "" set for the last row checked, or
            ' Nothing when Tab_Report has no rows; VB string comparison treats Nothing as "".
            l_ds_Report = Nothing
            Exit Function

CHK:
            Dim l_sBQFieldType As String
            Dim modifiedfield As String = Q1Field
            Dim YDate As String = ""
            Dim ODAte As String = ""

            ' gf_GetReportFieldName maps the easy name to the field name used in the report. The
            ' type and date variables passed along are not read afterwards on this path.
            FieldName = GenDeclerations.gf_GetReportFieldName(modifiedfield, l_sBQFieldType, YDate, ODAte)
            ' When the filter is not an AND filter, the stored dates are replaced by the fixed
            ' wide bounds below. The OR-joined date filter then spans that whole period instead of
            ' the stored range.
            If Q1And = False Then
                Q1From = "01/01/1900"
                Q1To = "01/01/2099"
            End If

            ' ff_ConvertDate gives "" (or Nothing) for text it cannot read as a date. Either one
            ' ends the filter through GetOut, with no fragment.
            Q1From = ff_ConvertDate(Q1From)
            If Q1From = String.Empty Then GoTo GetOut
            ' The date is split into year, month and day so the formula can use Crystal's Date(y,
            ' m, d), which does not depend on any machine's date format. Example: day 5 of month 2
            ' becomes Date(yyyy, 2, 5).
            l_sINYear = CDate(Q1From).Year
            l_sINMonth = CDate(Q1From).Month
            l_sINDate = CDate(Q1From).Day

            Q1To = ff_ConvertDate(Q1To)
            If Q1To = String.Empty Then GoTo GetOut
            l_sOUTYear = CDate(Q1To).Year
            l_sOUTMonth = CDate(Q1To).Month
            l_sOUTDate = CDate(Q1To).Day

            l_sSQLsub = "("

            ' The fragment reads (F >= Date(y1, m1, d1) AND F <= Date(y2, m2, d2)). Both bounds
            ' are inclusive.
            l_sSQLsub = l_sSQLsub & FieldName & " >= " & "Date(" & l_sINYear & ", " & l_sINMonth & ", " & l_sINDate & ") "
            l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= " & "Date(" & l_sOUTYear & ", " & l_sOUTMonth & ", " & l_sOUTDate & ")"

            l_sSQLsub = l_sSQLsub & ")"

            ' ff_CheckFilterCrystalNET tells whether the report file holds the field. Its result
            ' is compared with True, that is -1, so only -1 counts as present.
            l_iExists = Repdeclarations.ff_CheckFilterCrystalNET(l_sPath, FieldName, Q1Field)

            If l_iExists = True Then
                ' FirstFilled and Q1And are compared with True, which is -1 under Option Strict
                ' Off. A later fragment gets AND when Q1And is set. Otherwise it gets OR, unless
                ' range-on is set, which also gives AND. Example: Q1And False and range-on False
                ' give " OR (F >= ...)".
                If FirstFilled = True And l_sSQLsub <> "" Then
                    If Q1And = True Then
                        l_sSQLsub = " AND " & l_sSQLsub
                    Else
                        If Q1RAngeOn = False Then
                            l_sSQLsub = " OR " & l_sSQLsub
                        ElseIf Q1RAngeOn = True Then
                            l_sSQLsub = " AND " & l_sSQLsub
                        End If
                    End If
                End If
            Else
                ' A field missing from the report yields "", so ff_FilterString leaves its
                ' FirstFilled flag unchanged.
                l_sSQLsub = ""
            End If
            gf_CheckFilterStringTimer = l_sSQLsub
            Exit Function


CHK2:
            Dim sTemp As String = ""

            ' sTemp starts empty and is then compared with "Boolean" and "Integer" to choose one
            ' of the three branches below. The translated From and To are passed along with it.
            FieldName = GenDeclerations.gf_GetReportFieldName(Q1Field, sTemp, Q1From, Q1To)

            If sTemp = "Boolean" Then
                ' FltCnt and l_iType are Short flags. True stores -1 in them, and 0 leaves them
                ' off.
                FltCnt = True
            End If

            If sTemp = "Integer" Then
                l_iType = True
            End If

            If FltCnt = False Then
                If l_iType = False Then
                    ' Text ranges compare quoted strings and are inclusive at both ends. When both
                    ' ends are N, which is the Un-billed code, rows with a NULL field match as
                    ' well: ((ISNULL(F)) OR (F >= 'N' AND F <= 'N')). Example: From A and To M
                    ' give (F >= 'A' AND F <= 'M').
                    If Q1From = "N" And Q1To = "N" Then
                        l_sSQLsub = "("
                        l_sSQLsub = l_sSQLsub & "(ISNULL(" & FieldName & ")) OR (" & FieldName & " >= '" & Q1From & "' "
                        l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= '" & Q1To & "'"
                        l_sSQLsub = l_sSQLsub & "))"
                    Else
                        l_sSQLsub = "("
                        l_sSQLsub = l_sSQLsub & FieldName & " >= '" & Q1From & "' "
                        l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= '" & Q1To & "'"
                        l_sSQLsub = l_sSQLsub & ")"
                    End If
                Else
                    If l_sSQLsub = "" Then
                        l_sSQLsub = l_sSQLsub & "("
                    End If
                    ' Integer bounds are written unquoted after CLng. Example: From 5 and To 9
                    ' give (F >= 5 AND F <= 9). A non-numeric bound makes CLng throw, and the
                    ' catch reports it.
                    l_sSQLsub = l_sSQLsub & FieldName & " >= " & CStr(CLng(Q1From)) & " "
                    l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= " & CStr(CLng(Q1To)) & ""
                    l_sSQLsub = l_sSQLsub & ")"
                End If
            Else
                ' Flag fields hold -1 for Yes and 0 for No, so the two bounds are first put in
                ' ascending order. Example: From "No" (0) and To "Yes" (-1) are swapped, giving (F
                ' >= -1 AND F <= 0).
                If CInt(Q1From) <= CInt(Q1To) Then
                    Q1From2 = Q1From
                    Q1To2 = Q1To
                Else
                    Q1From2 = Q1To
                    Q1To2 = Q1From
                End If

                l_sSQLsub = "("
                l_sSQLsub = l_sSQLsub & FieldName & " >= " & CStr(CInt(Q1From2)) & " AND " & FieldName
                l_sSQLsub = l_sSQLsub & " <= " & CStr(CInt(Q1To2)) & ")"
            End If
            ' This uses the same presence test as the date path. The only difference is that a
            ' filter without And always gets OR here; range-on is not consulted.
            l_iExists = Repdeclarations.ff_CheckFilterCrystalNET(l_sPath, FieldName, Q1Field)

            If l_iExists = True Then
                If FirstFilled = True And l_sSQLsub <> "" Then
                    If Q1And = True Then
                        l_sSQLsub = " AND " & l_sSQLsub
                    Else
                        l_sSQLsub = " OR " & l_sSQLsub
                    End If
                End If
            Else
                l_sSQLsub = ""
            End If
            gf_CheckFilterStringTimer = l_sSQLsub
            Exit Function

GetOut:
            ' Used when a date could not be read. The filter then adds nothing.
            gf_CheckFilterStringTimer = ""
            Exit Function

        Catch ex As Exception
            ' Errors are reported and not rethrown. The function returns whatever was assigned
            ' before the error, which is "" once a row's file was found.
            mdlStandard.gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Function

	''' <summary>
	''' Builds the parameter fragment (field IN {?PARAMn}) of a discrete filter from the first
	''' Tab_Report row whose report file exists and whose filter field is set. For filters 3 to 6
	''' the field comes from its easy name. For filters 7 and 8 it comes from the stored
	''' Q7FieldWanted or Q8FieldWanted expression. The fragment refers to the report parameter named
	''' PARAMn, where n is FilterNum.
	''' </summary>
	Public Function gf_CheckFilterStringTimerParam(ByVal l_dtSet_Report As DataSet, ByVal FilterNum As Short, ByVal FirstFilled As Short) As String
		Dim ls_FilterString As String
		Dim ls_EasyName As String
		Dim lb_And As Boolean
		Dim ls_Type As String
		Dim li_CountChar As Short
		Dim l_B_True As Boolean = True
		Dim i As Short
		Dim l_AllofArray() As String
		Dim li_Array_Counter As Short
		Dim l_FieldWantedExpression As String
		Dim l_FieldName_EasyName As String
		Dim l_FieldWantedType As String
		Dim l_FieldWanted As String
		Dim l_QueryPath As String
		Dim l_TableName As String
		Dim l_FieldName As String
		Dim l_ParamField As String
		Dim ls_ParamFieldString As String
		Dim l_fileinfo As FileInfo

		Try
			ReDim l_AllofArray(39)
			l_AllofArray(0) = "Payment Method"
			l_AllofArray(1) = "Activity Billable"
			l_AllofArray(2) = "Exp Log Billable"
			l_AllofArray(3) = "Exp Log Billed"
			l_AllofArray(4) = "Time Entry Bill Status"
			l_AllofArray(5) = "Time Entry Extra Work"
			l_AllofArray(6) = "Time Entry Bill"
			l_AllofArray(7) = "Time Entry OT"
			l_AllofArray(8) = "Time Entry Approved"

			l_AllofArray(9) = "Time Expense Overtime"
			l_AllofArray(10) = "Time Expense Billable"
			l_AllofArray(11) = "Time Expense is Vendor"
			l_AllofArray(12) = "Time Expense Extra"
			l_AllofArray(13) = "Time Expense Flag 1"
			l_AllofArray(14) = "Time Expense Flag 2"
			l_AllofArray(15) = "Time Expense Flag 3"
			l_AllofArray(16) = "Time Expense Memo Exists"
			l_AllofArray(17) = "Time Expense Reimbursable"
			l_AllofArray(18) = "Expense Paid to Employee"
			l_AllofArray(19) = "Expense is Product"
			l_AllofArray(20) = "Time Expense Approved"
			l_AllofArray(21) = "Time Expense Billable"
			l_AllofArray(22) = "Time Expense Bill Status"
			l_AllofArray(23) = "Time Expense Approved"
			l_AllofArray(24) = "Time Expense Overtime"
			l_AllofArray(25) = "Time Expense is Vendor"
			l_AllofArray(26) = "Time Expense Extra"
			l_AllofArray(27) = "Time Expense Flag 1"
			l_AllofArray(28) = "Time Expense Flag 2"
			l_AllofArray(29) = "Time Expense Flag 3"
			l_AllofArray(30) = "Time Expense Approval Status"
			l_AllofArray(31) = "Time Expense Memo Exists"
			l_AllofArray(32) = "Time Expense Reimbursable"
			l_AllofArray(33) = "Expense Paid to Employee"
			l_AllofArray(34) = "Expense is Product"
			l_AllofArray(35) = "Activity Is Inactive"
			l_AllofArray(36) = "Expense Billable"
			l_AllofArray(37) = "Expense Is Inactive"
			l_AllofArray(38) = "Time Expense Item"
			l_AllofArray(39) = "Exp Log Posted"
			Array.Sort(l_AllofArray)
			li_Array_Counter = 0

			Dim t_Table As DataTable
			Dim r_Row As DataRow


			i = 0
			t_Table = l_dtSet_Report.Tables("Tab_Report")
			' Rows are walked until one supplies a field. A missing report file stops the whole
			' call with an empty result.
			For Each r_Row In t_Table.Rows
				l_QueryPath = r_Row("QueryReportpath") & r_Row("QueryReportName")
				l_fileinfo = New FileInfo(l_QueryPath)
				If l_fileinfo.Exists = False Then
					If lb_ShwMsg Then
						MessageBox.Show("The scheduled report [" & l_QueryPath & "] path could not be found." & vbNewLine & _
							"Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler"". ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					' Turning the flag off keeps the same missing file from being announced again
					' by the next filter's check.
					lb_ShwMsg = False
					GoTo Exit_Function
				End If

				lb_ShwMsg = True
				ls_FilterString = ""
				ls_ParamFieldString = ""
				Select Case FilterNum
					Case 3
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q3Field")), "") & ""
						lb_And = Trim(r_Row("Q3And"))
						' A non-empty easy name leaves the loop for Next_Loop, where the report's
						' field name is looked up. An empty one moves on to the next row.
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 4
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q4Field")), "") & ""
						lb_And = Trim(r_Row("Q4And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 5
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q5Field")), "") & ""
						lb_And = Trim(r_Row("Q5And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 6
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q6Field")), "") & ""
						lb_And = Trim(r_Row("Q6And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 7
						' For filters 7 and 8 the field comes from the stored FieldWanted
						' expression. A non-empty expression jumps past the easy-name lookup at
						' Next_Loop.
						l_FieldWantedExpression = r_Row("Q7FieldWanted") & ""
						lb_And = Trim(r_Row("Q7And"))
						If l_FieldWantedExpression <> "" Then
							l_FieldWanted = gf_GetReportFieldName(l_FieldWantedExpression, l_FieldName_EasyName, l_TableName, l_FieldWantedType)
							GoTo Continue_Loop
						End If
					Case 8
						l_FieldWantedExpression = r_Row("Q8FieldWanted") & ""
						lb_And = Trim(r_Row("Q8And"))
						If l_FieldWantedExpression <> "" Then
							l_FieldWanted = gf_GetReportFieldName(l_FieldWantedExpression, l_FieldWantedType, l_TableName, l_FieldName_EasyName)
							GoTo Continue_Loop
						End If
				End Select
			Next

			t_Table = Nothing
			' No row supplied a field, so the result is the "" set for the last row.
			GoTo Exit_Function
Next_Loop:
			' ls_Type is cleared before this lookup.
			ls_Type = ""
			'          Get the physical fieldname from the easyname'
			l_FieldWanted = gf_GetReportFieldName(ls_EasyName, ls_Type, l_TableName, l_FieldName)

			'Create the On <fieldname> in syntax for crystal
Continue_Loop:

			' Example: FilterNum 4 gives {?PARAM4}, and with field F the fragment (F IN
			' {?PARAM4}).
			l_ParamField = "{?PARAM" & FilterNum.ToString & "}"
			If ls_Type = "Boolean" Then
				li_Array_Counter = True
			End If

			If ls_Type = "Integer" Then
				i = True
			End If

			ls_ParamFieldString = "(" & l_FieldWanted & " IN " & l_ParamField & ")"

			' ff_CheckFilterCrystalNET returns -1 when the report holds the field; otherwise the
			' fragment is dropped. A later fragment is prefixed with OR when the filter's And flag
			' is off and with AND when it is on, for example " AND (F IN {?PARAM4})".
			li_CountChar = ff_CheckFilterCrystalNET(l_QueryPath, l_FieldWanted, ls_EasyName)
			If li_CountChar = -1 Then
				If FirstFilled = True And ls_ParamFieldString <> "" Then
					If lb_And = False Then
						ls_ParamFieldString = " OR " & ls_ParamFieldString
					ElseIf lb_And = l_B_True Then
						ls_ParamFieldString = " AND " & ls_ParamFieldString
					End If

				End If
			Else
				ls_ParamFieldString = ""
			End If
			ls_FilterString = ls_ParamFieldString

Exit_Function:
			' Both the normal path and the missing-file path end here. The result is the fragment,
			' "" when none was made, or Nothing when the first row's file was already missing.
			gf_CheckFilterStringTimerParam = ls_FilterString
			Exit Function

		Catch ex As Exception
			gp_ExceptionHandler(ex, False, "BillQuick Agent", True)

		End Try
		' Reached only after the catch has reported an error. It returns the fragment as it stood
		' at that point.
		gf_CheckFilterStringTimerParam = ls_FilterString
	End Function

	''' <summary>
	''' E-mails each scheduled report of Tab_Report to every address in the comma-separated
	''' ls_EmailAddresses, with one gp_PrintReportNET call per address and the action "Email". For
	''' each row it works out the database to report on, builds the filter with ff_FilterString,
	''' adds the stored custom filter, and passes a copy of ds_Filters reduced to the selected list
	''' entries. Emailbody is the caller's text placed in each mail's body.
	''' </summary>
	Public Sub gp_EmailInvoices(ByVal l_dtSet_Report As DataSet, ByVal ls_EmailAddresses As String, ByVal skipEmailFlagCheck As Boolean, ByVal Emailbody As String)
		Dim lb_Append As Boolean
		Dim ls_ReportPath As String
		Dim li_Formula_count As Short
		Dim ls_FilterString As String
		Dim lv_ParameterFieldName(0) As String
		Dim lv_ParameterFieldValue(0) As String
		Dim ls_QueryID As String
		Dim ls_ReportName As String
		Dim l_TempDBDir As String
		Dim l_TempDBPwd As String
		Dim li_DBOption As Object
		Dim lb_UsesWinAuth As String
		Dim ls_TmpPwd As String
		Dim ls_UserID As String
		Dim ls_SQLServerName As String
		Dim l_QueryUpdateBQ As Boolean
		Dim ls_CustomFilterString As String
		Dim l_dtSet_ReportCopy As DataSet
		Dim ls_TempEmailAddress As String
		Dim ls_TempEmailBody As String
		Dim ls_EmailBody As String
		Dim skipMsgAndGridCheck As Boolean
		Dim tempView As DataView
		Dim tempView1 As DataView
		Dim tempView2 As DataView
		Dim tempView5 As DataView
		Dim tempView6 As DataView
		Dim tempView7 As DataView

		Try
			' ds_Filters is shared module state that fp_SetDiscreteFiltersTimer fills. Clearing it
			' first keeps the list tables of an earlier report out of this one.
			If ds_Filters IsNot Nothing Then
				ds_Filters.Tables.Clear()
			End If
			Dim ls_EmailList() As String
			' Split keeps empty entries, such as one from a trailing comma, and does not trim
			' spaces. The send loop skips the empty entries.
			ls_EmailList = Split(ls_EmailAddresses, ",")
			skipMsgAndGridCheck = False
			Dim t_Table As DataTable
			Dim r_Row As DataRow

			t_Table = l_dtSet_Report.Tables("Tab_Report")
			For Each r_Row In t_Table.Rows
				ls_QueryID = Trim(r_Row("QueryID")) & ""
				ls_ReportName = Trim(r_Row("QueryReportName")) & ""
				ls_ReportPath = Trim(r_Row("QueryReportPath")) & ls_ReportName

				l_TempDBDir = r_Row("DBName") & ""
				' An empty DBName means the report runs on the program's billing database with its
				' known password. Otherwise DBPwd is stored encrypted and is decrypted here; a
				' NULL password means none.
				If l_TempDBDir <> "" Then
					If Not (IsDBNull(r_Row("DBPwd"))) Then
						l_TempDBPwd = r_Row("DBPwd") & ""
						ls_TmpPwd = DoDecrypt(l_TempDBPwd)
					Else
						ls_TmpPwd = ""
					End If
				Else
					l_TempDBDir = gs_DBDir
					ls_TmpPwd = gs_DBpwd
				End If

				If Not (IsDBNull(r_Row("DBSQLServerName"))) Then
					ls_SQLServerName = r_Row("DBSQLServerName") & ""
				Else
					ls_SQLServerName = ""
				End If
				' The SQL Server name decides the provider: no name means a Jet file, and any name
				' means SQL Server.
				If ls_SQLServerName = "" Then
					li_DBOption = "JET"
				Else
					li_DBOption = "SQL"
				End If

				If Not (IsDBNull(r_Row("UsesWinAuth"))) Then
					lb_UsesWinAuth = r_Row("UsesWinAuth")
				Else
					lb_UsesWinAuth = "1" 'Default to using windows based authentication'
				End If

				If Not (IsDBNull(r_Row("DBSQLUserID"))) Then
					ls_UserID = r_Row("DBSQLUserID") & ""
				Else
					ls_UserID = ""
				End If

				If Not (IsDBNull(r_Row("IsBQDB"))) Then
					' IsBQDB is converted to Boolean, so any non-zero value, such as 2 or 3,
					' becomes True.
					l_QueryUpdateBQ = r_Row("IsBQDB")
				Else
					l_QueryUpdateBQ = False
				End If

				lb_Append = False
				' QueryAppend is a BIT column, and -1 means it is set.
				If r_Row("QueryAppend") = -1 Then lb_Append = True

				' ff_FilterString also refills ds_Filters with this row's list tables, so it has
				' to run before the copy made below.
				ls_FilterString = ff_FilterString(l_dtSet_Report, ls_ReportPath)

				ls_CustomFilterString = r_Row("QueryString") & ""
				' The custom filter is stored with its single quotes doubled, so they are undone
				' before it goes into the formula.
				ls_CustomFilterString = ls_CustomFilterString.Replace("''", "'")
				If ls_CustomFilterString <> "" Then
					' QSand decides the join: True gives AND and False gives OR. Example: built
					' filter "(A)" and custom "B" with QSand False give "(A) OR (B)". With no
					' built filter, the custom one stands alone in parentheses.
					If Len(Trim(ls_FilterString)) > 0 Then
						Select Case r_Row("QSand")
							Case True
								ls_FilterString = ls_FilterString & " AND (" & ls_CustomFilterString & ")"
							Case False
								ls_FilterString = ls_FilterString & " OR (" & ls_CustomFilterString & ")"
						End Select
					Else
						ls_FilterString = "(" & ls_CustomFilterString & ")"
					End If
				End If

				If Not (ds_Filters Is Nothing) Then
					' Working on a copy lets tables be replaced without touching ds_Filters. Each
					' list table is swapped for a new table, under the same name, holding only its
					' rows with Sel not 0, which are the entries fp_SetDiscreteFiltersTimer marked
					' -1. DefaultView.ToTable is needed because a view cannot be added to a
					' DataSet.
					l_dtSet_ReportCopy = ds_Filters.Copy

					If Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
						tempView = l_dtSet_ReportCopy.Tables("_SelectItem1").DefaultView
						tempView.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem1")
						l_dtSet_ReportCopy.Tables.Add(tempView.ToTable("_SelectItem1"))
					End If

					If Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
						tempView1 = l_dtSet_ReportCopy.Tables("_SelectItem2").DefaultView
						tempView1.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem2")
						l_dtSet_ReportCopy.Tables.Add(tempView1.ToTable("_SelectItem2"))
					End If

					If Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
						tempView2 = l_dtSet_ReportCopy.Tables("_SelectItem3").DefaultView
						tempView2.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem3")
						l_dtSet_ReportCopy.Tables.Add(tempView2.ToTable("_SelectItem3"))
					End If

					If Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
						tempView5 = l_dtSet_ReportCopy.Tables("_SelectItem4").DefaultView
						tempView5.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem4")
						l_dtSet_ReportCopy.Tables.Add(tempView5.ToTable("_SelectItem4"))
					End If

					' When the group table _SelectItem10 exists, its selected rows are kept and
					' the discrete list _SelectItem5 is removed from the copy. _SelectItem11 does
					' the same for _SelectItem6. Without the group tables, _SelectItem5 and
					' _SelectItem6 are passed unfiltered.
					If Not ds_Filters.Tables("_SelectItem10") Is Nothing Then
						tempView6 = l_dtSet_ReportCopy.Tables("_SelectItem10").DefaultView
						tempView6.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem10")
						l_dtSet_ReportCopy.Tables.Add(tempView6.ToTable("_SelectItem10"))

						If Not ds_Filters.Tables("_SelectItem5") Is Nothing Then
							l_dtSet_ReportCopy.Tables.Remove("_SelectItem5")
						End If
					End If

					If Not ds_Filters.Tables("_SelectItem11") Is Nothing Then
						tempView7 = l_dtSet_ReportCopy.Tables("_SelectItem11").DefaultView
						tempView7.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem11")
						l_dtSet_ReportCopy.Tables.Add(tempView7.ToTable("_SelectItem11"))
						If Not ds_Filters.Tables("_SelectItem6") Is Nothing Then
							l_dtSet_ReportCopy.Tables.Remove("_SelectItem6")
						End If
					End If
				End If

				' The finished filter is kept here so that ls_FilterString can be restored before
				' each recipient's call.
				ls_TempEmailBody = ls_FilterString

				For li_Formula_count = 0 To UBound(ls_EmailList) Step 1
					ls_TempEmailAddress = ""

					ls_TempEmailAddress = ls_EmailList(li_Formula_count)
					If ls_TempEmailAddress = "" Then Continue For

					' Body layout: the address, two tabs, the report name, a tab and the caller's
					' text. Then come a line of asterisks, the report name and the current date
					' and time.
					ls_EmailBody = ls_TempEmailAddress + vbTab + vbTab
					ls_EmailBody = ls_EmailBody + ls_ReportName + vbTab
					ls_EmailBody = ls_EmailBody + Emailbody + vbNewLine
					ls_EmailBody = ls_EmailBody & "******************************************" & vbNewLine & vbNewLine
					ls_EmailBody = ls_EmailBody & "Report Name:" & ls_ReportName & vbNewLine
					ls_EmailBody = ls_EmailBody & "Date and Time:" & Now & vbNewLine & vbNewLine

					Cursor.Current = Cursors.WaitCursor

					' Restoring the saved filter means each recipient's call starts from the same
					' filter text.
					ls_FilterString = ls_TempEmailBody


					' The report is run and sent once per address, each time with the same filter,
					' list tables, database settings and query ID.
					Call gp_PrintReportNET(ls_UserID, ls_SQLServerName, lb_UsesWinAuth, l_TempDBDir, li_DBOption, ls_TmpPwd, "Email", ls_ReportPath, ls_FilterString, 0, lv_ParameterFieldName, lv_ParameterFieldValue, ls_EmailBody, lb_Append, "", False, l_QueryUpdateBQ, l_dtSet_ReportCopy, "", True, ls_QueryID, "")
					Cursor.Current = Cursors.Default
				Next
			Next
			t_Table = Nothing

		Catch ex As Exception
			gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
		End Try
	End Sub

	''' <summary>
	''' Turns a stored date text into one the current culture reads, or String.Empty when it cannot.
	''' It swaps the first two "/"-separated parts when the stored region and the current culture
	''' differ and one of them is en-US. It tries the swap once more when the text is not a date as
	''' it stands.
	''' </summary>
	Private Function ff_ConvertDate(ByVal ls_Date As String) As String
		Try
			Dim l_TimePart() As String
			Dim ldt_BQInstalledDate As DateTime
			Dim ls_DTFormat As String
			' RegionName in the registry names the culture in which the dates were stored, and
			' defaults to the current culture. Example of the swap: "a/b/c" is read as "b/a/c".
			ls_DTFormat = regDeclarations.gf_GetRegSetting("RegionName", CultureInfo.CurrentCulture.Name)
			If (ls_DTFormat <> CultureInfo.CurrentCulture.Name) Then
				If (ls_DTFormat = "en-US") Or (CultureInfo.CurrentCulture.Name = "en-US") Then
					l_TimePart = ls_Date.Split("/")
					ldt_BQInstalledDate = CDate(l_TimePart(1) + "/" + l_TimePart(0) + "/" + l_TimePart(2))
					' Assigning the Date back to the string formats it in the current culture,
					' which is the form IsDate and the caller's CDate read.
					ls_Date = ldt_BQInstalledDate
				End If
			End If
			If IsDate(ls_Date) Then
				Return ls_Date
			Else
				' A text that is still not a date gets one swap of its first two parts. If that
				' also fails, the result is String.Empty.
				l_TimePart = ls_Date.Split("/")
				ldt_BQInstalledDate = CDate(l_TimePart(1) + "/" + l_TimePart(0) + "/" + l_TimePart(2))
				ls_Date = ldt_BQInstalledDate
				If IsDate(ls_Date) Then
					Return ls_Date
				Else
					Return String.Empty
				End If
			End If
		Catch ex As Exception
			' After an exception the function returns Nothing. The caller's String.Empty test
			' still catches that, because VB compares Nothing equal to "".
			ls_Date = ""
		End Try
	End Function

    ''' <summary>
    ''' Translates the text shown for a listed field into the value stored in the database, in
    ''' place, for both ends of a range. Values with no translation stay as they are. The first
    ''' matching Case wins. Errors are swallowed, which leaves any end already translated as it is.
    ''' </summary>
    Private Sub fp_GetFilterValues(ByVal ls_combo As String, ByRef ls_From As String, ByRef ls_To As String)
        Try
            Select Case ls_combo
#Region "Specific Cases"
                ' Payment methods map to 1 to 9, and "User Retainer" maps to A. Example: From
                ' "Cash" and To "EFT" become 2 and 8.
                Case "Payment Method"
                    If ls_From = "Check" Then
                        ls_From = 1
                    ElseIf ls_From = "Cash" Then
                        ls_From = 2
                    ElseIf ls_From = "Credit" Then
                        ls_From = 3
                    ElseIf ls_From = "Write Off" Then
                        ls_From = 4
                    ElseIf ls_From = "Other" Then
                        ls_From = 5
                    ElseIf ls_From = "Debit" Then
                        ls_From = 6
                    ElseIf ls_From = "Credit Card" Then
                        ls_From = 7
                    ElseIf ls_From = "EFT" Then
                        ls_From = 8
                    ElseIf ls_From = "Money Order" Then
                        ls_From = 9
                    ElseIf ls_From = "User Retainer" Then
                        ls_From = "A"
                    End If

                    If ls_To = "Check" Then
                        ls_To = 1
                    ElseIf ls_To = "Cash" Then
                        ls_To = 2
                    ElseIf ls_To = "Credit" Then
                        ls_To = 3
                    ElseIf ls_To = "Write Off" Then
                        ls_To = 4
                    ElseIf ls_To = "Other" Then
                        ls_To = 5
                    ElseIf ls_To = "Debit" Then
                        ls_To = 6
                    ElseIf ls_To = "Credit Card" Then
                        ls_To = 7
                    ElseIf ls_To = "EFT" Then
                        ls_To = 8
                    ElseIf ls_To = "Money Order" Then
                        ls_To = 9
                    ElseIf ls_To = "User Retainer" Then
                        ls_To = "A"
                    End If

                ' Bill status is stored as a letter: Billed is P and Un-billed is N. A pair of
                ' Un-billed ends gives N and N, which produces the ISNULL form in
                ' gf_CheckFilterStringTimer.
                Case gs_TimeEntry_CusLabels(0) + " Bill Status", "Time Expense Bill Status"
                    If ls_From = "Billed" Then
                        ls_From = "P"
                    ElseIf ls_From = "Un-billed" Then
                        ls_From = "N"
                    End If

                    If ls_To = "Billed" Then
                        ls_To = "P"
                    ElseIf ls_To = "Un-billed" Then
                        ls_To = "N"
                    End If
                ' Approval statuses map from 0 for No Status to 4 for Rejected.
                Case "Time Expense Approval Status"
                    If ls_From = "No Status" Then
                        ls_From = 0
                    ElseIf ls_From = "Submitted" Then
                        ls_From = 1
                    ElseIf ls_From = "Approved" Then
                        ls_From = 2
                    ElseIf ls_From = "Forwarded" Then
                        ls_From = 3
                    ElseIf ls_From = "Rejected" Then
                        ls_From = 4
                    End If

                    If ls_To = "No Status" Then
                        ls_To = 0
                    ElseIf ls_To = "Submitted" Then
                        ls_To = 1
                    ElseIf ls_To = "Approved" Then
                        ls_To = 2
                    ElseIf ls_To = "Forwarded" Then
                        ls_To = 3
                    ElseIf ls_To = "Rejected" Then
                        ls_To = 4
                    End If

#End Region

#Region "Custom Labels"
                ' Custom-label fields of employees, clients and projects keep their text. Naming
                ' them here keeps them out of the Yes/No translation in Case Else.
                Case gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(1), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(2), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(3), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(4), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(5)
                Case gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(1), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(2), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(3), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(4), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(5)
                Case gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(1), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(2), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(3), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(4), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(5), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(6), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(7)
                    ''Leave the values as is

#End Region
                Case ("ToDo Entry Type")
                    If ls_From = "Employees" Then
                        ls_From = 0
                    ElseIf ls_From = "Vendors" Then
                        ls_From = 1
                    ElseIf ls_From = "Clients" Then
                        ls_From = 2
                    ElseIf ls_From = "Projects" Then
                        ls_From = 3
                    ElseIf ls_From = "Activities" Then
                        ls_From = 4
                    ElseIf ls_From = "Expense Codes" Then
                        ls_From = 5
                    ElseIf ls_From = "Accounts" Then
                        ls_From = 6
                    ElseIf ls_From = "Expense Log" Then
                        ls_From = 7
                    ElseIf ls_From = "Time Entries" Then
                        ls_From = 8
                    ElseIf ls_From = "Invoices" Then
                        ls_From = 9
                    ElseIf ls_From = "Payments" Then
                        ls_From = 10
                    ElseIf ls_From = "VendorBill" Then
                        ls_From = 11
                    ElseIf ls_From = "Estimates" Then
                        ls_From = 12
                    ElseIf ls_From = "All" Then
                        ls_From = 13
                    ElseIf ls_From = "Credit Memo" Then
                        ls_From = 14
                    ElseIf ls_From = "Purchase Order" Then
                        ls_From = 15
                    ElseIf ls_From = "PTO" Then
                        ls_From = 16
                    ElseIf ls_From = "General" Then
                        ls_From = 17
                    End If

                    If ls_To = "Employees" Then
                        ls_To = 0
                    ElseIf ls_To = "Vendors" Then
                        ls_To = 1
                    ElseIf ls_To = "Clients" Then
                        ls_To = 2
                    ElseIf ls_To = "Projects" Then
                        ls_To = 3
                    ElseIf ls_To = "Activities" Then
                        ls_To = 4
                    ElseIf ls_To = "Expense Codes" Then
                        ls_To = 5
                    ElseIf ls_To = "Accounts" Then
                        ls_To = 6
                    ElseIf ls_To = "Expense Log" Then
                        ls_To = 7
                    ElseIf ls_To = "Time Entries" Then
                        ls_To = 8
                    ElseIf ls_To = "Invoices" Then
                        ls_To = 9
                    ElseIf ls_To = "Payments" Then
                        ls_To = 10
                    ElseIf ls_To = "VendorBill" Then
                        ls_To = 11
                    ElseIf ls_To = "Estimates" Then
                        ls_To = 12
                    ElseIf ls_To = "All" Then
                        ls_To = 13
                    ElseIf ls_To = "Credit Memo" Then
                        ls_To = 14
                    ElseIf ls_To = "Purchase Order" Then
                        ls_To = 15
                    ElseIf ls_To = "PTO" Then
                        ls_To = 16
                    ElseIf ls_To = "General" Then
                        ls_To = 17
                    End If
                ' Priorities map High to 0, Medium to 1 and Low to 2, so a range from High to Low
                ' becomes 0 to 2.
                Case ("Priority")
                    If ls_From = "High" Then
                        ls_From = 0
                    ElseIf ls_From = "Medium" Then
                        ls_From = 1
                    ElseIf ls_From = "Low" Then
                        ls_From = 2
                    End If

                    If ls_To = "High" Then
                        ls_To = 0
                    ElseIf ls_To = "Medium" Then
                        ls_To = 1
                    ElseIf ls_To = "Low" Then
                        ls_To = 2
                    End If

                    ''''Works Flow Entry Type
                Case ("Work Flow Entry Type")
                    If ls_From = "Employees" Then
                        ls_From = 0
                    ElseIf ls_From = "Vendors" Then
                        ls_From = 1
                    ElseIf ls_From = "Clients" Then
                        ls_From = 2
                    ElseIf ls_From = "Projects" Then
                        ls_From = 3
                    ElseIf ls_From = "Activities" Then
                        ls_From = 4
                    ElseIf ls_From = "Expense Codes" Then
                        ls_From = 5
                    ElseIf ls_From = "Accounts" Then
                        ls_From = 6
                    ElseIf ls_From = "Expense Log" Then
                        ls_From = 7
                    ElseIf ls_From = "Time Entries" Then
                        ls_From = 8
                    ElseIf ls_From = "Invoices" Then
                        ls_From = 9
                    ElseIf ls_From = "Payments" Then
                        ls_From = 10
                    ElseIf ls_From = "VendorBill" Then
                        ls_From = 11
                    ElseIf ls_From = "Estimates" Then
                        ls_From = 12
                    ElseIf ls_From = "All" Then
                        ls_From = 13
                    ElseIf ls_From = "Credit Memo" Then
                        ls_From = 14
                    ElseIf ls_From = "Purchase Order" Then
                        ls_From = 15
                    ElseIf ls_From = "PTO" Then
                        ls_From = 16
                    ElseIf ls_From = "General" Then
                        ls_From = 17
                    End If

                    If ls_To = "Employees" Then
                        ls_To = 0
                    ElseIf ls_To = "Vendors" Then
                        ls_To = 1
                    ElseIf ls_To = "Clients" Then
                        ls_To = 2
                    ElseIf ls_To = "Projects" Then
                        ls_To = 3
                    ElseIf ls_To = "Activities" Then
                        ls_To = 4
                    ElseIf ls_To = "Expense Codes" Then
                        ls_To = 5
                    ElseIf ls_To = "Accounts" Then
                        ls_To = 6
                    ElseIf ls_To = "Expense Log" Then
                        ls_To = 7
                    ElseIf ls_To = "Time Entries" Then
                        ls_To = 8
                    ElseIf ls_To = "Invoices" Then
                        ls_To = 9
                    ElseIf ls_To = "Payments" Then
                        ls_To = 10
                    ElseIf ls_To = "VendorBill" Then
                        ls_To = 11
                    ElseIf ls_To = "Estimates" Then
                        ls_To = 12
                    ElseIf ls_To = "All" Then
                        ls_To = 13
                    ElseIf ls_To = "Credit Memo" Then
                        ls_To = 14
                    ElseIf ls_To = "Purchase Order" Then
                        ls_To = 15
                    ElseIf ls_To = "PTO" Then
                        ls_To = 16
                    ElseIf ls_To = "General" Then
                        ls_To = 17
                    End If

                ' Work-flow actions map from 0 for UnSubmit to 5 for UnApprove.
                Case ("Work Flow Action")
                    If ls_From = "UnSubmit" Then
                        ls_From = 0
                    ElseIf ls_From = "Submit" Then
                        ls_From = 1
                    ElseIf ls_From = "Approve" Then
                        ls_From = 2
                    ElseIf ls_From = "Forward" Then
                        ls_From = 3
                    ElseIf ls_From = "Reject" Then
                        ls_From = 4
                    ElseIf ls_From = "UnApprove" Then
                        ls_From = 5
                    End If

                    If ls_To = "UnSubmit" Then
                        ls_To = 0
                    ElseIf ls_To = "Submit" Then
                        ls_To = 1
                    ElseIf ls_To = "Approve" Then
                        ls_To = 2
                    ElseIf ls_To = "Forward" Then
                        ls_To = 3
                    ElseIf ls_To = "Reject" Then
                        ls_To = 4
                    ElseIf ls_To = "UnApprove" Then
                        ls_To = 5
                    End If

                ' All other listed fields are flags: Yes, in any letter case, becomes -1 and No
                ' becomes 0, the values a Jet Yes/No field stores.
                Case Else
                    If ls_From.ToUpper = "YES" Then
                        ls_From = -1
                    ElseIf ls_From.ToUpper = "NO" Then
                        ls_From = 0
                    End If

                    If ls_To.ToUpper = "YES" Then
                        ls_To = -1
                    ElseIf ls_To.ToUpper = "NO" Then
                        ls_To = 0
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

	''' <summary>
	''' Loads the pick list of a discrete filter into ds_Filters under ls_dataTableName and marks
	''' the chosen entries with Sel = -1. fp_SetSQL returns the list query for the field's easy
	''' name, filter number and provider, and the query runs on the reports' connection string.
	''' pFilterString(1), the part after the first ^, holds the chosen values separated by ".|".
	''' </summary>
	Public Sub fp_SetDiscreteFiltersTimer(ByRef pFilterString() As String, ByRef pDR As String, ByRef ls_dataTableName As String, ByRef ComboString As String, ByRef ls_ComboOrder As String, Optional ByRef ls_Provider As String = "JET")
		Dim tmpField As Integer
		Dim sqlStr As String
		Dim ls_valueArr(4) As String
		Dim blnValue, SortList As Boolean
		Dim ls_SQL As String
		Dim l_dbconn As New OleDb.OleDbConnection(Repdeclarations.ls_ConnectStringForReports)
        Dim l_rs As DataTable
        Dim ll_rowIndex, ll_columnIndex As Integer
        Dim l_values(), l_delimiters() As String

        Try
            ' Without a field name there is no list to build, and any table of this name left from
            ' an earlier call stays in place.
            If ComboString = "" Then
                Exit Sub
            End If

            ' Element 0 of fp_SetSQL's result is the query run below. Elements 1 to 3 are read
            ' here, but the column to match is decided afterwards from the loaded data.
            ls_valueArr = Repdeclarations.fp_SetSQL(ComboString, ls_ComboOrder, ls_Provider)
            ls_SQL = ls_valueArr(0)
            sqlStr = ls_valueArr(1)
            blnValue = CBool(ls_valueArr(2))
            SortList = CBool(ls_valueArr(3))

            l_rs = mdlMain.gf_GetDataTable(ls_SQL, Repdeclarations.ls_ConnectStringForReports)
            l_rs.TableName = ls_dataTableName
            If ds_Filters Is Nothing Then
                ds_Filters = New DataSet
            End If
            ' An existing table of the same name is removed first, because DataSet.Tables.Add
            ' rejects a duplicate name.
            If Not ds_Filters.Tables(ls_dataTableName) Is Nothing Then
                ds_Filters.Tables.Remove(ls_dataTableName)
            End If
            ds_Filters.Tables.Add(l_rs)

            l_delimiters = New String() {".|"}
            ' RemoveEmptyEntries drops empty parts; for example "A.|B.|" gives A and B.
            l_values = pFilterString(1).Split(l_delimiters, StringSplitOptions.RemoveEmptyEntries)
            ' The value in the second-to-last column of the first row picks the column to match:
            ' False compares column 0, True compares column 1. With no rows, Rows(0) throws after
            ' the table has already been added, and the handler reports it.
            blnValue = CBool(ds_Filters.Tables(ls_dataTableName).Rows(0)(ds_Filters.Tables(ls_dataTableName).Columns.Count - 2).ToString)
            If blnValue = False Then
                tmpField = 0
            Else
                tmpField = 1
            End If
            For ll_rowIndex = 0 To ds_Filters.Tables(ls_dataTableName).Rows.Count - 1
                For ll_columnIndex = 0 To l_values.Length - 1
                    ' Each row is compared with every chosen value, and it is marked -1 in Sel as
                    ' soon as one value matches.
                    If ds_Filters.Tables(ls_dataTableName).Rows(ll_rowIndex)(tmpField) = l_values(ll_columnIndex) Then
                        ds_Filters.Tables(ls_dataTableName).Rows(ll_rowIndex).Item("Sel") = -1
                        Exit For
                    End If
                Next
            Next
        Catch lex_err As Exception
            ' Errors are reported and not rethrown, so ds_Filters keeps whatever was added or
            ' marked before the failure.
            Call mdlStandard.gp_ExceptionHandler(lex_err, False, "BillQuick Agent", True)
        End Try
    End Sub

End Module
