#Region "Imports"
Imports System.IO
#End Region

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one record-selection clause for filter slot FilterNum (1–8) from the rows of
    ''' Tab_Report. Slots 1–2 are date ranges; slots 3–6 are yes/no, number or text ranges; slots
    ''' 7–8 build nothing. When FirstFilled is set, the clause starts with " AND " or " OR ".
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

            ' The array must be sorted for the Array.BinarySearch calls in slots 3–6. Unsorted,
            ' lookups can miss labels that are present. The duplicate labels are harmless because
            ' only membership is tested.
            Array.Sort(modifiedExpenseItems)

            FltCnt = 0
            l_iType = 0

            Dim l_sPath As String
            l_ds_Report = l_dtSet_Report.Tables("Tab_Report")
            ' The first row whose file exists and whose slot has field, from and to all filled
            ' decides the result. A row with an incomplete slot falls through to the next row. A
            ' missing file ends the function at once.
            For N = 0 To l_ds_Report.Rows.Count - 1
                l_sPath = l_ds_Report.Rows(N).Item("QueryReportpath") & l_ds_Report.Rows(N).Item("QueryReportName")
                SUsers = New FileInfo(l_sPath)
                If Not SUsers.Exists Then
                    ' A box is shown only when the previous call found a file. After one box the
                    ' flag stays False, so repeated timer runs on the same missing file stay quiet
                    ' until a file is found again. The flag starts False, so a missing file on the
                    ' very first call shows nothing.
                    If lb_ShwMsg Then
                        MessageBox.Show("The scheduled report [" & l_sPath & "] path could not be found." & Chr(13) & Chr(10) & _
                        "Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler"". ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    lb_ShwMsg = False
                    ' Leaves the result as it stood: Nothing, unless an earlier row already
                    ' reached the reset below.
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
                            ' A DBNull field gives an empty name, which makes the completeness
                            ' check below skip this row.
                            Q1Field = CType(If(l_ds_Report.Rows(N).Item("Q1Field") IsNot DBNull.Value, Repdeclarations.gf_GetReportFieldEasyName(l_ds_Report.Rows(N).Item("Q1Field"), "") & "", ""), String)

                            Q1From = l_ds_Report.Rows(N).Item("Q1From")
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q1To")) & ""
                            Q1And = l_ds_Report.Rows(N).Item("Q1And")
                            Q1RAngeOn = l_ds_Report.Rows(N).Item("Q1RAngeOn")

                            ' "Select..." is the placeholder for no range type. Any other type
                            ' goes to the wrapper together with the current row.
                            If Q1Rangetype <> "Select..." Then
                                Call Repdeclarations.gp_selStaticDateWrapper(Q1Rangetype, Q1From, Q1To, Nothing, l_ds_Report.Rows(N))
                            End If

                            ' All three values must be non-empty before a clause is built.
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
                            ' This reads Q1RAngeOn, as in slot 1.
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
                            ' The stored value is split on '^' and only the second part is kept;
                            ' for example "x^5" gives "5". With no '^' the index is out of range,
                            ' and the Catch below handles it.
                            Q1From = (Trim(l_ds_Report.Rows(N).Item("Q3From")).Split("^"c))(1)
                            Q1To = Trim(l_ds_Report.Rows(N).Item("Q3To"))
                            Q1And = CType(Trim(l_ds_Report.Rows(N).Item("Q3And")), Boolean)

                            ' Fields whose label is in the sorted list get their values passed
                            ' through fp_GetFilterValues. Other fields use the trimmed values as
                            ' stored.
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

            ' Reached when no row produced a complete filter. The result is "" if any row's file
            ' existed, and Nothing if the table had no rows.
            l_ds_Report = Nothing
            Exit Function

CHK:
            Dim l_sBQFieldType As String
            Dim modifiedfield As String = Q1Field
            Dim YDate As String = ""
            Dim ODAte As String = ""

            FieldName = GenDeclerations.gf_GetReportFieldName(modifiedfield, l_sBQFieldType, YDate, ODAte)
            ' With the And flag off, the stored range is replaced by 01/01/1900–01/01/2099, which
            ' covers every date in that span.
            If Q1And = False Then
                Q1From = "01/01/1900"
                Q1To = "01/01/2099"
            End If

            ' ff_ConvertDate returning empty means the date cannot be used; the whole clause is
            ' then returned as "".
            Q1From = ff_ConvertDate(Q1From)
            If Q1From = String.Empty Then GoTo GetOut
            l_sINYear = CDate(Q1From).Year
            l_sINMonth = CDate(Q1From).Month
            l_sINDate = CDate(Q1From).Day

            Q1To = ff_ConvertDate(Q1To)
            If Q1To = String.Empty Then GoTo GetOut
            l_sOUTYear = CDate(Q1To).Year
            l_sOUTMonth = CDate(Q1To).Month
            l_sOUTDate = CDate(Q1To).Day

            l_sSQLsub = "("

            ' Produces, for example, "({f} >= Date(y, m, d) AND {f} <= Date(y, m, d))". Year,
            ' month and day are taken apart so the formula does not depend on the local date
            ' format.
            l_sSQLsub = l_sSQLsub & FieldName & " >= " & "Date(" & l_sINYear & ", " & l_sINMonth & ", " & l_sINDate & ") "
            l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= " & "Date(" & l_sOUTYear & ", " & l_sOUTMonth & ", " & l_sOUTDate & ")"

            l_sSQLsub = l_sSQLsub & ")"

            ' If the field is not found in the report file, the clause is dropped and "" is
            ' returned.
            l_iExists = Repdeclarations.ff_CheckFilterCrystalNET(l_sPath, FieldName, Q1Field)

            If l_iExists = True Then
                ' A clause is prefixed with a join only when FirstFilled is set. With the And flag
                ' off, the join is OR unless Q1RAngeOn is set, in which case it stays AND.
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
                l_sSQLsub = ""
            End If
            gf_CheckFilterStringTimer = l_sSQLsub
            Exit Function


CHK2:
            Dim sTemp As String = ""

            FieldName = GenDeclerations.gf_GetReportFieldName(Q1Field, sTemp, Q1From, Q1To)

            ' A field typed Boolean takes the numeric-bounds branch even if the Integer flag is
            ' also set. Both flags are Short, so True stores -1.
            If sTemp = "Boolean" Then
                FltCnt = True
            End If

            If sTemp = "Integer" Then
                l_iType = True
            End If

            If FltCnt = False Then
                If l_iType = False Then
                    ' When both bounds are "N", null values also match, besides the quoted
                    ' 'N'..'N' range.
                    If Q1From = "N" And Q1To = "N" Then
                        l_sSQLsub = "("
                        l_sSQLsub = l_sSQLsub & "(ISNULL(" & FieldName & ")) OR (" & FieldName & " >= '" & Q1From & "' "
                        l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= '" & Q1To & "'"
                        l_sSQLsub = l_sSQLsub & "))"
                    Else
                        ' Text bounds are quoted and compared as strings, so '10' sorts before
                        ' '9'.
                        l_sSQLsub = "("
                        l_sSQLsub = l_sSQLsub & FieldName & " >= '" & Q1From & "' "
                        l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= '" & Q1To & "'"
                        l_sSQLsub = l_sSQLsub & ")"
                    End If
                Else
                    ' l_sSQLsub is still empty at this point, so the opening bracket is always
                    ' added.
                    If l_sSQLsub = "" Then
                        l_sSQLsub = l_sSQLsub & "("
                    End If
                    ' Integer bounds are written unquoted, so they must already be numeric text.
                    l_sSQLsub = l_sSQLsub & FieldName & " >= " & Q1From & " "
                    l_sSQLsub = l_sSQLsub & "AND " & FieldName & " <= " & Q1To & ""
                    l_sSQLsub = l_sSQLsub & ")"
                End If
            Else
                ' The bounds are put in order before use; From "1" and To "0" give ">= 0 AND <=
                ' 1". Non-numeric values make CInt throw into the Catch.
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
            l_iExists = Repdeclarations.ff_CheckFilterCrystalNET(l_sPath, FieldName, Q1Field)

            If l_iExists = True Then
                If FirstFilled = True And l_sSQLsub <> "" Then
                    If Q1And = True Then
                        l_sSQLsub = " AND " & l_sSQLsub
                    Else
                        ' Unlike the date clause, Q1RAngeOn is not consulted here, so the And flag
                        ' alone picks AND or OR.
                        l_sSQLsub = " OR " & l_sSQLsub
                    End If
                End If
            Else
                l_sSQLsub = ""
            End If
            gf_CheckFilterStringTimer = l_sSQLsub
            Exit Function

GetOut:
            gf_CheckFilterStringTimer = ""
            Exit Function

        Catch ex As Exception
            ' After an exception the result keeps whatever was last assigned, either Nothing or
            ' "".
            mdlStandard.gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Function

End Class
