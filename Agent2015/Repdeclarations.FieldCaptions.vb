' Converts raw Crystal Reports field names and summary formula texts into readable captions, and
' counts the rows a report returns. fp_MakeEasyFieldName trims and upper-cases the field name. It
' then picks either a fixed caption or one built by prefixing an entity word taken from element 0
' of a module-wide label array. For some names the table they come from also decides the caption.
' fp_GetTotalRecords opens a rowset cursor on the report's client document and reads the position
' of its last row. Both functions catch exceptions and fall back to a default: the raw name or
' zero.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.ReportAppServer
Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports Microsoft.VisualBasic

Partial Module Repdeclarations

    ' ********************************************************************************
    '  Function:        fp_MakeEasyFieldName
    '
    '  Description:     returns a readable caption for a report field name
    '
    '  Returns:         string - caption
    ' ********************************************************************************
    Public Function fp_MakeEasyFieldName(ByRef FilterName As String, ByRef TableName As String)

        ' Holds the caption chosen by the Select Case. The return value is set from it only after
        ' the whole Select finishes, so an exception in any branch skips that assignment and lands
        ' in the Catch.
        Dim FldName As String
        Try
            ' Matching ignores case and surrounding spaces of the field name, because the input
            ' and each Case literal are upper-cased and the input is trimmed. For example '
            ' clientid ' becomes 'CLIENTID' and hits the ClientID case. TableName is upper-cased
            ' but not trimmed in the branches below, so a padded table name falls through to their
            ' Else branches.
            Select Case FilterName.Trim.ToUpper
                Case ("ApprovalStatus".ToUpper)
                    FldName = "Approval Status"
                Case ("ClientSince".ToUpper)
                    ' Caption is element 0 of the client label array plus ' Since'. If that
                    ' element is 'Customer', ClientSince is shown as 'Customer Since'.
                    FldName = gs_Client_CusLabels(0) & " Since"
                Case ("EmpDateHired".ToUpper)
                    FldName = "Date Hired"
                Case "Status".ToUpper
                    ' Status is shared by several tables, so the table name decides the prefix. If
                    ' TableName is Nothing when a table-dependent branch like this runs, the call
                    ' throws and the Catch returns the raw field name.
                    If TableName.ToUpper = "CLIENT" Then
                        FldName = gs_Client_CusLabels(0) & " Status"
                    ElseIf TableName.ToUpper = "FEESCHEDULE" Then
                        FldName = "Fee Schedule  Status"
                    ElseIf TableName.ToUpper = "EMPLOYEE" Then
                        FldName = gs_Employee_CusLabels(0) & " Status"
                    Else
                        FldName = "Status"
                    End If
                Case ("EmpManager".ToUpper)
                    FldName = gs_Employee_CusLabels(0) & " Manager"
                Case ("ELDate".ToUpper)
                    ' Expense log dates take their prefix from the expense code label array, not
                    ' from an expense log label.
                    FldName = gs_ExpenseCode_CusLabels(0) & " Date"
                Case ("PayDate".ToUpper)
                    FldName = "Payment Date"
                Case ("ProjectStartDate".ToUpper)
                    FldName = gs_Project_CusLabels(0) & " Start Date"
                Case "TEDate".ToUpper
                    ' TimeExpense and ProfitAndLossCash get fixed captions. Any other table gets
                    ' element 0 of the time entry label array followed by ' Date'.
                    If TableName.ToUpper = "TIMEEXPENSE" Then
                        FldName = "Time & ExpenseLog Date"
                    ElseIf TableName.ToUpper = "PROFITANDLOSSCASH" Then
                        FldName = "Payment Date"
                    Else
                        FldName = gs_TimeEntry_CusLabels(0) & " Date"
                    End If
                Case ("TransactionDate".ToUpper)
                    FldName = "Transaction Date"
                Case ("InvoiceDate".ToUpper)
                    FldName = "Invoice Date"
                Case ("ActivityID".ToUpper)
                    ' In the TimeExpense table ActivityID names the line item, so it gets a fixed
                    ' caption instead of the activity label.
                    If TableName.ToUpper = "TIMEEXPENSE" Then
                        FldName = "Time/Expense Item"
                    Else
                        FldName = gs_ActivityCode_CusLabels(0) & " ID"
                    End If
                Case ("ActivityBillable".ToUpper)
                    FldName = gs_ActivityCode_CusLabels(0) & " Billable"

                ' Group ids (AGID, CGID, EGID, VGID, XGID) map to the owning entity's label
                ' followed by ' Group'.
                Case ("AGID".ToUpper)
                    FldName = gs_ActivityCode_CusLabels(0) & " Group"
                Case ("BudgetID".ToUpper)
                    FldName = gs_Budget_Cuslabels(0) & " ID"
                Case ("ClientID".ToUpper)
                    FldName = gs_Client_CusLabels(0) & " ID"
                Case ("ClientZip".ToUpper)
                    FldName = gs_Client_CusLabels(0) & " Code"
                Case ("CGID".ToUpper)
                    FldName = gs_Client_CusLabels(0) & "  Group"
                Case ("EmpDepartment".ToUpper)
                    FldName = gs_Employee_CusLabels(0) & " Department"
                Case ("EmpTitle".ToUpper)
                    FldName = gs_Employee_CusLabels(0) & " Title"
                Case ("EGID".ToUpper)
                    FldName = gs_Employee_CusLabels(0) & " Group"

                Case ("VGID".ToUpper)
                    FldName = gs_Vendor_CusLabels(0) & " Group"
                Case ("ExpID".ToUpper)
                    FldName = gs_ExpenseCode_CusLabels(0) & " ID"
                Case ("XGID".ToUpper)
                    FldName = gs_ExpenseCode_CusLabels(0) & " Group"
                Case ("ELBillable".ToUpper)
                    FldName = gs_ExpenseCode_CusLabels(0) & " Billable"
                Case ("ELBilled".ToUpper)
                    FldName = gs_ExpenseCode_CusLabels(0) & " Billed Status"
                Case ("ExpID".ToUpper)
                    FldName = gs_ExpenseCode_CusLabels(0) & " ID"

                Case ("ELFlag1".ToUpper)
                    FldName = gs_ExpenseLog_CusLabels(0) & " Flag 1"
                Case ("ELFlag2".ToUpper)
                    FldName = gs_ExpenseLog_CusLabels(0) & " Flag 2"
                Case ("ELFlag3".ToUpper)
                    FldName = gs_ExpenseLog_CusLabels(0) & " Flag 3"
                Case ("ELPosted".ToUpper)
                    FldName = "Expense Approved"
                    FldName = gs_ExpenseLog_CusLabels(0) & " Approved"
                Case ("ProjectID".ToUpper)
                    FldName = gs_Project_CusLabels(0) & " ID"
                Case ("FSID".ToUpper)
                    FldName = "Fee Schedule ID"
                Case ("PayID".ToUpper)
                    FldName = "Payment ID"
                Case ("PayRetainer".ToUpper)
                    FldName = "Payment Retainer"
                Case ("BudgetID".ToUpper)
                    FldName = gs_Budget_Cuslabels(0) & " ID"
                Case ("ProjectConType".ToUpper)
                    FldName = "Contract Type"
                Case ("ProjectStatus".ToUpper)
                    FldName = gs_Project_CusLabels(0) & " Status"
                Case ("PGID".ToUpper)
                    FldName = "Project Group"
                Case ("ActivityID".ToUpper)
                    FldName = gs_ActivityCode_CusLabels(0) & " ID"
                Case ("TEBill".ToUpper)
                    ' The TE billable, bill status, approved and flag fields share one pattern. In
                    ' TimeEntry they take the time entry label, and elsewhere a fixed
                    ' 'Time/Expense' wording.
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Billable"
                    Else
                        FldName = "Time/Expense Billable"
                    End If
                Case ("TEBillStatus".ToUpper)
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Bill Status"
                    Else
                        FldName = "Time/Expense Bill Status"
                    End If

                ' Project and Client tables give 'Manager' captions, and every other table gives
                ' the employee label plus ' ID'. For example, in Project with a project label of
                ' 'Job', the caption is 'Job Manager'.
                Case "EmployeeID".ToUpper 'this one in particular goes by the table its coming from when naming it
                    If TableName.ToUpper = "PROJECT" Then
                        FldName = gs_Project_CusLabels(0) & " Manager"
                    ElseIf TableName.ToUpper = "CLIENT" Then
                        FldName = gs_Client_CusLabels(0) & " Manager"
                    Else
                        FldName = gs_Employee_CusLabels(0) & " ID"
                    End If
                Case ("TEXtraWork".ToUpper)
                    FldName = "Extra Work"
                Case ("TEPosted".ToUpper)
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Approved"
                    Else
                        FldName = "Time/Expense Approved"
                    End If
                Case ("TEFlag1".ToUpper)
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Flag 1"
                    Else
                        FldName = "Time/Expense Flag 1"
                    End If
                Case ("TEFlag2".ToUpper)
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Flag 2"
                    Else
                        FldName = "Time/Expense Flag 2"
                    End If
                Case ("TEFlag3".ToUpper)
                    If TableName.ToUpper = "TIMEENTRY" Then
                        FldName = gs_TimeEntry_CusLabels(0) & " Flag 3"
                    Else
                        FldName = "Time/Expense Flag 3"
                    End If
                Case ("TEOT".ToUpper)
                    FldName = "Overtime"

                Case ("TransactionInvNum".ToUpper)
                    FldName = "Invoice Number"
                Case ("PayID".ToUpper)
                    FldName = "Transaction Pay ID"
                Case ("ParentProjectID".ToUpper)
                    ' The project label sits in the middle of this caption. With 'Job' the result
                    ' is 'Parent Job ID'.
                    FldName = "Parent " & gs_Project_CusLabels(0) & " ID"

                    'Custom lable
                Case ("EmpOther1".ToUpper), ("EmpOther2".ToUpper), ("EmpOther3".ToUpper), ("EmpOther4".ToUpper), ("EmpOther5".ToUpper)
                    ' The outer Case has already narrowed the name to one of five. This inner
                    ' Select, on the same trimmed upper-case text, picks which label element to
                    ' append. Employee custom labels start at index 3, so EmpOther1 uses element 3
                    ' and EmpOther5 uses element 7, each joined to element 0 with a space.
                    Select Case FilterName.Trim.ToUpper
                        Case "EmpOther1".ToUpper
                            FldName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3)
                        Case "EmpOther2".ToUpper
                            FldName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4)
                        Case "EmpOther3".ToUpper
                            FldName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5)
                        Case "EmpOther4".ToUpper
                            FldName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6)
                        Case "EmpOther5".ToUpper
                            FldName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7)
                    End Select
                Case ("ClientOther1".ToUpper), ("ClientOther2".ToUpper), ("ClientOther3".ToUpper), ("ClientOther4".ToUpper), ("ClientOther5".ToUpper)
                    ' Client custom labels start at index 1, so ClientOther1 through ClientOther5
                    ' use elements 1 to 5 after element 0 and a space.
                    Select Case FilterName.Trim.ToUpper
                        Case "ClientOther1".ToUpper
                            FldName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1)
                        Case "ClientOther2".ToUpper
                            FldName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2)
                        Case "ClientOther3".ToUpper
                            FldName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3)
                        Case "ClientOther4".ToUpper
                            FldName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4)
                        Case "ClientOther5".ToUpper
                            FldName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5)
                    End Select
                Case ("ProjectOther1".ToUpper), ("ProjectOther2".ToUpper), ("ProjectOther3".ToUpper), ("ProjectOther4".ToUpper), ("ProjectOther5".ToUpper), ("ProjectOther6".ToUpper), ("ProjectOther7".ToUpper)
                    ' Project custom labels run from index 1 to 7, one per ProjectOther field. If
                    ' the project label array is shorter than the index used, the access throws
                    ' and the Catch returns the raw field name.
                    Select Case FilterName.Trim.ToUpper
                        Case "ProjectOther1".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1)
                        Case "ProjectOther2".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2)
                        Case "ProjectOther3".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3)
                        Case "ProjectOther4".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4)
                        Case "ProjectOther5".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5)
                        Case "ProjectOther6".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6)
                        Case "ProjectOther7".ToUpper
                            FldName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7)
                    End Select

                'all alone sub fields
                Case ("PayMethod".ToUpper)
                    FldName = "Payment Method"

                ' IsInActive is qualified by table. Activity, AccountList and Expense get
                ' entity-specific captions, and any other table gets the plain 'Is Inactive'.
                Case ("IsInActive".ToUpper)
                    If TableName.ToUpper = "ACTIVITY" Then
                        FldName = gs_ActivityCode_CusLabels(0) & " Is Inactive"
                    ElseIf TableName.ToUpper = "ACCOUNTLIST" Then
                        FldName = "Account Is Inactive"
                    ElseIf TableName.ToUpper = "EXPENSE" Then
                        FldName = gs_ExpenseCode_CusLabels(0) & " Is Inactive"
                    Else
                        FldName = "Is Inactive"
                    End If
                ' These Case values are whole Crystal summary formula texts, not field names.
                ' Because both sides are upper-cased, letter case may differ. Spaces, braces and
                ' commas must match exactly, so 'Sum({...' without the space before the
                ' parenthesis falls to Case Else.
                Case "Sum ({TransactionTable.TransactionInvBillAmt}, {TransactionTable.ClientID})".ToUpper, "Sum ({TransactionTable.TransactionInvBillAmt}, {TransactionTable.ProjectID})".ToUpper
                    FldName = "Amount Billed"
                Case "Sum ({@Amount}, {TimeEntry.EmployeeID})".ToUpper
                    FldName = "Billable Amount"
                Case "DataTbl".ToUpper
                    FldName = "Entry Type"
                Case "LineNumber".ToUpper
                    FldName = "Entry Line Number"
                Case "Maximum ({VendorBill.BillNumber}, {TimeExpense.VendorBillID})".ToUpper 'vendor Bill LIST
                    FldName = "Vendor Bill Number"
                ' This literal is already upper case, including the doubled quotes that embed
                ' "MONTHLY", so ToUpper leaves it as written.
                Case "MAXIMUM ({TRANSACTIONTABLE.INVOICEDATE}, {TRANSACTIONTABLE.INVOICEDATE}, ""MONTHLY"")".ToUpper
                    FldName = "Invoice Date Month"
                Case "Maximum ({TransactionTable.ProjectID}, {TransactionTable.TransactionInvNum})".ToUpper
                    ' Uses the project label, giving '<label> ID On Invoice' for this summary
                    ' formula.
                    FldName = gs_Project_CusLabels(0) & " ID On Invoice"
                Case "Maximum ({@Emp_Name}, {@Emp_Name})".ToUpper
                    FldName = gs_Employee_CusLabels(0) & " Name"
                Case "TEMemoExists".ToUpper
                    FldName = "Time/Expense Memo Exists"
                Case "JDate".ToUpper
                    FldName = "Journal Entry Date"
                Case "JType".ToUpper
                    FldName = "Journal Type"
                Case "IsSub".ToUpper 'vendor LIST
                    FldName = gs_Vendor_CusLabels(0) & " Records"
                Case "AccountTypeID".ToUpper 'account  list
                    FldName = "Account Type"
                Case ("StartDate".ToUpper)
                    ' Allocation records and projects get different start date captions, compared
                    ' against the upper-cased table name.
                    If TableName.ToUpper = "EmployeeProjectData".ToUpper Then
                        FldName = "Allocation Start Date"
                    ElseIf TableName.ToUpper = "Project".ToUpper Then
                        FldName = gs_Project_CusLabels(0) & " Start Date"
                    End If

                Case "EndDate".ToUpper
                    If TableName.ToUpper = "EmployeeProjectData".ToUpper Then
                        FldName = "Allocation End Date"
                    Else
                        FldName = "End Date"
                    End If
                Case "isLateFeeInvoice".ToUpper 'transaction
                    FldName = "Late Fee Invoices"
                Case Else
                    ' Unmapped names come back exactly as passed, untrimmed and in their original
                    ' case, so they keep their database spelling.
                    FldName = FilterName
            End Select
            fp_MakeEasyFieldName = FldName
        Catch ex As Exception
            ' Any failure returns the original field name unchanged. Examples are a Nothing field
            ' name, a Nothing table name in a table-dependent branch, or a label index past the
            ' end of its array.
            fp_MakeEasyFieldName = FilterName
        End Try
    End Function
    ' ********************************************************************************
    '  Function:        fp_GetTotalRecords
    '
    '  Parameters:
    '
    '  Returns:         integer - total recs
    '
    '  Created: (09/10/03)
    '
    ' ********************************************************************************
    Private Function fp_GetTotalRecords(ByVal prpt As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        Dim RC As Integer
        Dim lRecCount As Integer
        Dim pobj_RecObject As CrystalDecisions.ReportAppServer.DataDefModel.ISCRGroupPath
        Dim pobj_RSCursor As CrystalDecisions.ReportAppServer.Controllers.RowsetCursor
        Dim pobj_RC As CrystalDecisions.ReportAppServer.Controllers.ISCRRowsetController
        Dim pobj_RCD As CrystalDecisions.ReportAppServer.Controllers.ISCRRowsetController

        Dim pds_MetaDataset As CrystalDecisions.ReportAppServer.DataSetDefs.DataSetDefinition
        Dim pobj_RCDoc As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument

        ' This runs before the Try, so an exception here, for instance from a Nothing report,
        ' reaches the caller instead of producing 0.
        pobj_RCDoc = prpt.ReportClientDocument
        Try
            ' The rowset controller is cast to ISCRRowsetController to create a cursor over the
            ' report's rows. pobj_RecObject is still Nothing here, so the cursor is requested
            ' without a group path, with no request context and 0 for the options.
            pobj_RSCursor = DirectCast(pobj_RCDoc.RowsetController, CrystalDecisions.ReportAppServer.Controllers.ISCRRowsetController).CreateCursor(pobj_RecObject, Nothing, 0)
            ' Jumping to the last row lets the count be read from its position rather than by
            ' walking every row.
            pobj_RSCursor.MoveLast()
            ' The record number is treated as zero-based, so one is added: a last row numbered 41
            ' gives 42 records.
            lRecCount = pobj_RSCursor.CurrentRecordNumber + 1
            fp_GetTotalRecords = lRecCount

        Catch ex As Exception
            ' Any failure from the cast, the cursor creation or the move yields a count of zero.
            fp_GetTotalRecords = 0
        End Try

    End Function


End Module
