' Turns a pick-list caption into a ready-to-run SELECT statement and a few descriptors that a
' caller uses to fill a filter selection list. The single function fp_SetSQL matches the caption
' against fixed texts and against texts built at call time from the module-wide label arrays. Each
' branch builds one query by string concatenation. Every query ends with the same four trailing
' columns (Sel, ComboOrder, CustomValues, IsNumericValue), so callers can treat every result set
' alike. When the provider argument is JET the branches emit Access functions such as IIF, SWITCH
' and ISNULL; otherwise they emit CASE expressions and IS NOT NULL. The label arrays and the
' shared gs_SecurityOn and gs_UserID values are read during the call, so they must be set
' beforehand.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinDataSource
Imports CrystalDecisions.CrystalReports.Engine
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports BQUserManagment2015
Imports ADODB
Imports System.ComponentModel
Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Reflection
Imports System.Text.RegularExpressions

Partial Module Repdeclarations

#Region "String Functions "
    ''' <summary>
    ''' Returns a five-slot string array. Slot 0 holds the SELECT text. Slot 1 holds the base table
    ''' name, which only the Activity, Client, Employee, Expense-log and Project ID lists set; the
    ''' others leave it Nothing. Slot 2 holds the CustomValues flag and slot 3 the IsNumericValue
    ''' flag, each as "-1" or "0". Slot 4 is never filled. pComboOrder is pasted verbatim into the
    ''' select list as the ComboOrder expression, so it must already be valid SQL text such as 3.
    ''' </summary>
    Public Function fp_SetSQL(ByVal pCombo As String, Optional ByVal pComboOrder As String = "", Optional ByVal ls_DataProvider As String = "JET") As String()
        Dim ls_SQL As String
        Dim ls_TableName As String
        ' Starts at 0, the Integer default. Branches set it to -1 when the query returns a
        ' computed caption column followed by the raw stored value, and it is baked into the SQL
        ' as the CustomValues column.
        Dim li_customValues As Integer
        ' Is set from ls_DataProvider alone: True for "JET", False for anything else. Despite its
        ' name, it only chooses between the Access-syntax and CASE-syntax versions of each query.
        Dim lb_isNumericValue As Boolean
        ' Is emitted as the IsNumericValue column and returned in slot 3. It is -1 in branches
        ' whose stored value is compared with numbers in the SQL, and in the rate, Journal Type
        ' and Account Type branches. The 'P'-coded bill-status lists, the TE/expense type list and
        ' Payment Method leave it at 0.
        Dim li_IsBooleanValue As Integer
        ' ls_EmpField, ls_ClientField and ls_ProjectField each hold a column name picked by an
        ' inner Select Case. That name is then reused for the select list and for both null and
        ' empty-string filters.
        Dim ls_EmpField As String
        Dim ls_ClientField As String
        Dim ls_ProjectField As String
        ' ls_Field can be table-qualified, such as TimeEntry.Other1, while ls_FieldTable names the
        ' FROM table. Both are only set in the custom-field branches.
        Dim ls_Field As String
        Dim ls_FieldTable As String
        ' Declared with upper bound 4, so it has five elements, indexes 0 to 4. Only indexes 0
        ' through 3 are assigned before the return.
        Dim laSQLReturn(4) As String
        ' The JET comparison is exact text equality, and it is the default when the argument is
        ' omitted.
        If ls_DataProvider = "JET" Then
            lb_isNumericValue = True
        End If
        ' Any exception raised while building, for instance from reading an unset label array, is
        ' swallowed by the empty Catch. Execution then runs off the end of the function, which
        ' returns Nothing, so callers must test the result for Nothing before indexing it.
        Try
            ' Case values here are evaluated at run time and tested in order, so the first
            ' matching branch wins. Because many of them join user-configurable captions, two
            ' captions that happen to produce the same text always resolve to the earlier branch.
            ' A caption that matches nothing leaves ls_SQL as Nothing and both flags at 0.
            Select Case pCombo
                ' Lists activities and expense codes together in one list, taking both from a
                ' derived table named TimeExpenseID.
                Case "Time Expense Item"
                    ' Not binds looser than =, so this reads as security on and user ID not equal
                    ' to SUPERVISOR in any letter case. Only that combination gets the restricted
                    ' query.
                    If gs_SecurityOn And Not gs_UserID.ToUpper = "SUPERVISOR" Then
                        ' The outer DISTINCT on ID and Description collapses the extra rows the
                        ' join produces when one code has several EmployeeControl entries.
                        ls_SQL = "SELECT DISTINCT TimeExpenseID.ActivityID AS ID ,TimeExpenseID.Description "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ' The first half of the UNION joins every Activity row to its
                        ' EmployeeControl rows by ControlID, carrying EmployeeID and ControlType
                        ' out as EctrID and EctrType so the outer WHERE can test them.
                        ls_SQL = ls_SQL & " FROM (Select Activity.ActivityID AS ActivityID,ActivityDescription AS Description,Isinactive as InActive,EmployeeControl.EmployeeID AS EctrID,EmployeeControl.ControlType AS EctrType FROM Activity "
                        ls_SQL = ls_SQL & " INNER JOIN EmployeeControl ON Activity.ActivityID = EmployeeControl.ControlID "
                        ' The expense half uses the same column aliases, so the two halves line up
                        ' by position for the UNION.
                        ls_SQL = ls_SQL & " UNION Select ExpID as ActivityID,ExpDescription as Description,IsInactive as InActive,EmployeeControl.EmployeeID AS EctrID,EmployeeControl.ControlType AS EctrType FROM Expense "
                        ls_SQL = ls_SQL & " INNER JOIN EmployeeControl ON Expense.ExpID = EmployeeControl.ControlID) "
                        ' Doubling apostrophes turns the user ID into a valid SQL string literal.
                        ' For example, O'Neil becomes 'O''Neil'. Control type 2 admits activities
                        ' and 3 admits expenses, and only rows with Inactive=0 pass.
                        ls_SQL = ls_SQL & " TimeExpenseID WHERE Inactive=0 AND EctrID='" & Replace(gs_UserID, "'", "''") & "' AND (EctrType=2 OR EctrType=3 )"
                    Else
                        ' With security off, or for the supervisor, every active activity and
                        ' expense code is listed without a join.
                        ls_SQL = "SELECT DISTINCT TimeExpenseID.ActivityID AS ID ,TimeExpenseID.Description"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM (Select Activity.ActivityID AS ActivityID,ActivityDescription AS Description,Isinactive as InActive FROM Activity "
                        ' UNION also removes duplicate rows, so an activity and an expense sharing
                        ' ID, description and inactive flag appear once.
                        ls_SQL = ls_SQL & "UNION Select ExpID as ActivityID,ExpDescription as Description,IsInactive as InActive FROM Expense) TimeExpenseID "
                        ls_SQL = ls_SQL & "WHERE Inactive=0 "
                    End If
                ' Two captions share this branch: the bare activity caption and the
                ' time-entry-prefixed one. Both resolve to the same Activity list.
                Case gs_ActivityCode_CusLabels(0) & " ID", gs_TimeEntry_CusLabels(0) & " " & gs_ActivityCode_CusLabels(0) & " ID"
                    ' Returned in slot 1 for the caller. The expense-code branch further down does
                    ' not set it.
                    ls_TableName = "Activity"
                    If gs_SecurityOn And Not gs_UserID.ToUpper = "SUPERVISOR" Then
                        ' The restricted variant admits activities assigned to the current user
                        ' through EmployeeControl rows with ControlType 2.
                        ls_SQL = "SELECT ActivityID AS [Activity ID], ActivityDescription AS [Activity Description]"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Activity "
                        ls_SQL = ls_SQL & " INNER JOIN EmployeeControl ON Activity.ActivityID = EmployeeControl.ControlID "
                        ls_SQL = ls_SQL & " WHERE ((EmployeeControl.EmployeeID='" & Replace(gs_UserID, "'", "''") & "') AND (EmployeeControl.ControlType=2)) "
                        ' Rows with a NULL inactive flag count as active here.
                        ls_SQL = ls_SQL & " AND (isInActive = 0 OR isInActive IS NULL) "
                        ls_SQL = ls_SQL & " ORDER BY ActivityID "
                    Else
                        ' Without restriction the filter is isInActive=0, so only rows with an
                        ' explicit 0 pass.
                        ls_SQL = "SELECT ActivityID AS [Activity ID], ActivityDescription AS [Activity Description]"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Activity WHERE isInActive=0 ORDER BY ActivityID;"
                    End If

                ' For example, if ActivityBillable holds -1 and 0, the list has two rows: 'Yes
                ' (Billable Activities Only)' with -1 and 'No (Non-Billable Activities Only)' with
                ' 0. DISTINCT works on the caption and value pair, so a stray value such as 1
                ' would give a second 'No' row.
                Case gs_ActivityCode_CusLabels(0) & " Billable"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ' Access IIF treats a NULL comparison as false, so NULL flags also fall
                        ' into the 'No' caption.
                        ls_SQL = "SELECT DISTINCT IIF(ActivityBillable=-1,'Yes (Billable Activities Only)','No (Non-Billable Activities Only)') AS [Activity Is Billable],ActivityBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Activity WHERE isInActive=0 ORDER BY ActivityBillable;"
                    Else
                        ' The CASE form maps only -1 to Yes. Every other value, NULL included,
                        ' goes to the ELSE caption, matching the IIF behaviour.
                        ls_SQL = "SELECT DISTINCT CASE ActivityBillable WHEN -1 THEN 'Yes (Billable Activities Only)' ELSE 'No (Non-Billable Activities Only)' END AS [Activity Is Billable],ActivityBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Activity WHERE isInActive=0 ORDER BY ActivityBillable;"
                    End If

                ' Group lists return the group key followed by its descriptive text, ordered by
                ' key, with both flags left at 0.
                Case gs_ActivityCode_CusLabels(0) & " Group"
                    ls_SQL = "SELECT AGID AS [Activity Group ID], AGDesc AS Description"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM ActivityGroup ORDER BY AGID;"

                ' Shares one Budget list between the bare budget caption and the project-prefixed
                ' caption.
                Case gs_Budget_Cuslabels(0) & " ID", gs_Project_CusLabels(0) & " " & gs_Budget_Cuslabels(0) & " ID"
                    ls_SQL = "SELECT BudgetID AS [Budget ID], BudgetGroupDesc AS Description"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Budget ORDER BY BudgetID;"

                ' Four captions (bare, Payment, Project and Transaction prefixed) all read the
                ' full Client table ordered by ClientID.
                Case gs_Client_CusLabels(0) & " ID", "Payment " & gs_Client_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " " & gs_Client_CusLabels(0) & " ID", "Transaction " & gs_Client_CusLabels(0) & " ID"
                    ls_TableName = "Client"
                    ls_SQL = "SELECT ClientID AS [Client ID], ClientCompany AS [Client Company]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Client ORDER BY ClientID;"

                ' Excludes both NULL and empty zip codes, so blank entries never show up as a
                ' selectable value.
                Case gs_Client_CusLabels(0) & " Zip Code"
                    ls_SQL = "SELECT DISTINCT ClientZip AS [Client Zip Code]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Client WHERE ClientZip IS NOT NULL AND ClientZip <> '' ORDER BY ClientZip;"

                Case gs_Client_CusLabels(0) & " Group"
                    ls_SQL = "SELECT CGID AS [Client Group ID], CGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM ClientGroup ORDER BY CGID;"

                ' Every employee-related caption listed here shares the same query over all
                ' Employee rows, whether a manager, a time-entry employee, a P&L employee or an
                ' allocation employee. Vendors stored in Employee are included, since there is no
                ' IsSub filter.
                Case gs_Employee_CusLabels(0) & " ID", gs_ExpenseLog_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " Manager", gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID", "Time Expense " & gs_Employee_CusLabels(0) & " ID", gs_Client_CusLabels(0) & " Manager", gs_Project_CusLabels(0) & " Journal " & gs_Employee_CusLabels(0) & " ID", gs_Employee_CusLabels(0) & " Manager", "PL Cash " & gs_Employee_CusLabels(0) & " ID", "PL Accrual " & gs_Employee_CusLabels(0) & " ID", "Allocation " & gs_Employee_CusLabels(0) & " ID", gs_ExpenseLog_CusLabels(0) & " Employee ID"
                    ls_TableName = "Employee"
                    ls_SQL = "SELECT EmployeeID AS [Employee ID], EmpLName AS [Last Name]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Employee ORDER BY EmployeeID;"

                ' Writes literal zeros for CustomValues and IsNumericValue instead of the
                ' variables. The result is the same, since neither is changed in this branch.
                Case gs_Employee_CusLabels(0) & " Department"
                    ls_SQL = "SELECT DISTINCT EmpDepartment AS [Employee Department]," & "0 As Sel, " & pComboOrder & " as ComboOrder, 0 as CustomValues, 0 as IsNumericValue" & " FROM Employee WHERE EmpDepartment IS NOT NULL ORDER BY EmpDepartment;"

                Case gs_Employee_CusLabels(0) & " Title"
                    ' Distinct non-NULL titles from Employee. Empty strings are not filtered out,
                    ' unlike the zip-code list.
                    ls_SQL = "SELECT DISTINCT EmpTitle AS [Employee Title]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Employee EmpTitle WHERE EmpTitle IS NOT NULL ORDER BY EmpTitle"

                Case gs_Employee_CusLabels(0) & " Group"
                    ls_SQL = "SELECT EGID AS [Employee Group ID], EGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM EmployeeGroup ORDER BY EGID;"

                ' Reads EmployeeGroup but keeps only rows whose IsVendorGroup equals -1.
                Case gs_Vendor_CusLabels(0) & " Group"
                    ls_SQL = "SELECT EGID AS [Vendor Group ID], EGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM EmployeeGroup WHERE IsVendorGroup = -1 ORDER BY EGID;"

                ' The expense-code captions reuse the activity pattern with ControlType 3 in the
                ' restricted variant. The unrestricted variant lists every Expense row, inactive
                ' ones included.
                Case gs_ExpenseCode_CusLabels(0) & " ID", gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID"
                    If gs_SecurityOn And Not gs_UserID.ToUpper = "SUPERVISOR" Then
                        ls_SQL = "SELECT ExpID AS [Expense ID], ExpDescription As Description"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense "
                        ls_SQL = ls_SQL & " INNER JOIN EmployeeControl ON Expense.ExpID = EmployeeControl.ControlID "
                        ' Control type 3 ties expense codes to the current user, quoted with
                        ' doubled apostrophes.
                        ls_SQL = ls_SQL & " WHERE ((EmployeeControl.EmployeeID='" & Replace(gs_UserID, "'", "''") & "') AND (EmployeeControl.ControlType=3)) "
                        ls_SQL = ls_SQL & " AND (isInActive = 0 OR isInActive IS NULL) "
                        ls_SQL = ls_SQL & " ORDER BY ExpID "
                    Else
                        ls_SQL = "SELECT ExpID AS [Expense ID], ExpDescription AS Description"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense ORDER BY ExpID;"
                    End If

                Case gs_ExpenseCode_CusLabels(0) & " Group"
                    ls_SQL = "SELECT XGID AS [Expense Group ID], XGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM ExpenseGroup ORDER BY XGID;"

                ' Billable status of logged expenses, read from ExpenseLog rather than the Expense
                ' code table. There is no NULL filter, so a NULL ELBillable shows under the 'No'
                ' caption.
                Case gs_ExpenseLog_CusLabels(0) & " Billable"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELBillable=-1,'Yes (Billable Expenses Only)','No (Non-Billable Expenses Only)') AS [Expense Is Billable],ELBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY ELBillable;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE ELBillable WHEN -1 THEN 'Yes (Billable Expenses Only)' ELSE 'No (Non-Billable Expenses Only)' END AS [Expense Is Billable],ELBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY ELBillable;"
                    End If

                ' ELBilled is compared with the text 'P', so IsNumericValue stays 0 while
                ' CustomValues becomes -1. Any non-NULL value other than 'P' shows as un-billed.
                Case gs_ExpenseLog_CusLabels(0) & " Billed"
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELBilled='P','Yes (Billed Expenses Only)','No (Un-billed Expenses Only)') AS [Expense Items Billed],ELBilled"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ' Jet form of the NOT NULL test uses the ISNULL function. The CASE variant
                        ' below spells it IS NOT NULL.
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE NOT ISNULL(ELBilled) ORDER BY ELBilled Desc;"
                    Else
                        ' Note the column alias here is [Expense Items_Billed], while the JET
                        ' variant uses [Expense Items Billed].
                        ls_SQL = "SELECT DISTINCT CASE ELBilled WHEN 'P' THEN 'Yes (Billed Expenses Only)' ELSE 'No (Un-billed Expenses Only)' END AS [Expense Items_Billed],ELBilled"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE ELBilled IS NOT NULL ORDER BY ELBilled Desc;"
                    End If
                ' DataTbl 'TE' takes the time-entry label; every other value, NULL included, takes
                ' the expense-log label. Both labels are spliced into the SQL as quoted literals
                ' at call time.
                Case "Time Expense Type"
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(DataTbl='TE','" & gs_TimeEntry_CusLabels(0) & "','" & gs_ExpenseLog_CusLabels(0) & "') AS [Time Expense Type],Datatbl"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE DataTbl WHEN 'TE' THEN '" & gs_TimeEntry_CusLabels(0) & "' ELSE '" & gs_ExpenseLog_CusLabels(0) & "' END AS [Time Expense Type],Datatbl"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense;"
                    End If

                ' ExpType 0 reads 'Other Charge' and 1 reads 'Inventory'. Every other non-NULL
                ' value, such as 2, reads 'Non-Inventory'. The caption column alias uses the
                ' current expense-log label.
                Case gs_ExpenseLog_CusLabels(0) & " Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1

                    If lb_isNumericValue Then
                        ' The nested IIF checks 0 first, then 1, then falls back to
                        ' 'Non-Inventory'.
                        ls_SQL = "SELECT DISTINCT IIF(ExpType=0,'Other Charge',IIF(ExpType=1, 'Inventory' ,'Non-Inventory')) AS [" & gs_ExpenseLog_CusLabels(0) & " Type],ExpType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog    WHERE ExpType IS NOT NULL   Order by ExpType;"


                    Else
                        ' The nested CASE is built from concatenated pieces: the outer WHEN
                        ' handles 0, and the inner CASE splits 1 from everything else.
                        ls_SQL = "SELECT DISTINCT CASE " & " WHEN ExpType= 0 THEN 'Other Charge' ELSE " & " CASE WHEN ExpType=1 THEN 'Inventory'" & " ELSE 'Non-Inventory' END" & " END " & " AS " & " [" & gs_ExpenseLog_CusLabels(0) & " Type],ExpType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog   WHERE ExpType IS NOT NULL    Order By ExpType ;"
                    End If

                ' Same ExpType mapping, read from the Expense code table with the expense-code
                ' label in the alias.
                Case gs_ExpenseCode_CusLabels(0) & " Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1

                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ExpType=0,'Other Charge',IIF(ExpType=1, 'Inventory' ,'Non-Inventory')) AS [" & gs_ExpenseCode_CusLabels(0) & " Type],ExpType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense   WHERE ExpType IS NOT NULL   Order by ExpType;"


                    Else
                        ls_SQL = "SELECT DISTINCT CASE " & " WHEN ExpType =0 THEN 'Other Charge' ELSE " & " CASE WHEN ExpType=1 THEN 'Inventory'" & " ELSE 'Non-Inventory' END" & " END" & " AS" & " [" & gs_ExpenseCode_CusLabels(0) & " Type],ExpType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense    WHERE ExpType IS NOT NULL    Order By ExpType ;"
                    End If


                ' Identical SQL to the expense-code ID branch, but it also returns "Expense" in
                ' slot 1.
                Case gs_ExpenseLog_CusLabels(0) & " ID"
                    ls_TableName = "Expense"
                    If gs_SecurityOn And Not gs_UserID.ToUpper = "SUPERVISOR" Then
                        ls_SQL = "SELECT ExpID AS [Expense ID], ExpDescription AS Description"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Expense "
                        ls_SQL = ls_SQL & " INNER JOIN EmployeeControl ON Expense.ExpID = EmployeeControl.ControlID "
                        ls_SQL = ls_SQL & " WHERE ((EmployeeControl.EmployeeID='" & Replace(gs_UserID, "'", "''") & "') AND (EmployeeControl.ControlType=3)) "
                        ls_SQL = ls_SQL & " AND (isInActive = 0 OR isInActive IS NULL) "
                        ls_SQL = ls_SQL & " ORDER BY ExpID "
                    Else
                        ls_SQL = "SELECT ExpID AS [Expense ID], ExpDescription AS Description"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Expense ORDER BY ExpID;"
                    End If

                ' Label index 1 of the expense-log array names the first flag column, ELFlag1.
                ' Indexes 2 and 3 map to ELFlag2 and ELFlag3 in the next two branches.
                Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(1)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELFlag1=-1,'Yes (Flag1 Checked)','No (Flag1 Unchecked)') AS [Flag1 Status],ELFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog  WHERE ELFlag1 IS NOT NULL ORDER BY ELFlag1;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE ELFlag1 WHEN -1 THEN 'Yes (Flag1 Checked)' ELSE 'No (Flag1 Unchecked)' END AS [Flag1 Status],ELFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog  WHERE ELFlag1 IS NOT NULL ORDER BY ELFlag1;"
                    End If

                ' Second expense-log flag, with NULL rows excluded before mapping.
                Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(2)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELFlag2=-1,'Yes (Flag2 Checked)','No (Flag2 Unchecked)') AS [Flag2 Status],ELFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog  WHERE ELFlag2 IS NOT NULL ORDER BY ELFlag2;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE ELFlag2 WHEN -1 THEN 'Yes (Flag2 Checked)' ELSE 'No (Flag2 Unchecked)' END AS [Flag2 Status],ELFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog  WHERE ELFlag2 IS NOT NULL ORDER BY ELFlag2;"
                    End If


                ' Third expense-log flag. The flag number shown in the caption is fixed and does
                ' not depend on the label text.
                Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(3)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELFlag3=-1,'Yes (Flag3 Checked)','No (Flag3 Unchecked)') AS [Flag3 Status],ELFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog  WHERE ELFlag3 IS NOT NULL ORDER BY ELFlag3;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE ELFlag3 WHEN -1 THEN 'Yes (Flag3 Checked)' ELSE 'No (Flag3 Unchecked)' END AS [Flag3 Status],ELFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE ELFlag3 IS NOT NULL ORDER BY ELFlag3;"
                    End If


                ' Approval of logged expenses is read from ELPosted, and -1 means approved.
                Case gs_ExpenseLog_CusLabels(0) & " Approved"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELPosted=-1,'Yes (Approved Expenses Only)','No (Unapproved Expenses Only)') AS [Expense Is Posted],ELPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY ELPosted;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE ELPosted WHEN -1 THEN 'Yes (Approved Expenses Only)' ELSE 'No (Unapproved Expenses Only)' END AS [Expense Is Posted],ELPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY ELPosted;"
                    End If

                ' Fourteen captions from ledger, budget, purchase-order, P&L and allocation
                ' screens all produce the same project list and return "Project" in slot 1.
                Case gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " ID", gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID", "Transaction " & gs_Project_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " ID (PC)", "Time Expense " & gs_Project_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " Journal " & gs_Project_CusLabels(0) & " ID", gs_PO_Cuslabels(0) & " " & gs_Project_CusLabels(0) & " ID", "PL Cash " & gs_Project_CusLabels(0) & " ID", "PL Accrual " & gs_Project_CusLabels(0) & " ID", "Budget " & gs_Project_CusLabels(0) & " ID", "Budget_1 " & gs_Project_CusLabels(0) & " ID", gs_PO_Cuslabels(0) & " Detail " & gs_Project_CusLabels(0) & " ID", "Allocation " & gs_Project_CusLabels(0) & " ID"
                    ls_TableName = "Project"
                    If gs_SecurityOn And Not gs_UserID.ToUpper = "SUPERVISOR" Then
                        ls_SQL = "SELECT ProjectID AS [Project ID], ProjectName AS [Project Name]"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Project INNER JOIN EmployeeControl ON Project.ProjectID = EmployeeControl.ControlID "
                        ' The restricted variant keeps projects linked to the current user by
                        ' ControlType 1. It has no ORDER BY and no inactive filter, so row order
                        ' is whatever the engine returns.
                        ls_SQL = ls_SQL & " WHERE (EmployeeControl.EmployeeID='" & Replace(gs_UserID, "'", "''") & "') AND (EmployeeControl.ControlType=1) "
                    Else
                        ls_SQL = "SELECT ProjectID AS [Project ID], ProjectName AS [Project Name]"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ' Unrestricted list of every project ordered by ID.
                        ls_SQL = ls_SQL & " FROM Project ORDER BY ProjectID;"
                    End If

                ' Joins Project to a second copy of itself, aliased Q, to fetch the name of each
                ' parent project. DISTINCT collapses children that share a parent, and projects
                ' whose parent ID has no matching row drop out of the inner join.
                Case "Parent " & gs_Project_CusLabels(0) & " ID"
                    ls_SQL = "Select DISTINCT ParentProjectID AS [Parent Project ID],Q.ProjectName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Project INNER JOIN (Select ProjectID,ProjectName FROM Project ) AS Q ON Project.ParentProjectID=Q.ProjectID WHERE ProjectIsPhase IS NOT NULL OR ProjectIsPhase = 0 ;"

                ' Two captions share the fee-schedule list, which keeps rows with a NULL status or
                ' the exact status 'Active'.
                Case "Fee Schedule ID", gs_Project_CusLabels(0) & " Fee Schedule"
                    ls_SQL = "SELECT FSID AS [Fee Schedule ID], FSName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM FeeSchedule  WHERE (status IS NULL OR status = 'Active') ORDER BY FSID;"


                ' Returns raw payment IDs together with their client IDs, with no caption
                ' translation.
                Case "Payment ID"
                    ls_SQL = "SELECT PayID, ClientID"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Payment ORDER BY PayID;"


                ' Retainer flag on payments. No NULL filter applies, so NULLs land under the 'No'
                ' caption.
                Case "Payment Retainer"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(PayRetainer=-1,'Yes (Retainer Payments Only)','No (Non-Retainer Payments Only)') AS [Payment Is Retainer],PayRetainer"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Payment ORDER BY PayRetainer;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE PayRetainer WHEN -1 THEN 'Yes (Retainer Payments Only)' ELSE 'No (Non-Retainer Payments Only)' END AS [Payment Is Retainer],PayRetainer"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Payment ORDER BY PayRetainer;"
                    End If

                ' Distinct non-NULL contract types, taken straight from the stored text.
                Case gs_Project_CusLabels(0) & " Contract Type"
                    ls_SQL = "SELECT DISTINCT ProjectConType AS [Project Contract Type]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Project WHERE ProjectConType IS NOT NULL ORDER BY ProjectConType;"



                ' Distinct non-NULL project statuses, as stored.
                Case gs_Project_CusLabels(0) & " Status"
                    ls_SQL = "SELECT DISTINCT ProjectStatus AS [Project Status]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Project WHERE ProjectStatus IS NOT NULL ORDER BY ProjectStatus;"

                ' Project groups by key with their names.
                Case gs_Project_CusLabels(0) & " Group"
                    ls_SQL = "SELECT PGID AS [Project Group ID], PGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM ProjectGroup ORDER BY PGID;"

                ' The caption uses the expense-code label, but the values come from the
                ' Reimbursable column of ExpenseLog.
                Case gs_ExpenseCode_CusLabels(0) & " Reimbursable"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(Reimbursable=-1,'Yes (Reimbursable Expenses Only)','No (Non-Reimbursable Expenses Only)') AS [Expense Is Reimbursable],Reimbursable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY Reimbursable;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE Reimbursable WHEN -1 THEN 'Yes (Reimbursable Expenses Only)' ELSE 'No (Non-Reimbursable Expenses Only)' END AS [Expense Is Reimbursable],Reimbursable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog ORDER BY Reimbursable;"
                    End If

                ' Time-entry billable flag TEBill, -1 meaning billable, read from TimeEntry.
                Case gs_TimeEntry_CusLabels(0) & " Bill"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEBill=-1,'Yes (Billable Time Entries Only)','No (Non-Billable Time Entries Only)') AS [TimeEntries Billable],TEBill"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry ORDER BY TEBill;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEBill WHEN -1 THEN 'Yes (Billable Time Entries Only)' ELSE 'No (Non-Billable Time Entries Only)' END AS [TimeEntries Billable],TEBill"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry ORDER BY TEBill;"
                    End If

                ' Same TEBill mapping, read from the combined TimeExpense source.
                Case "Time Expense Billable"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEBill=-1,'Yes (Billable Time Expense Only)','No (Non-Billable Time Expense Only)') AS [TimeExpense Billable],TEBill"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense ORDER BY TEBill;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEBill WHEN -1 THEN 'Yes (Billable Time Expense Only)' ELSE 'No (Non-Billable Time Expense Only)' END AS [TimeExpense Billable],TEBill"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense ORDER BY TEBill;"
                    End If

                ' Treats both -1 and 1 as paid, so a table holding -1, 0 and 1 yields three rows.
                ' The rows for -1 and 1 both read 'Yes (Expenses Paid)' and the 0 row reads 'No'.
                Case gs_ExpenseCode_CusLabels(0) & " Paid to Employee"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ELPaid=-1 OR ELPaid=1,'Yes (Expenses Paid)','No (Expenses Not Paid)') AS [Expense Paid],ELPaid"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE ELPaid IS NOT NULL ORDER BY ELPaid;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE WHEN ELPaid=-1 OR ELPaid=1 THEN 'Yes (Expenses Paid)' ELSE 'No (Expenses Not Paid)' END AS [Expense Paid],ELPaid"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE ELPaid IS NOT NULL ORDER BY ELPaid;"
                    End If

                ' Product flag read from ExpenseLog, with NULL rows excluded. This statement has
                ' no trailing semicolon, unlike most.
                Case gs_ExpenseCode_CusLabels(0) & " is Product"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsProduct=-1,'Yes','No') AS [Expense Is Product],IsProduct"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE NOT ISNULL(IsProduct) ORDER BY IsProduct"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE IsProduct WHEN -1 THEN 'Yes' ELSE 'No' END AS [Expense Is Product],IsProduct"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM ExpenseLog WHERE IsProduct IS NOT NULL ORDER BY IsProduct"
                    End If

                ' ExpBillable on the Expense code table, limited to rows whose isInActive is
                ' exactly 0.
                Case gs_ExpenseCode_CusLabels(0) & " Billable"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(ExpBillable=-1,'Yes (Billable Expenses Only)','No (Non-Billable Expenses Only)') AS [Expense Is Billable],ExpBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense WHERE isInActive=0 ORDER BY ExpBillable;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE ExpBillable WHEN -1 THEN 'Yes (Billable Expenses Only)' ELSE 'No (Non-Billable Expenses Only)' END AS [Expense Is Billable],ExpBillable"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense WHERE isInActive=0 ORDER BY ExpBillable;"
                    End If

                ' Text code 'P' reads billed and every other code un-billed. The descending sort
                ' follows the raw stored code.
                Case gs_TimeEntry_CusLabels(0) & " Bill Status"
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEBillStatus='P','Billed Time Entries Only','Un-billed Time Entries Only') AS [TimeEntries Bill Status],TEBillStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE NOT ISNULL(TEBillStatus) ORDER BY TEBillStatus DESC;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEBillStatus WHEN 'P' THEN 'Billed Time Entries Only' ELSE 'Un-billed Time Entries Only' END AS [TimeEntries Bill Status],TEBillStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE TEBillStatus IS NOT NULL ORDER BY TEBillStatus DESC;"
                    End If

                ' Same 'P' rule for the combined TimeExpense source.
                Case "Time Expense Bill Status"
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEBillStatus='P','Billed Time&Expense Only','Un-billed Time&Expense Only') AS [TimeExpense Bill Status],TEBillStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE NOT ISNULL(TEBillStatus) ORDER BY TEBillStatus DESC;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEBillStatus WHEN 'P' THEN 'Billed Time&Expense Only' ELSE 'Un-billed Time&Expense Only' END AS [TimeExpense Bill Status],TEBillStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE TEBillStatus IS NOT NULL ORDER BY TEBillStatus DESC;"
                    End If

                ' TEXtraWork -1 marks extra time. Column name casing differs between lines, which
                ' Jet and SQL Server identifiers tolerate.
                Case gs_TimeEntry_CusLabels(0) & " Extra Work"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEXtraWork=-1,'Yes (Time Entry Extra Time Only)','No (Time Entry Regular Time Only)') AS [Time Entry Type],TExtraWork"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE NOT ISNULL(TEXtraWork) ORDER BY TExtrawork;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEXtraWork WHEN -1 THEN 'Yes (Time Entry Extra Time Only)' ELSE 'No (Time Entry Regular Time Only)' END AS [Time Entry Type],TExtraWork"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE TEXtraWork IS NOT NULL ORDER BY TExtrawork;"
                    End If

                ' IsSub -1 marks vendor entries; any other non-NULL value shows as employee
                ' entries.
                Case "Time Expense is Vendor"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsSub=-1,'Yes (Vendor Entries Only)','No (Employee Entries Only)') AS [TimeExpense Type],IsSub"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE NOT ISNULL(IsSub) ORDER BY IsSub;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE IsSub WHEN -1 THEN 'Yes (Vendor Entries Only)' ELSE 'No (Employee Entries Only)' END AS [TimeExpense Type],IsSub"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE IsSub IS NOT NULL ORDER BY IsSub;"
                    End If

                ' Extra-work flag from TimeExpense under its own caption text.
                Case "Time Expense Extra"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEXtraWork=-1,'Yes (Extra Time Only)','No (Regular Time Only)') AS [Time Expense Type],TExtraWork"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE NOT ISNULL(TEXtraWork) ORDER BY TExtrawork;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEXtraWork WHEN -1 THEN 'Yes (Extra Time Only)' ELSE 'No (Regular Time Only)' END AS [Time Expense Type],TExtraWork"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE TEXtraWork IS NOT NULL ORDER BY TExtrawork;"
                    End If

                ' The caption says Time Expense, but the values are read from
                ' TimeEntry.TEMemoExists.
                Case "Time Expense Memo Exists"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEMemoExists=-1,'Yes (Entries with memo Only)','No (Entries without memo Only)') AS [TimeEntry Memo],TEMemoExists"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE NOT ISNULL(TEMemoExists) ORDER BY TEMemoExists;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEMemoExists WHEN -1 THEN 'Yes (Entries with memo Only)' ELSE 'No (Entries without memo Only)' END  AS [TimeEntry Memo],TEMemoExists"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE TEMemoExists IS NOT NULL ORDER BY TEMemoExists;"
                    End If

                ' Inactive flag of expense codes. -1 reads inactive; 0 or any other non-NULL value
                ' reads active.
                Case gs_ExpenseCode_CusLabels(0) & " Is Inactive"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsInActive=-1,'Yes (Inactive Expenses Only)','No (Active Expenses Only)') AS [Expense Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense WHERE NOT ISNULL(IsInActive) ORDER BY IsInActive;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE IsInActive WHEN -1 THEN 'Yes (Inactive Expenses Only)' ELSE 'No (Active Expenses Only)' END AS [Expense Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Expense WHERE IsInActive IS NOT NULL ORDER BY IsInActive;"

                    End If

                ' Same inactive mapping for activities.
                Case gs_ActivityCode_CusLabels(0) & " Is Inactive"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsInActive=-1,'Yes (Inactive Activities Only)','No (Active Activities Only)') AS [Activity Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Activity WHERE NOT ISNULL(IsInActive) ORDER BY IsInActive;"
                    Else
                        ls_SQL = "SELECT DISTINCT  CASE IsInActive WHEN -1 THEN 'Yes (Inactive Activities Only)' ELSE 'No (Active Activities Only)' END AS [Activity Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM Activity WHERE IsInActive IS NOT NULL ORDER BY IsInActive;"
                    End If

                ' Label indexes 1 to 3 of the time-entry array name TEFlag1 to TEFlag3 in this and
                ' the next two branches.
                Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(1)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag1=-1,'Yes (Flag1 Checked)','No (Flag1 Unchecked)') AS [Flag1 Status],TEFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag1 IS NOT NULL ORDER BY TEFlag1;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag1 WHEN -1 THEN 'Yes (Flag1 Checked)' ELSE 'No (Flag1 Unchecked)' END AS [Flag1 Status],TEFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag1 IS NOT NULL ORDER BY TEFlag1;"

                    End If

                ' Second time-entry flag, with NULLs excluded.
                Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(2)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag2=-1,'Yes (Flag2 Checked)','No (Flag2 Unchecked)') AS [Flag2 Status],TEFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag2 IS NOT NULL ORDER BY TEFlag2;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag2 WHEN -1 THEN 'Yes (Flag2 Checked)' ELSE 'No (Flag2 Unchecked)' END AS [Flag2 Status],TEFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag2 IS NOT NULL ORDER BY TEFlag2;"
                    End If
                ' Third time-entry flag, with NULLs excluded.
                Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(3)
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag3=-1,'Yes (Flag3 Checked)','No (Flag3 Unchecked)') AS [Flag3 Status],TEFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag3 IS NOT NULL ORDER BY TEFlag3;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag3 WHEN -1 THEN 'Yes (Flag3 Checked)' ELSE 'No (Flag3 Unchecked)' END AS [Flag3 Status],TEFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry  WHERE TEFlag3 IS NOT NULL ORDER BY TEFlag3;"

                    End If

                ' The three Time Expense Flag captions are fixed texts mapping to TEFlag1 to
                ' TEFlag3 of TimeExpense, with the same Yes/No captions as the time-entry flags.
                Case "Time Expense Flag 1"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag1=-1,'Yes (Flag1 Checked)','No (Flag1 Unchecked)') AS [Flag1 Status],TEFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag1 IS NOT NULL ORDER BY TEFlag1;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag1 WHEN -1 THEN 'Yes (Flag1 Checked)' ELSE 'No (Flag1 Unchecked)' END AS [Flag1 Status],TEFlag1"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag1 IS NOT NULL ORDER BY TEFlag1;"

                    End If

                ' Second flag from TimeExpense.
                Case "Time Expense Flag 2"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag2=-1,'Yes (Flag2 Checked)','No (Flag2 Unchecked)') AS [Flag2 Status],TEFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag2 IS NOT NULL ORDER BY TEFlag2;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag2 WHEN -1 THEN 'Yes (Flag2 Checked)' ELSE 'No (Flag2 Unchecked)' END AS [Flag2 Status],TEFlag2"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag2 IS NOT NULL ORDER BY TEFlag2;"

                    End If
                ' Third flag from TimeExpense.
                Case "Time Expense Flag 3"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEFlag3=-1,'Yes (Flag3 Checked)','No (Flag3 Unchecked)') AS [Flag3 Status],TEFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag3 IS NOT NULL ORDER BY TEFlag3;"

                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEFlag3 WHEN -1 THEN 'Yes (Flag3 Checked)' ELSE 'No (Flag3 Unchecked)' END AS [Flag3 Status],TEFlag3"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense  WHERE TEFlag3 IS NOT NULL ORDER BY TEFlag3;"

                    End If

                ' Four approval-status captions share this branch and all read TimeExpense. The
                ' caption column is aliased to pCombo itself, so the grid header repeats whichever
                ' caption was passed in.
                Case "Time Expense Approval Status", gs_TimeEntry_CusLabels(0) & " Approval Status", gs_ExpenseLog_CusLabels(0) & " Approval Status", gs_Vendor_CusLabels(0) & " Bill Approval Status"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ' Codes 0 to 4 map to No Status, Submitted, Approved, Forwarded and
                        ' Rejected. Access SWITCH returns NULL for any code outside that range, so
                        ' a code such as 5 appears with a NULL caption.
                        ls_SQL = "SELECT DISTINCT Switch(ApprovalStatus=0,'No Status',ApprovalStatus=1,'Submitted',ApprovalStatus=2,'Approved',ApprovalStatus=3,'Forwarded',ApprovalStatus=4,'Rejected')"
                        ls_SQL = ls_SQL & " AS [" & pCombo & "],ApprovalStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE (ApprovalStatus Is Not NULL) "
                        ls_SQL = ls_SQL & "ORDER BY ApprovalStatus;"


                    Else
                        ' A CASE without ELSE likewise yields NULL for codes other than 0 to 4.
                        ' This variant ends without an ORDER BY.
                        ls_SQL = "Select DISTINCT CASE ApprovalStatus "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'No Status' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Submitted' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Approved' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Forwarded' "
                        ls_SQL = ls_SQL & "WHEN 4 THEN 'Rejected' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "AS [" & pCombo & "],ApprovalStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE (ApprovalStatus Is Not NULL)"

                    End If

                ' Same five approval codes for invoices, read from TransactionTable under a fixed
                ' column alias. The order of the SWITCH pairs does not change the mapping, since
                ' each pair tests a distinct value.
                Case "Invoice Approval Status"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT Switch(ApprovalStatus=0,'No Status',ApprovalStatus=1,'Submitted',ApprovalStatus=2,'Approved',ApprovalStatus=4,'Rejected',ApprovalStatus=3,'Forwarded')"
                        ls_SQL = ls_SQL & " AS [Invoice Approval Status],ApprovalStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TransactionTable WHERE (ApprovalStatus Is Not NULL) "
                        ls_SQL = ls_SQL & "ORDER BY ApprovalStatus;"


                    Else
                        ls_SQL = "Select DISTINCT CASE ApprovalStatus "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'No Status' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Submitted' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Approved' "
                        ls_SQL = ls_SQL & "WHEN 4 THEN 'Rejected' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Forwarded' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "AS [Invoice Approval Status],ApprovalStatus"

                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TransactionTable WHERE (ApprovalStatus Is Not NULL)"

                    End If

                ' TEOT -1 marks overtime entries in TimeEntry.
                Case gs_TimeEntry_CusLabels(0) & " OT"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEOT=-1,'Yes (Overtime Only)','No (Regular Time Only)') AS [TimeEntry Type],TEOT"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE NOT ISNULL(TEOT) ORDER BY TEOT;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEOT WHEN -1 THEN 'Yes (Overtime Only)' ELSE 'No (Regular Time Only)' END AS [TimeEntry Type],TEOT"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeEntry WHERE TEOT IS NOT NULL ORDER BY TEOT;"
                    End If

                ' Overtime flag from TimeExpense.
                Case "Time Expense Overtime"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEOT=-1,'Yes (Overtime Only)','No (Regular Time Only)') AS [TimeExpense Type],TEOT"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE NOT ISNULL(TEOT) ORDER BY TEOT;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEOT WHEN -1 THEN 'Yes (Overtime Only)' ELSE 'No (Regular Time Only)' END AS [TimeExpense Type],TEOT"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TimeExpense WHERE TEOT IS NOT NULL ORDER BY TEOT;"
                    End If
                ' TEPosted -1 means approved; NULL rows are excluded.
                Case gs_TimeEntry_CusLabels(0) & " Approved"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEPosted=-1,'Yes (Approved Time Entries Only)','No (Unapproved Time Entries Only)') AS [Time Entries Approval Status],TEPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM TimeEntry WHERE TEPosted IS NOT NULL ORDER BY TEPOSTED;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEPosted WHEN -1 THEN 'Yes (Approved Time Entries Only)' ELSE 'No (Unapproved Time Entries Only)' END AS [Time Entries Approval Status],TEPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM TimeEntry WHERE TEPosted IS NOT NULL ORDER BY TEPOSTED;"
                    End If

                ' Approved flag from TimeExpense.
                Case "Time Expense Approved"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(TEPosted=-1,'Yes (Approved Time & Expense Only)','No (Un-Approved Time & Expense Only)') AS [TimeExpense Approved Status],TEPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM TimeExpense WHERE TEPosted IS NOT NULL ORDER BY TEPOSTED;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE TEPosted WHEN -1 THEN 'Yes (Approved Time & Expense Only)' ELSE 'No (Un-Approved Time & Expense Only)' END AS [TimeExpense Approved Status],TEPosted"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM TimeExpense WHERE TEPosted IS NOT NULL ORDER BY TEPOSTED;"
                    End If

                ' Distinct non-NULL invoice numbers from TransactionTable, with no caption
                ' translation.
                Case "Invoice Number"
                    ls_SQL = "SELECT DISTINCT TransactionInvNum AS [Invoice Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM TransactionTable WHERE TransactionInvNum IS NOT NULL ORDER BY TransactionInvNum;"

                ' Distinct payment IDs referenced by transactions.
                Case "Transaction Pay ID"
                    ls_SQL = "SELECT DISTINCT PayID"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM TransactionTable WHERE PayID IS NOT NULL ORDER BY PayID;"

                ' The five employee custom-field captions pair the employee label with labels 3 to
                ' 7. For example, if label 0 were "Staff" and label 4 "Badge", pCombo "Staff
                ' Badge" selects EmpOther2.
                Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3), gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4), gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5), gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6), gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7)

                    Select Case pCombo
                        Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3)
                            ls_EmpField = "EmpOther1"
                        Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4)
                            ls_EmpField = "EmpOther2"
                        Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5)
                            ls_EmpField = "EmpOther3"
                        Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6)
                            ls_EmpField = "EmpOther4"
                        Case gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7)
                            ls_EmpField = "EmpOther5"
                    End Select
                    ' Builds a distinct list of the chosen column, excluding NULL and empty
                    ' strings. No ORDER BY is added.
                    ls_SQL = "SELECT DISTINCT " & ls_EmpField & " "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Employee "
                    ls_SQL = ls_SQL & "WHERE (" & ls_EmpField & " IS NOT NULL) "
                    ls_SQL = ls_SQL & "AND (" & ls_EmpField & " <> '');"

                ' Client labels 1 to 5 map in order to ClientOther1 to ClientOther5.
                Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1), gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2), gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3), gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4), gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5)

                    Select Case pCombo
                        Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1)
                            ls_ClientField = "ClientOther1"
                        Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2)
                            ls_ClientField = "ClientOther2"
                        Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3)
                            ls_ClientField = "ClientOther3"
                        Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4)
                            ls_ClientField = "ClientOther4"
                        Case gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5)
                            ls_ClientField = "ClientOther5"
                    End Select
                    ' Same NULL and empty-string exclusion for the chosen client column.
                    ls_SQL = "SELECT DISTINCT " & ls_ClientField & ""
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Client "
                    ls_SQL = ls_SQL & "WHERE (" & ls_ClientField & " IS NOT NULL) "
                    ls_SQL = ls_SQL & "AND (" & ls_ClientField & " <> '');"

                ' Project labels 1 to 7 map to ProjectOther1 to ProjectOther7.
                Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6), gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7)

                    Select Case pCombo
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1)
                            ls_ProjectField = "ProjectOther1"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2)
                            ls_ProjectField = "ProjectOther2"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3)
                            ls_ProjectField = "ProjectOther3"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4)
                            ls_ProjectField = "ProjectOther4"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5)
                            ls_ProjectField = "ProjectOther5"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6)
                            ls_ProjectField = "ProjectOther6"
                        Case gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7)
                            ls_ProjectField = "ProjectOther7"
                    End Select
                    ' Distinct non-blank values of the chosen project column, unsorted.
                    ls_SQL = "SELECT DISTINCT " & ls_ProjectField & " "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Project "
                    ls_SQL = ls_SQL & "WHERE (" & ls_ProjectField & " IS NOT NULL) "
                    ls_SQL = ls_SQL & "AND (" & ls_ProjectField & " <> '');"

                ' PayMethod holds text codes, so values are compared as strings such as '1' and
                ' 'A', and IsNumericValue stays 0.
                Case "Payment Method"
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ' Codes '1' and '13' take their captions from company label 21; '13'
                        ' prefixes it with "E-". Codes not in the SWITCH, such as '10', give a
                        ' NULL caption. No WHERE or ORDER BY is added.
                        ls_SQL = "Select DISTINCT " & _
                        "SWITCH(PayMethod='1','" & _
                        gs_Company_CusLabels(21) & "'," & "PayMethod='2','Cash',PayMethod='3','Credit '," & _
                        "PayMethod='4','Write-Off',PayMethod='5','Other',"
                        ls_SQL = ls_SQL & "PayMethod='6','Debit'," & "PayMethod='7','Credit-Card'," & _
                        "PayMethod='8','EFT',PayMethod='9','Money-Order'," & "PayMethod='A','Used-Retainer'," & _
                        "PayMethod='12','PayPal'," & "PayMethod='13','E-" & gs_Company_CusLabels(21) & "'," & _
                        "PayMethod='14','Wire Transfer'," & "PayMethod='11','NSF') " & "" & "As  [Payment Method],PayMethod "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Payment "

                    Else
                        ' The CASE variant lists the same codes. Any code not matched falls to
                        ' NULL, since there is no ELSE.
                        ls_SQL = "Select DISTINCT CASE PayMethod "
                        ls_SQL = ls_SQL & "WHEN '1' THEN '" & gs_Company_CusLabels(21) & "' "
                        ls_SQL = ls_SQL & "WHEN '2' THEN 'Cash' "
                        ls_SQL = ls_SQL & "WHEN '3' THEN 'Credit' "
                        ls_SQL = ls_SQL & "WHEN '4' THEN 'Write-Off' "
                        ls_SQL = ls_SQL & "WHEN '5' THEN 'Other' "
                        ls_SQL = ls_SQL & "WHEN '6' THEN 'Debit' "
                        ls_SQL = ls_SQL & "WHEN '7' THEN 'Credit-Card' "
                        ls_SQL = ls_SQL & "WHEN '8' THEN 'EFT' "
                        ls_SQL = ls_SQL & "WHEN '9' THEN 'Money-Order' "
                        ls_SQL = ls_SQL & "WHEN 'A' THEN 'Used-Retainer' "
                        ls_SQL = ls_SQL & "WHEN '11' THEN 'NSF' "
                        ls_SQL = ls_SQL & "WHEN '12' THEN 'PayPal' "
                        ls_SQL = ls_SQL & "WHEN '13' THEN 'E-" & gs_Company_CusLabels(21) & "' "
                        ls_SQL = ls_SQL & "WHEN '14' THEN 'Wire Transfer' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "As" & "  [Payment Method],PayMethod "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM Payment"

                    End If

                ' Bill rates are listed as plain numbers with no caption, so only IsNumericValue
                ' is set.
                Case "Time Expense Bill Rate"
                    li_IsBooleanValue = -1
                    ls_SQL = "SELECT DISTINCT TEBillRate AS [Bill Rate] "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM TimeExpense WHERE TEBillRate IS NOT NULL ORDER BY TEBillRate;"

                ' Cost rates are listed the same way, with NULLs excluded and ascending order.
                Case "Time Expense Cost Rate"
                    li_IsBooleanValue = -1
                    ls_SQL = "SELECT DISTINCT TECostRate  AS [Cost Rate]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM TimeExpense WHERE TECostRate IS NOT NULL ORDER BY TECostRate;"

                ' Distinct statuses from FeeSchedule. NULL is not excluded here, so a NULL status
                ' can appear as a row.
                Case "Fee Schedule Status"
                    ls_SQL = "SELECT DISTINCT Status "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM FeeSchedule ORDER BY Status"


                ' Same status list for expense fee schedules.
                Case "Expense Fee Schedule Status"
                    ls_SQL = "SELECT DISTINCT Status "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM FeeScheduleExp ORDER BY Status"

                ' Expense fee schedules with a NULL or 'Active' status, keyed by FSExpID.
                Case "Expense Fee Schedule ID"
                    ls_SQL = "SELECT FSExpID AS [Expense Fee Schedule ID], FSName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM FeeScheduleExp  WHERE (status IS NULL OR status = 'Active') ORDER BY FSExpID;"

                ' Distinct non-NULL client statuses.
                Case gs_Client_CusLabels(0) & " Status"
                    ls_SQL = "SELECT DISTINCT Status"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Client WHERE Status IS NOT NULL ORDER BY Status"


                ' Shows each journal type's Description as the caption with JType as the stored
                ' value, sorted by description.
                Case "Journal Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    ls_SQL = "SELECT DISTINCT Description AS [Journal Type],JType"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM  ProjectJournaltype ORDER BY Description"

                ' Distinct non-NULL employee statuses.
                Case gs_Employee_CusLabels(0) & " Status"
                    ls_SQL = "SELECT DISTINCT Status"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM Employee WHERE Status IS NOT NULL ORDER BY Status;"


                ' Separates vendor rows (IsSub -1) from employee rows in the Employee table, using
                ' the current vendor and employee labels in the captions. The alias has no space
                ' between the vendor label and "Records".
                Case gs_Vendor_CusLabels(0) & " Records"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsSub=-1,'Yes (" & gs_Vendor_CusLabels(0) & " Records Only)','No (" & gs_Employee_CusLabels(0) & " Records Only)') AS [" & gs_Vendor_CusLabels(0) & "Records],IsSub"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM Employee WHERE IsSub IS NOT NULL ORDER BY IsSub;"
                    Else
                        ls_SQL = "SELECT DISTINCT CASE IsSub WHEN -1 THEN 'Yes (" & gs_Vendor_CusLabels(0) & " Records Only)' ELSE 'No (" & gs_Employee_CusLabels(0) & " Records Only)' END AS [" & gs_Vendor_CusLabels(0) & "Records],IsSub"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "  FROM Employee WHERE IsSub IS NOT NULL ORDER BY IsSub;"
                    End If

                ' Seven account captions (general, debit, credit, deposit and P&L) share one
                ' account list.
                Case "Account ID", "Debit Account", "Credit Account", "Deposit To Account", "Deposit From Account", "PL Cash Account ID", "PL Accrual Account ID"
                    ls_SQL = "SELECT AccountID AS [Account ID],AccountName AS [Account Name],AccountTypeName AS [Type] "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ' The inner join drops accounts whose AccountTypeID has no row in
                    ' AccountTypeList. The sort expression comes from gf_SetAccountOrderBy, called
                    ' with both arguments False.
                    ls_SQL = ls_SQL & "FROM AccountList INNER JOIN AccountTypeList ON AccountList.AccountTypeID=AccountTypeList.AccountTypeID ORDER BY " & gf_SetAccountOrderBy(False, False) & ";"

                ' Account type names as captions with the type ID as the value.
                Case "Account Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    ls_SQL = "SELECT DISTINCT AccountTypeName AS [Account Type],AccountTypeID"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM  AccountTypeList ORDER BY AccountTypeName"

                ' Inactive flag of accounts: -1 reads inactive, and other non-NULL values read
                ' active.
                Case "Account Is Inactive"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsInActive=-1,'Yes (Inactive Accounts Only)','No (Active Accounts Only)') AS [Account Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM AccountList WHERE NOT ISNULL(IsInActive) ORDER BY IsInActive;"
                    Else
                        ls_SQL = "SELECT DISTINCT  CASE IsInActive WHEN -1 THEN 'Yes (Inactive Accounts Only)' ELSE 'No (Active Accounts Only)' END AS [Account Status],IsInActive"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM AccountList WHERE IsInActive IS NOT NULL ORDER BY IsInActive;"
                    End If

                ' Distinct non-NULL purchase-order numbers.
                Case gs_PO_Cuslabels(0) & " Number"
                    ls_SQL = "SELECT DISTINCT PONumber AS [Purchase Order Number] "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM PurchaseOrder WHERE PONumber IS NOT NULL ORDER BY PONumber;"

                ' Vendors are Employee rows whose IsSub is nonzero, so both -1 and 1 qualify.
                Case gs_Vendor_CusLabels(0) & " ID", gs_PO_Cuslabels(0) & " " & gs_Vendor_CusLabels(0) & " ID"
                    ls_SQL = "SELECT EmployeeID AS [Vendor ID], EmpLName AS [Last Name]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Employee WHERE IsSub <> 0 ORDER BY EmployeeID;"

                ' Distinct non-NULL vendor bill numbers.
                Case gs_Vendor_CusLabels(0) & " Bill Number"
                    ls_SQL = "SELECT DISTINCT BillNumber As [Vendor Bill Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM VendorBill WHERE BillNumber IS NOT NULL ORDER BY BillNumber;"

                ' IsLateFeeInvoice -1 marks late-fee invoices; other non-NULL values read as
                ' regular invoices.
                Case "Late Fee Invoices"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT IIF(IsLateFeeInvoice=-1,'Yes (Late Fee Invoices Only)','No (Regular Invoices Only)') AS [Show Late Fee Invoices],isLateFeeInvoice"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TransactionTable WHERE NOT ISNULL(IsLateFeeInvoice) ORDER BY IsLateFeeInvoice;"
                    Else
                        ls_SQL = "SELECT DISTINCT  CASE IsLateFeeInvoice WHEN -1 THEN 'Yes (Late Fee Invoices Only)' ELSE 'No (Regular Invoices Only)' END AS [Show Late Fee Invoices],isLateFeeInvoice"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM TransactionTable WHERE IsLateFeeInvoice IS NOT NULL ORDER BY IsLateFeeInvoice;"
                    End If

                Case gs_Vendor_CusLabels(0) & " Group"
                    ls_SQL = "SELECT EGID AS [Employee Group ID], EGName AS Name"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM EmployeeGroup WHERE IsVendorGroup <> 0 ORDER BY EGID;"

                ' Invoice numbers from RetainerHistory, excluding NULL.
                Case "Retainer Invoice Number"
                    ls_SQL = "SELECT DISTINCT TransactionInvNum AS [Retainer Invoice Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM RetainerHistory WHERE TransactionInvNum IS NOT NULL ORDER BY TransactionInvNum;"


                ' Entry types 0 to 3 and 17 map to Employees, Vendors, Clients, Projects and
                ' General. Any other type yields a NULL caption. No ORDER BY is added.
                Case "To Do Entry Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(EntryType=0,'Employees',EntryType=1,'Vendors',EntryType=2,'Clients',EntryType=3,'Projects',"
                        ls_SQL = "Select DISTINCT SWITCH(EntryType=0,'Employees',EntryType=1,'Vendors',EntryType=2,'Clients',EntryType=3,'Projects',"
                        ' The SWITCH is closed here with the General pair and the column aliases.
                        ls_SQL = ls_SQL & "EntryType=17,'General') As [Entry Type],EntryType "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM ToDoTable "
                    Else

                        ' The CASE variant carries the same five codes.
                        ls_SQL = "Select DISTINCT CASE EntryType "
                        ls_SQL = ls_SQL & "WHEN  0 THEN 'Employees' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Vendors' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Clients' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Projects' "
                        ls_SQL = ls_SQL & "WHEN 17 THEN 'General' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "As  [Entry Type],EntryType "

                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM ToDoTable"
                    End If


                    li_IsBooleanValue = -1
                ' Priority 0 is High, 1 Medium and 2 Low; other values yield NULL.
                Case "Priority"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(Priority=0,'High',Priority=1,'Medium',Priority=2,'Low') AS [Entry Priority],Priority"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM ToDoTable "
                    Else

                        ls_SQL = "Select DISTINCT CASE Priority "
                        ls_SQL = ls_SQL & "WHEN  0 THEN 'High' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Medium' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Low' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "As [Entry Priority],Priority"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM ToDoTable"
                    End If


                ' Workflow entry types 7, 8, 9, 11, 15 and 16 map to ExpenseLog, TimeEntries,
                ' Invoices, VendorBill, Purchase Order and PTO.
                Case "Work Flow Entry Type"
                    li_IsBooleanValue = -1
                    li_customValues = -1
                    If lb_isNumericValue Then
                        ' The SWITCH is assembled across several concatenations and closed after
                        ' the PTO pair.
                        ls_SQL = "Select DISTINCT SWITCH("
                        ls_SQL = ls_SQL & "EntryType=7,'ExpenseLog',EntryType=8,'TimeEntries',EntryType=9,'Invoices',"
                        ls_SQL = ls_SQL & "EntryType=11,'VendorBill',"
                        ls_SQL = ls_SQL & "EntryType=15,'Purchase Order',"
                        ls_SQL = ls_SQL & "EntryType=16,'PTO')"
                        ls_SQL = ls_SQL & " As [Entry Type],EntryType "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM WorkFlow "
                    Else
                        ls_SQL = "Select DISTINCT CASE EntryType "
                        ls_SQL = ls_SQL & "WHEN 7 THEN 'ExpenseLog' "
                        ls_SQL = ls_SQL & "WHEN 8 THEN 'TimeEntries' "
                        ls_SQL = ls_SQL & "WHEN 9 THEN 'Invoices' "
                        ls_SQL = ls_SQL & "WHEN 11 THEN 'VendorBill' "
                        ls_SQL = ls_SQL & "WHEN 15 THEN 'Purchase Order' "
                        ls_SQL = ls_SQL & "WHEN 16 THEN 'PTO' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "As  [Entry Type],EntryType "
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM WorkFlow"
                    End If


                ' Workflow actions 0 to 5 map to UnSubmit, Submit, Approve, Forward, Reject and
                ' UnApprove, with NULL actions excluded.
                Case "Work Flow Action"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(WorkFlowAction=0,'UnSubmit',WorkFlowAction=1,'Submit',WorkFlowAction=2,'Approve',"
                        ls_SQL = ls_SQL & "WorkFlowAction=3,'Forward',WorkFlowAction=4,'Reject',WorkFlowAction=5,'UnApprove') As [Work Flow Action],WorkFlowAction"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM WorkFlow WHERE WorkFlowAction IS NOT NULL "
                    Else
                        ls_SQL = "Select DISTINCT CASE WorkFlowAction "
                        ls_SQL = ls_SQL & "WHEN  0 THEN 'UnSubmit' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Submit' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Approve' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Forward' "
                        ls_SQL = ls_SQL & "WHEN 4 THEN 'Reject' "
                        ls_SQL = ls_SQL & "WHEN 5 THEN 'UnApprove' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "AS [Work Flow Action],WorkFlowAction"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM WorkFlow WHERE WorkFlowAction IS NOT NULL "
                    End If

                ' Distinct non-NULL user values from ActionBy.
                Case "Work Flow Action By"
                    ls_SQL = "SELECT DISTINCT ActionBy AS [Work Flow Action By]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM WorkFlow WHERE ActionBy IS NOT NULL ORDER BY ActionBy;"

                ' Distinct non-NULL workflow types, as stored.
                Case "Work Flow Type"
                    ls_SQL = "SELECT DISTINCT WorkFlowType AS [Work Flow Type]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM WorkFlow WHERE WorkFlowType IS NOT NULL ORDER BY WorkFlowType;"

                ' Transaction types read from APTransactionTable.
                Case "Transaction Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ' The outer IIF chooses which of two SWITCH calls runs. Codes 0 to 10 go
                        ' to the first, and every other code goes to the second, which covers 11
                        ' to 19, 21 and 22. For example, 12 fails the IIF test and the second
                        ' SWITCH returns 'Invoice'. Code 20 or any unlisted code yields NULL.
                        ls_SQL = "Select DISTINCT IIF(TransactionType=0 OR TransactionType=1 OR TransactionType=2 OR TransactionType=3 OR TransactionType=4 OR TransactionType=5 OR TransactionType=6 OR TransactionType=7 OR TransactionType=8 OR TransactionType=9 OR TransactionType=10,"
                        ls_SQL = ls_SQL & "SWITCH(TransactionType=0,'Check',TransactionType=1,'EFT',TransactionType=2,'Transfer',TransactionType=3,'Deposit',TransactionType=4,'BillPay',TransactionType=5,'GENJRNL',TransactionType=6,'Bill',TransactionType=7,'BillCredit',TransactionType=8,'CREDMEMO',TransactionType=9,'CCCHARGE',TransactionType=10,'CCCREDIT'),"
                        ls_SQL = ls_SQL & "SWITCH(TransactionType=11,'Discount',TransactionType=12,'Invoice',TransactionType=13,'ITEMRCPT',TransactionType=14,'LIABCHK',TransactionType=15,'PAYCHK',TransactionType=16,'Payment',TransactionType=17,'STMTCHG',TransactionType=18,'RCPT',TransactionType=19,'TAXPMT',TransactionType=21,'OTHER',TransactionType=22,'MNLINV')) "
                        ls_SQL = ls_SQL & "AS [Transaction Type],TransactionType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM APTransactionTable WHERE TransactionType IS NOT NULL ORDER BY TransactionType"

                    Else
                        ' A single CASE covers every code in the SQL Server variant. Unlisted
                        ' codes such as 20 fall to NULL.
                        ls_SQL = "Select DISTINCT CASE TransactionType "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'Check' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'EFT' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Transfer' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Deposit' "
                        ls_SQL = ls_SQL & " WHEN 4 THEN 'BillPay' "
                        ls_SQL = ls_SQL & "WHEN 5 THEN 'GENJRNL' "
                        ls_SQL = ls_SQL & "WHEN 6 THEN 'Bill' "
                        ls_SQL = ls_SQL & " WHEN 7 THEN 'BillCredit' "
                        ls_SQL = ls_SQL & " WHEN  8 THEN 'CREDMEMO' "
                        ls_SQL = ls_SQL & "WHEN  9 THEN 'CCCHARGE' "
                        ls_SQL = ls_SQL & " WHEN  10 THEN 'CCCREDIT' "
                        ls_SQL = ls_SQL & "WHEN 11 THEN 'Discount' "
                        ls_SQL = ls_SQL & "WHEN 12 THEN   'Invoice' "
                        ls_SQL = ls_SQL & "WHEN 13 THEN 'ITEMRCPT' "
                        ls_SQL = ls_SQL & "WHEN 14 THEN 'LIABCHK' "
                        ls_SQL = ls_SQL & "WHEN 15 THEN   'PAYCHK' "
                        ls_SQL = ls_SQL & "WHEN 16 THEN  'Payment'  "
                        ls_SQL = ls_SQL & "  WHEN 17 THEN 'STMTCHG'  "
                        ls_SQL = ls_SQL & "WHEN 18 THEN  'RCPT'  "
                        ls_SQL = ls_SQL & "WHEN 19 THEN 'TAXPMT'  "
                        ls_SQL = ls_SQL & "WHEN 22 THEN  'MNLINV' "
                        ls_SQL = ls_SQL & " WHEN  21 THEN  'OTHER' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "AS [Transaction Type],TransactionType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM APTransactionTable WHERE TransactionType IS NOT NULL ORDER BY TransactionType "
                    End If
                ' Distinct non-NULL Ref values from APTransactionTable.
                Case "Reference"
                    ls_SQL = "SELECT DISTINCT Ref AS [Reference]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM APTransactionTable WHERE Ref IS NOT NULL ORDER BY Ref;"

                ' Payees are excluded when NULL or empty.
                Case "Payee"
                    ls_SQL = "SELECT DISTINCT PayeeID AS [Payee]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM APTransactionTable WHERE PayeeID IS NOT NULL AND PayeeID  <> '' ORDER BY PayeeID;"
                ' Check numbers from CheckDetails, excluding NULL and empty.
                Case "Check Number"
                    ls_SQL = "SELECT DISTINCT CheckNumber AS [Check Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM CheckDetails WHERE CheckNumber IS NOT NULL AND CheckNumber  <> '' ORDER BY CheckNumber;"

                ' PrintStatus -1 or 1 reads Yes and 0 reads No. The descending sort puts 1 first,
                ' then 0, then -1.
                Case "To Print"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ' SWITCH evaluates pairs left to right, so the combined -1-or-1 test is
                        ' tried before the 0 test. Any other value gives NULL.
                        ls_SQL = "Select DISTINCT SWITCH(PrintStatus=-1 OR PrintStatus=1,'Yes',PrintStatus=0,'No') AS [To Print],PrintStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM CheckDetails WHERE PrintStatus IS NOT NULL ORDER BY PrintStatus DESC "
                    Else
                        ' In the SQL Server branch, -1 or 1 reads "Yes", 0 reads "No", and any other
                        ' value gives NULL.
                        ls_SQL = "Select DISTINCT CASE PrintStatus "
                        ls_SQL = ls_SQL & "WHEN  -1 THEN 'Yes' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Yes' "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'No' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & " AS [To Print],PrintStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM CheckDetails  WHERE PrintStatus IS NOT NULL ORDER BY PrintStatus DESC"
                    End If

                ' Depositors from DepositDetails, excluding NULL and empty.
                Case "Depositor"
                    ls_SQL = "SELECT DISTINCT DepositorID AS [Depositor]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM DepositDetails WHERE DepositorID IS NOT NULL AND DepositorID  <> '' ORDER BY DepositorID;"

                ' Payee type 0 takes the vendor label, 1 the employee label and 2 the client
                ' label. Other codes give NULL.
                Case "Payee Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(PayeeType=0,'" & gs_Vendor_CusLabels(0) & "',PayeeType=1,'" & gs_Employee_CusLabels(0) & "',PayeeType=2,'" & gs_Client_CusLabels(0) & "') AS [Payee Type],PayeeType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM APTransactionTable WHERE PayeeType IS NOT NULL  "

                    Else
                        ls_SQL = "Select DISTINCT CASE PayeeType "
                        ls_SQL = ls_SQL & "WHEN  0 THEN '" & gs_Vendor_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN '" & gs_Employee_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN '" & gs_Client_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & " AS [Payee Type],PayeeType"

                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM APTransactionTable WHERE PayeeType IS NOT NULL "
                    End If

                ' The depositor type uses the same 0/1/2 label mapping, read from DepositDetails.
                Case "Depositor Type"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(DepositorType=0,'" & gs_Vendor_CusLabels(0) & "',DepositorType=1,'" & gs_Employee_CusLabels(0) & "',DepositorType=2,'" & gs_Client_CusLabels(0) & "') AS [Depositor Type],DepositorType"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM DepositDetails WHERE DepositorType IS NOT NULL "

                    Else
                        ls_SQL = "Select DISTINCT CASE DepositorType "
                        ls_SQL = ls_SQL & "WHEN  0 THEN '" & gs_Vendor_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN '" & gs_Employee_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN '" & gs_Client_CusLabels(0) & "' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & " AS [Depositor Type],DepositorType"

                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM DepositDetails WHERE DepositorType IS NOT NULL "
                    End If

                ' Distinct non-blank reference numbers from TransactionTable.
                Case "Reference Number"
                    ls_SQL = "SELECT DISTINCT ReferenceNum AS [Reference Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM TransactionTable WHERE ReferenceNum IS NOT NULL AND ReferenceNum  <> '' ORDER BY ReferenceNum;"
                ' Distinct non-blank referral numbers from TransactionTable.
                Case "Referral Number"
                    ls_SQL = "SELECT DISTINCT RFNumber AS [Referral Number]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM TransactionTable WHERE RFNumber IS NOT NULL AND RFNumber  <> '' ORDER BY RFNumber;"

                ' To-do statuses as stored, excluding NULL and empty.
                Case "To Do Status"
                    ls_SQL = "SELECT DISTINCT Status AS [Status]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM ToDoTable WHERE Status IS NOT NULL AND Status  <> '' ORDER BY Status;"
                ' Payment references, excluding NULL and empty.
                Case "Payment Reference"
                    ls_SQL = "SELECT DISTINCT PayRef AS [Pay Ref]"
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & "FROM Payment WHERE PayRef IS NOT NULL AND PayRef  <> '' ORDER BY PayRef;"
                ' Same five approval codes, read from PTORequests. Both variants here sort by the
                ' stored code, and the column alias is the passed caption.
                Case "PTO Approval Status"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "SELECT DISTINCT Switch(ApprovalStatus=0,'No Status',ApprovalStatus=1,'Submitted',ApprovalStatus=2,'Approved',ApprovalStatus=3,'Forwarded',ApprovalStatus=4,'Rejected')"
                        ls_SQL = ls_SQL & " AS [" & pCombo & "],ApprovalStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM PTORequests WHERE (ApprovalStatus Is Not NULL) "
                        ls_SQL = ls_SQL & "ORDER BY ApprovalStatus;"
                    Else
                        ls_SQL = "Select DISTINCT CASE ApprovalStatus "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'No Status' "
                        ls_SQL = ls_SQL & "WHEN 1 THEN 'Submitted' "
                        ls_SQL = ls_SQL & "WHEN 2 THEN 'Approved' "
                        ls_SQL = ls_SQL & "WHEN 3 THEN 'Forwarded' "
                        ls_SQL = ls_SQL & "WHEN 4 THEN 'Rejected' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "AS [" & pCombo & "],ApprovalStatus"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & " FROM PTORequests WHERE (ApprovalStatus Is Not NULL) "
                        ls_SQL = ls_SQL & "ORDER BY ApprovalStatus;"
                    End If


                ' Eighteen custom-field captions share one query shape. Six are time-entry
                ' captions, six are expense-log captions and six are fixed Time Expense Custom
                ' texts, and each resolves to one Other column and its table.
                Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(5), gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(6), gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(7), gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(9), gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(10), gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(11), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(4), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(5), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(6), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(7), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(8), gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(9), "Time Expense Custom 1", "Time Expense Custom 2", "Time Expense Custom 3", "Time Expense Custom 4", "Time Expense Custom 5", "Time Expense Custom 6"
                    Select Case pCombo
                        ' Time-entry label indexes 5, 6, 7, 9, 10 and 11 map in order to
                        ' TimeEntry.Other1 to Other6. Index 8 is not used.
                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(5)
                            ls_Field = "TimeEntry.Other1"
                            ls_FieldTable = "TimeEntry"

                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(6)
                            ls_Field = "TimeEntry.Other2"
                            ls_FieldTable = "TimeEntry"
                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(7)
                            ls_Field = "TimeEntry.Other3"
                            ls_FieldTable = "TimeEntry"

                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(9)
                            ls_Field = "TimeEntry.Other4"
                            ls_FieldTable = "TimeEntry"
                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(10)
                            ls_Field = "TimeEntry.Other5"
                            ls_FieldTable = "TimeEntry"
                        Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(11)
                            ls_Field = "TimeEntry.Other6"
                            ls_FieldTable = "TimeEntry"


                            'Expense
                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(4)
                            ' Expense-log label indexes 4 to 9 map in order to ExpenseLog.Other1
                            ' to Other6.
                            ls_Field = "ExpenseLog.Other1"
                            ls_FieldTable = "ExpenseLog"

                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(5)
                            ls_Field = "ExpenseLog.Other2"
                            ls_FieldTable = "ExpenseLog"
                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(6)
                            ls_Field = "ExpenseLog.Other3"
                            ls_FieldTable = "ExpenseLog"

                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(7)
                            ls_Field = "ExpenseLog.Other4"
                            ls_FieldTable = "ExpenseLog"
                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(8)
                            ls_Field = "ExpenseLog.Other5"
                            ls_FieldTable = "ExpenseLog"
                        Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(9)
                            ls_Field = "ExpenseLog.Other6"
                            ls_FieldTable = "ExpenseLog"

                            'Time Expense
                        Case "Time Expense Custom 1"
                            ' The fixed Time Expense Custom 1 to 6 captions map to
                            ' TimeExpense.Other1 to Other6.
                            ls_Field = "TimeExpense.Other1"
                            ls_FieldTable = "TimeExpense"

                        Case "Time Expense Custom 2"
                            ls_Field = "TimeExpense.Other2"
                            ls_FieldTable = "TimeExpense"
                        Case "Time Expense Custom 3"
                            ls_Field = "TimeExpense.Other3"
                            ls_FieldTable = "TimeExpense"

                        Case "Time Expense Custom 4"
                            ls_Field = "TimeExpense.Other4"
                            ls_FieldTable = "TimeExpense"
                        Case "Time Expense Custom 5"
                            ls_Field = "TimeExpense.Other5"
                            ls_FieldTable = "TimeExpense"
                        Case "Time Expense Custom 6"
                            ls_Field = "TimeExpense.Other6"
                            ls_FieldTable = "TimeExpense"


                    End Select
                    ' For example, "Time Expense Custom 2" produces SELECT DISTINCT
                    ' TimeExpense.Other2 with the trailing columns, FROM TimeExpense, and filters
                    ' that drop NULL and empty values.
                    ls_SQL = "SELECT DISTINCT " & ls_Field & " "
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "

                    ls_SQL = ls_SQL & "FROM " & ls_FieldTable & " "
                    ls_SQL = ls_SQL & "WHERE (" & ls_Field & " IS NOT NULL) "
                    ls_SQL = ls_SQL & "AND (" & ls_Field & " <> '');"

                ' Invoice custom labels 1 to 5 map to the unqualified columns Other1 to Other5 of
                ' TransactionTable.
                Case "Invoice " & gs_Invoice_Cuslabels(1), "Invoice " & gs_Invoice_Cuslabels(2), "Invoice " & gs_Invoice_Cuslabels(3), "Invoice " & gs_Invoice_Cuslabels(4), "Invoice " & gs_Invoice_Cuslabels(5)
                    Select Case pCombo
                        Case "Invoice " & gs_Invoice_Cuslabels(1)
                            ls_Field = "Other1"
                        Case "Invoice " & gs_Invoice_Cuslabels(2)
                            ls_Field = "Other2"
                        Case "Invoice " & gs_Invoice_Cuslabels(3)
                            ls_Field = "Other3"
                        Case "Invoice " & gs_Invoice_Cuslabels(4)
                            ls_Field = "Other4"
                        Case "Invoice " & gs_Invoice_Cuslabels(5)
                            ls_Field = "Other5"
                    End Select
                    ' Builds a distinct, unsorted list of the chosen invoice column, excluding
                    ' NULL and empty strings.
                    ls_SQL = "SELECT DISTINCT " & ls_Field & ""
                    ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                    ls_SQL = ls_SQL & " FROM TransactionTable "
                    ls_SQL = ls_SQL & "WHERE (" & ls_Field & " IS NOT NULL) "
                    ls_SQL = ls_SQL & "AND (" & ls_Field & " <> '');"

                ' Priority 100 is Urgent, 80 High, 60 Medium, 40 Low and 0 No Priority; any other
                ' value such as 50 gives a NULL caption. The descending sort lists Urgent first
                ' and No Priority last.
                Case "Allocation Priority"
                    li_customValues = -1
                    li_IsBooleanValue = -1
                    If lb_isNumericValue Then
                        ls_SQL = "Select DISTINCT SWITCH(Priority=100,'Urgent',Priority=80,'High',Priority=60,'Medium',Priority=40,'Low',Priority=0,'No Priority') AS [Allocation Priority],Priority"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM EmployeeProjectData ORDER BY Priority DESC;"
                    Else
                        ls_SQL = "Select DISTINCT CASE Priority "
                        ls_SQL = ls_SQL & "WHEN  100 THEN 'Urgent' "
                        ls_SQL = ls_SQL & "WHEN  80 THEN 'High' "
                        ls_SQL = ls_SQL & "WHEN 60 THEN 'Medium' "
                        ls_SQL = ls_SQL & "WHEN 40 THEN 'Low' "
                        ls_SQL = ls_SQL & "WHEN 0 THEN 'No Priority' "
                        ls_SQL = ls_SQL & "END "
                        ls_SQL = ls_SQL & "As [Allocation Priority],Priority"
                        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(li_customValues) & " as CustomValues, " & CStr(li_IsBooleanValue) & " as IsNumericValue "
                        ls_SQL = ls_SQL & "FROM EmployeeProjectData ORDER BY Priority DESC;"
                    End If

                ' Class names as stored, with literal zeros for both flags.
                Case "Class"
                    ls_SQL = "SELECT DISTINCT ClassName AS [Class Name],0 As Sel, " & pComboOrder & " as ComboOrder, 0 as CustomValues, 0 as IsNumericValue" & " FROM ClassList   ORDER BY ClassName;"


            End Select


            ' For example, "Account Type" with pComboOrder "2" returns the account-type SELECT in
            ' slot 0, Nothing in slot 1, "-1" in slot 2 and "-1" in slot 3. Slot 4 stays Nothing.
            laSQLReturn(0) = ls_SQL
            laSQLReturn(1) = ls_TableName
            ' Option Strict Off lets these Integer flags convert implicitly to the strings "-1" or
            ' "0" on assignment.
            laSQLReturn(2) = li_customValues
            laSQLReturn(3) = li_IsBooleanValue
            Return laSQLReturn


        Catch

        End Try

    End Function
#End Region

End Module
