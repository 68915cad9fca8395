' Builds the Crystal Reports record selection formula for the report form from its eight filter
' rows. ff_FilterStringNET walks the rows in a fixed order, 1 to 8, and asks a per-row helper for
' a formula fragment for each checked row. It joins those fragments with spaces. A Short flag, set
' to -1 once any fragment exists, is passed by reference to each helper, so later fragments get an
' AND or OR prefix and the first does not. Rows 3 to 6 can instead bind a field to a Crystal
' parameter {?PARAMn}; when such a row is off or yields nothing, its selected-items table in
' ds_Filters is dropped and its caption goes back to "Select Items".
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinGrid
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region " Crystal Report Filter Functions"

    ''' <summary>
    ''' Win32 message number &amp;H24, WM_GETMINMAXINFO, which Windows sends to ask a window for its
    ''' minimum and maximum size limits.
    ''' </summary>
    Private Const WM_GETMINMAXINFO As Integer = &H24

    ''' <summary>
    ''' Returns the combined formula for ls_ReportFile, or an empty string when no checked row
    ''' produces a fragment. temp_filter accumulates the fragments. lnew_filter stays 0 until the
    ''' first non-empty fragment and is -1 for the rest of the call, so row order decides which
    ''' fragment carries no leading conjunction.
    ''' </summary>
    Private Function ff_FilterStringNET(ByRef ls_ReportFile As String) As String

        Dim ls_return As String = ""
        Dim lnew_filter As Short
        Dim ls_new_filter As String = ""
        Dim temp_filter As String = ""
        lnew_filter = 0

        ' Rows 1 and 2 have no parameter mode and always go through the plain fragment builder.
        If chk1.CheckState = CheckState.Checked Then 'Filter 1
            ls_new_filter = ff_CheckFilterStringNET(1, lnew_filter, ls_ReportFile)
            If ls_new_filter <> "" Then
                If temp_filter <> "" Then
                    temp_filter = temp_filter & " " & ls_new_filter
                Else
                    temp_filter = ls_new_filter
                End If
                ' Marks the formula as no longer empty, so the next helper called sees -1 and
                ' prefixes its fragment with AND or OR.
                lnew_filter = -1
            End If
        End If

        If chk2.CheckState = CheckState.Checked Then 'Filter 2

            ls_new_filter = ff_CheckFilterStringNET(2, lnew_filter, ls_ReportFile)
            If ls_new_filter <> "" Then
                If temp_filter <> "" Then
                    temp_filter = temp_filter & " " & ls_new_filter
                Else
                    temp_filter = ls_new_filter
                End If
                lnew_filter = -1
            End If
        End If

        ' Rows 3 to 6 map to discrete controls numbered two lower: row 3 uses optDiscrete1,
        ' txtDiscrete1 and the _SelectItem1 table, and row 6 uses optDiscrete4, txtDiscrete4 and
        ' _SelectItem4.
        If chk3.CheckState = CheckState.Checked Then 'Filter 3
            If Not optDiscrete1.Checked Then
                ls_new_filter = ff_CheckFilterStringNET(3, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else 'Search for filter parameters
                ' With the discrete option on, the row filters against a parameter list rather
                ' than a literal condition.
                ls_new_filter = ff_CheckFilterStringParam(3, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                Else
                    ' No parameter fragment means nothing usable was selected, so the stored item
                    ' list is dropped and the caption reset, keeping table and text in step for
                    ' the next run.
                    fp_ResetDataTable("3")
                    txtDiscrete1.Text = "Select Items"
                End If
            End If
        Else
            ' An unchecked row also loses its item list, so checking it again later starts from
            ' "Select Items".
            fp_ResetDataTable("3")
            txtDiscrete1.Text = "Select Items"
        End If

        If chk4.CheckState = CheckState.Checked Then 'Filter 4
            If Not optDiscrete2.Checked Then
                ls_new_filter = ff_CheckFilterStringNET(4, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else 'Search for filter parameters
                ls_new_filter = ff_CheckFilterStringParam(4, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                Else
                    fp_ResetDataTable("4")
                    txtDiscrete2.Text = "Select Items"
                End If
            End If
        Else
            fp_ResetDataTable("4")
            txtDiscrete2.Text = "Select Items"
        End If

        If chk5.CheckState = CheckState.Checked Then 'Filter 5
            If Not optDiscrete3.Checked Then
                ls_new_filter = ff_CheckFilterStringNET(5, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else 'Search for filter parameters
                ls_new_filter = ff_CheckFilterStringParam(5, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                Else
                    fp_ResetDataTable("5")
                    txtDiscrete3.Text = "Select Items"
                End If
            End If
        Else
            fp_ResetDataTable("5")
            txtDiscrete3.Text = "Select Items"
        End If

        If chk6.CheckState = CheckState.Checked Then 'Filter 6
            If Not optDiscrete4.Checked Then
                ls_new_filter = ff_CheckFilterStringNET(6, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else 'Search for filter parameters
                ls_new_filter = ff_CheckFilterStringParam(6, lnew_filter, ls_ReportFile)
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                Else
                    fp_ResetDataTable("6")
                    txtDiscrete4.Text = "Select Items"
                End If
            End If
        Else
            fp_ResetDataTable("6")
            txtDiscrete4.Text = "Select Items"
        End If


        ' Rows 7 and 8 always use the group builder; optRange5 chooses Range mode and otherwise
        ' Discrete, and the matching table is made first so the builder has one to read.
        If chk7.CheckState = CheckState.Checked Then 'Filter 7
            If optRange5.Checked Then
                fp_MakeGroupDiscreteDataTable("Range", 7) 'Make sure there is a datatable
                ls_new_filter = ff_CheckFilterStringParam_GROUP(7, lnew_filter, ls_ReportFile, "Range")
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else
                fp_MakeGroupDiscreteDataTable("Discrete", 7) 'Make sure there is a datatable
                ls_new_filter = ff_CheckFilterStringParam_GROUP(7, lnew_filter, ls_ReportFile, "Discrete")
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            End If
        Else
            fp_ResetDataTable("7")
            txtDiscrete5.Text = "Select Items"
        End If

        If chk8.CheckState = CheckState.Checked Then 'Filter 8
            If optRange6.Checked Then
                fp_MakeGroupDiscreteDataTable("Range", 8) 'Make sure there is a datatable
                ls_new_filter = ff_CheckFilterStringParam_GROUP(8, lnew_filter, ls_ReportFile, "Range")
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            Else
                fp_MakeGroupDiscreteDataTable("Discrete", 8) 'Make sure there is a datatable
                ls_new_filter = ff_CheckFilterStringParam_GROUP(8, lnew_filter, ls_ReportFile, "Discrete")
                If ls_new_filter <> "" Then
                    If temp_filter <> "" Then
                        temp_filter = temp_filter & " " & ls_new_filter
                    Else
                        temp_filter = ls_new_filter
                    End If
                    lnew_filter = -1
                End If
            End If
        Else
            fp_ResetDataTable("8")
            txtDiscrete6.Text = "Select Items"
        End If

        ' Fragments are joined with one space. For example, row 3 giving "({Tbl.A} IN {?PARAM3})"
        ' and row 4 giving " AND ({Tbl.B} IN {?PARAM4})" return "({Tbl.A} IN {?PARAM3})  AND
        ' ({Tbl.B} IN {?PARAM4})".
        Return temp_filter

    End Function

    ''' <summary>
    ''' Removes a row's item-selection table from ds_Filters: "3" to "6" map to _SelectItem1 to
    ''' _SelectItem4. Any other value matches no case and changes nothing. A missing dataset or
    ''' table is skipped, and any exception is swallowed, so a reset never interrupts building the
    ''' formula.
    ''' </summary>
    Private Sub fp_ResetDataTable(ByVal pComboOrder As String)

        Try
            Select Case pComboOrder
                Case "3"
                    ' Tables(name) yields Nothing for a table that is not in the collection, so
                    ' this check avoids removing a table that is absent.
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem1")
                        End If
                    End If
                Case "4"
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem2")
                        End If
                    End If
                Case "5"
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem3")
                        End If
                    End If
                Case "6"
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem4")
                        End If
                    End If
            End Select
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Builds the fragment for rows 3 to 6 in parameter mode as "(field IN {?PARAMn})", prefixed
    ''' with AND or OR when firstfilled is -1. Returns an empty string in five cases: no field is
    ''' chosen, the caption shows no items selected, the row number is outside 3 to 6, the report
    ''' check does not return -1, or an exception occurs.
    ''' </summary>
    Private Function ff_CheckFilterStringParam(ByRef FilterNum As Short, ByRef firstfilled As Short, ByRef ReportFile As String) As String

        Try


            Dim boolDeactivateFound As Short = 0
            Dim IntDeactivateFound As Short = 0
            ' Setting the result first means every Exit Function, and any exception caught below,
            ' yields an empty string.
            ff_CheckFilterStringParam = ""

            Dim combonum As Short
            Dim combotext As String
            Dim newcomboFilter As Short
            Dim ls_temp_filter As String = ""
            Dim ls_fieldname As String
            Dim strFieldType As String
            Dim strFieldName As String
            Dim strDBFieldName As String
            Dim strDefaultReportText As String
            Dim strReportFieldname As String

            Dim arrReportField() As String
            Dim arrTest(39) As String

            arrTest(0) = "Payment Method"
            arrTest(1) = "Activity Billable"
            arrTest(2) = "Exp Log Billable"
            arrTest(3) = "Exp Log Billed"
            arrTest(4) = "Time Entry Bill Status"
            arrTest(5) = "Time Entry Extra Work"
            arrTest(6) = "Time Entry Bill"
            arrTest(7) = "Time Entry OT"
            arrTest(8) = "Time Entry Approved"
            arrTest(9) = "Time Expense Overtime"
            arrTest(10) = "Time Expense Billable"
            arrTest(11) = "Time Expense is Vendor"
            arrTest(12) = "Time Expense Extra"
            arrTest(13) = "Time Expense Flag 1"
            arrTest(14) = "Time Expense Flag 2"
            arrTest(15) = "Time Expense Flag 3"
            arrTest(16) = "Time Expense Memo Exists"
            arrTest(17) = "Time Expense Reimbursable"
            arrTest(18) = "Expense Paid to Employee"
            arrTest(19) = "Expense is Product"
            arrTest(20) = "Time Expense Approved"
            arrTest(21) = "Time Expense Billable"
            arrTest(22) = "Time Expense Bill Status"
            arrTest(23) = "Time Expense Approved"
            arrTest(24) = "Time Expense Overtime"
            arrTest(25) = "Time Expense is Vendor"
            arrTest(26) = "Time Expense Extra"
            arrTest(27) = "Time Expense Flag 1"
            arrTest(28) = "Time Expense Flag 2"
            arrTest(29) = "Time Expense Flag 3"
            arrTest(30) = "Time Expense Approval Status"
            arrTest(31) = "Time Expense Memo Exists"
            arrTest(32) = "Time Expense Reimbursable"
            arrTest(33) = "Expense Paid to Employee"
            arrTest(34) = "Expense is Product"
            arrTest(35) = "Activity Is Inactive"
            arrTest(36) = "Expense Billable"
            arrTest(37) = "Expense Is Inactive"
            arrTest(38) = "Time Expense Item"
            arrTest(39) = "Exp Log Posted"

            ' arrReportField refers to the same array as arrTest, so Array.Sort orders both in
            ' place.
            arrReportField = arrTest
            Array.Sort(arrReportField)


            Select Case FilterNum
                Case 3 'filter1
                    combotext = Trim(cmbField3.Text) & ""
                    ' CShort of a Boolean gives -1 for True and 0 for False, so a checked opt3a
                    ' selects AND and an unchecked one selects OR in the Select Case further down.
                    newcomboFilter = CShort(opt3a.Checked)
                    ' The captions "Select Items" and "0 Items Selected" mean nothing is picked,
                    ' so no fragment is built; And does not short-circuit, so all three tests are
                    ' evaluated.
                    If combotext <> "" And txtDiscrete1.Text.Trim <> "Select Items" And txtDiscrete1.Text.Trim <> "0 Items Selected" Then
                        'There is a field
                    Else
                        'Exit function(no filter)
                        Exit Function
                    End If

                Case 4 'filter2 
                    combotext = Trim(cmbField4.Text) & ""
                    newcomboFilter = CShort(opt4a.Checked)
                    If combotext <> "" And txtDiscrete2.Text.Trim <> "Select Items" And txtDiscrete2.Text.Trim <> "0 Items Selected" Then
                        'There is a field
                    Else
                        'Exit function(no filter)
                        Exit Function
                    End If

                Case 5 'filter3
                    combotext = Trim(cmbField5.Text) & ""
                    newcomboFilter = CShort(opt5a.Checked)
                    If combotext <> "" And txtDiscrete3.Text.Trim <> "Select Items" And txtDiscrete3.Text.Trim <> "0 Items Selected" Then
                        'There is a field
                    Else
                        'Exit function(no filter)
                        Exit Function
                    End If

                Case 6 'filter4
                    combotext = Trim(cmbField6.Text) & ""
                    newcomboFilter = CShort(opt6a.Checked)
                    If combotext <> "" And txtDiscrete4.Text.Trim <> "Select Items" And txtDiscrete4.Text.Trim <> "0 Items Selected" Then
                        'There is a field
                    Else
                        'Exit function(no filter)
                        Exit Function
                    End If

                ' Any other row number, including 1, 2, 7 and 8, is not handled here and gives an
                ' empty fragment.
                Case Else
                    Exit Function

            End Select

            strFieldType = ""

            strReportFieldname = combotext
            strDefaultReportText = ""
            strDBFieldName = ""

            ' Translates the combo's display text into the field name written into the formula;
            ' the three ByRef-style strings start empty before the lookup.
            strFieldName = gf_GetReportFieldName(strReportFieldname, strFieldType, strDefaultReportText, strDBFieldName)

            ' Crystal parameter reference syntax: FilterNum 5 gives "{?PARAM5}", so each row is
            ' tied to its own parameter.
            ls_fieldname = "{?PARAM" & FilterNum.ToString() & "}"

            If strFieldType = "Boolean" Then boolDeactivateFound = -1
            If strFieldType = "Integer" Then IntDeactivateFound = -1

            ' Example: a field {Tbl.Fld} on row 4 gives "({Tbl.Fld} IN {?PARAM4})".
            ls_temp_filter = "(" & strFieldName & " IN " & ls_fieldname & ")"

            ' The fragment is kept only when this check on the report file, field name and display
            ' text returns -1; any other value discards it.
            combonum = CShort(ff_CheckFilterCrystalNET(ReportFile, strFieldName, combotext))

            If combonum = -1 Then
                ' A leading conjunction is added only when an earlier row already produced a
                ' fragment, so the first fragment stands alone. Case Else cannot be reached,
                ' because newcomboFilter comes only from CShort of a Boolean.
                If firstfilled = -1 And ls_temp_filter <> "" Then
                    Select Case newcomboFilter
                        Case -1 'and
                            ls_temp_filter = " AND " & ls_temp_filter
                        Case 0 'or
                            ' Example: row 4 with opt4a unchecked, after row 3 produced output,
                            ' gives " OR ({Tbl.Fld} IN {?PARAM4})".
                            ls_temp_filter = " OR " & ls_temp_filter
                        Case Else
                            'do nothing
                    End Select
                End If
            Else
                ls_temp_filter = ""
            End If

            ' This is the only assignment of a non-empty result; an exception before it leaves the
            ' empty string set at the start.
            ff_CheckFilterStringParam = ls_temp_filter
        Catch

        End Try

    End Function

#End Region

End Class
