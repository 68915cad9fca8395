Option Strict Off
Option Explicit On

''' <summary>
''' The report fields' names: from the name the user sees (Repdeclarations.gf_GetReportFieldEasyName)
''' back to the report's field code.
''' </summary>
Partial Friend Module GenDeclerations

    ''' <summary>
    ''' The report field codes that gf_GetReportFieldEasyName names, and those of them that are
    ''' yes/no (Boolean) or numeric (Integer) fields.
    ''' </summary>
    Private ReadOnly fa_ReportFieldCodes() As String = { _
        "{Employee.EmpDateHired}", "{ExpenseLog.ELDate}", "{Payment.PayDate}", "{Project.ProjectStartDate}",  _
        "{TimeEntry.TEDate}", "{TimeEntry.TEDATE}", "{TransactionTable.TransactionDate}",  _
        "{TransactionTable.InvoiceDate}", "{TimeExpense.TEDate}", "{Activity.ActivityID}",  _
        "{Activity.ActivityBillable}", "{ActivityGroup.AGID}", "{Budget.BudgetID}", "{Client.ClientID}",  _
        "{Client.ClientZip}", "{ClientGroup.CGID}", "{Employee.EmployeeID}", "{Employee.EmpDepartment}",  _
        "{Employee.EmpTitle}", "{EmployeeGroup.EGID}", "{Expense.ExpID}", "{ExpenseGroup.XGID}",  _
        "{ExpenseLog.ELBillable}", "{ExpenseLog.ELBilled}", "{ExpenseLog.EmployeeID}", "{ExpenseLog.ExpID}",  _
        "{ExpenseLog.ELFlag1}", "{ExpenseLog.ELFlag2}", "{ExpenseLog.ELFlag3}", "{ExpenseLog.ELPosted}",  _
        "{ExpenseLog.ProjectID}", "{FeeSchedule.FSID}", "{Payment.PayID}", "{Payment.ClientID}",  _
        "{Payment.PayRetainer}", "{Project.ProjectID}", "{Project.BudgetID}", "{Project.ClientID}",  _
        "{Project.ProjectConType}", "{Project.FSID}", "{Project.EmployeeID}", "{Project.ProjectStatus}",  _
        "{ProjectGroup.PGID}", "{TimeEntry.ActivityID}", "{TimeEntry.TEBill}", "{TimeEntry.TEBillStatus}",  _
        "{TimeEntry.EmployeeID}", "{TimeEntry.TEXtraWork}", "{TimeEntry.TEPosted}", "{TimeEntry.TEFlag1}",  _
        "{TimeEntry.TEFlag2}", "{TimeEntry.TEFlag3}", "{TimeEntry.TEOT}", "{TimeEntry.ProjectID}",  _
        "{TransactionTable.TransactionInvNum}", "{TransactionTable.PayID}", "{TransactionTable.ProjectID}",  _
        "{Project.ParentProjectID}", "{TimeExpense.ProjectID}", "{TimeExpense.EmployeeID}",  _
        "{Employee.EmpOther1}", "{Employee.EmpOther2}", "{Employee.EmpOther3}", "{Employee.EmpOther4}",  _
        "{Employee.EmpOther5}", "{Client.ClientOther1}", "{Client.ClientOther2}", "{Client.ClientOther3}",  _
        "{Client.ClientOther4}", "{Client.ClientOther5}", "{Project.ProjectOther1}",  _
        "{Project.ProjectOther2}", "{Project.ProjectOther3}", "{Project.ProjectOther4}",  _
        "{Project.ProjectOther5}", "{Project.ProjectOther6}", "{Project.ProjectOther7}",  _
        "{Payment.PayMethod}", "{TimeExpense.TEBill}", "{TimeExpense.TEBillStatus}",  _
        "{TimeExpense.TEPosted}", "{TimeExpense.TEOT}", "{TimeExpense.IsSub}", "{TimeExpense.TEXtraWork}",  _
        "{TimeExpense.TEFlag1}", "{TimeExpense.TEFlag2}", "{TimeExpense.TEFlag3}",  _
        "{TimeExpense.ApprovalStatus}", "{TimeExpense.TEMemoExists}", "{TimeExpense.TEBillRate}",  _
        "{TimeExpense.TECostRate}", "{ExpenseLog.Reimbursable}", "{ExpenseLog.ELPaid}",  _
        "{ExpenseLog.IsProduct}", "{Activity.IsInActive}", "{Expense.ExpBillable}", "{Expense.IsInActive}",  _
        "{TimeExpense.ActivityID}", "{ProjectControl.ProjectID}", "{FeeSchedule.Status}",  _
        "{FeeScheduleExp.Status}", "{FeeScheduleExp.FSExpID}", "{Client.EmployeeID}", "{Client.Status}",  _
        "{ProjectJournal.JDate}", "{ProjectJournal.ProjectID}", "{ProjectJournal.EmployeeID}",  _
        "{ProjectJournal.JType}", "{Employee.Status}", "{Employee.IsSub}", "{Employee.EmpManager}",  _
        "{Project.DueDate}", "{AccountList.AccountID}", "{AccountList.AccountTypeID}",  _
        "{AccountList.IsInActive}", "{PurchaseOrder.PONumber}", "{PurchaseOrder.VendorID}",  _
        "{PurchaseOrder.ProjectID}", "{VendorBill.BillNumber}", "{VendorBill.VendorID}",  _
        "{VendorBill.BillDate}", "{EmployeeProjectData.StartDate}", "{EmployeeProjectData.EndDate}",  _
        "{TransactionTable.isLateFeeInvoice}", "{TransactionTable.ClientID}", "{VendorGroup.VGID}",  _
        "{RetainerHistory.TransactionInvNum}", "{ToDoTable.EntryType}", "{ToDoTable.Priority}",  _
        "{WorkFlowView.EntryType}", "{WorkFlowView.WorkFlowAction}", "{WorkFlowView.ActionBy}",  _
        "{WorkFlowView.WorkFlowType}", "{RetainerHistory.InvoiceDate}", "{ToDoTable.StartDate}",  _
        "{ToDoTable.EndDate}", "{WorkFlowView.EventDate}", "{APTransactionTable.TransactionType}",  _
        "{APTransactionTable.Ref}", "{APTransactionTable.PayeeID}", "{APTransactionTable.PayeeType}",  _
        "{APTransactionDetails.DebitAccountID}", "{APTransactionDetails.CreditAccountID}",  _
        "{CheckDetails.CheckNumber}", "{Deposit.DepositToAccountID}", "{CheckDetails.PrintStatus}",  _
        "{DepositDetails.DepositFromAccountID}", "{DepositDetails.DepositorID}",  _
        "{DepositDetails.DepositorType}", "{APTransactionTable.TransactionDate}", "{CheckDetails.CheckDate}",  _
        "{Deposit.TransactionDate}", "{TransactionTable.ReferenceNum}", "{TransactionTable.RFNumber}",  _
        "{ProfitAndLossCash.AccountID}", "{ProfitAndLossCash.ProjectID}", "{ProfitAndLossCash.EmployeeID}",  _
        "{ProfitAndLossAccrual.AccountID}", "{ProfitAndLossAccrual.ProjectID}",  _
        "{ProfitAndLossAccrual.EmployeeID}", "{BudgetComparisonByActivity.ProjectID}",  _
        "{BudgetComparisonByEmployee.ProjectID}", "{ProfitAndLossAccrual.TEDate}",  _
        "{ProfitAndLossAccrual.InvoiceDate}", "{ProfitAndLossCash.TEDate}", "{ProfitAndLossCash.Invdate}",  _
        "{TimeEntry.ApprovalStatus}", "{ExpenseLog.ApprovalStatus}", "{TransactionTable.ApprovalStatus}",  _
        "{VendorBill.ApprovalStatus}", "{.QUICKBOOKS_SYNCED}", "{.PEACHTREE_SYNCED}", "{.MYOB_SYNCED}",  _
        "{ToDoTable.Status}", "{ToDoTable.DateCompleted}", "{PurchaseOrderDetail.ProjectID}",  _
        "{ProfitAndLossCash.PayDate}", "{TransactionDetail.Date}", "{Payment.PayRef}",  _
        "{PTORequests.ApprovalStatus}", "{TimeEntry.Other1}", "{TimeEntry.Other2}", "{TimeEntry.Other3}",  _
        "{TimeEntry.Other4}", "{TimeEntry.Other5}", "{TimeEntry.Other6}", "{ExpenseLog.Other1}",  _
        "{ExpenseLog.Other2}", "{ExpenseLog.Other3}", "{ExpenseLog.Other4}", "{ExpenseLog.Other5}",  _
        "{ExpenseLog.Other6}", "{TimeExpense.Other1}", "{TimeExpense.Other2}", "{TimeExpense.Other3}",  _
        "{TimeExpense.Other4}", "{TimeExpense.Other5}", "{TimeExpense.Other6}",  _
        "{Reconciliation.StatementDate}", "{EmployeeProjectData.ProjectID}",  _
        "{EmployeeProjectData.EmployeeID}", "{TransactionTable.Other1}", "{TransactionTable.Other2}",  _
        "{TransactionTable.Other3}", "{TransactionTable.Other4}", "{TransactionTable.Other5}",  _
        "{EmployeeProjectData.Priority}", "{PTORequests.DateRequested}", "{PTORequests.StartDate}",  _
        "{TransactionSummary.TransactionDate}", "{BalanceSheetCash.Date}",  _
        "{BalanceSheetAccrual.TransactionDate}", "{ClassList.ClassName}", "{PurchaseOrder.PODate}",  _
        "{TimeExpense.DataTbl}", "{ExpenseLog.ExpType}", "{Expense.ExpType}"}
    ''' <summary>
    ''' Codes listed here make gf_GetReportFieldName report "Boolean". The lookup is an exact,
    ''' case-sensitive Array.IndexOf, so an entry must be spelled just as its code is spelled in
    ''' fa_ReportFieldCodes to take effect. It is tested before fa_IntegerFieldCodes, so a code
    ''' listed in both would come back as "Boolean".
    ''' </summary>
    Private ReadOnly fa_BooleanFieldCodes() As String = { _
        "{Activity.ActivityBillable}", "{ExpenseLog.ELBillable}", "{ExpenseLog.ELBilled}",  _
        "{ExpenseLog.ELFlag1}", "{ExpenseLog.ELFlag2}", "{ExpenseLog.ELPosted}", "{Payment.PayRetainer}",  _
        "{TimeEntry.TEBill}", "{TimeEntry.TEBillStatus}", "{TimeEntry.TEXtraWork}", "{TimeEntry.TEPosted}",  _
        "{TimeEntry.TEFlag1}", "{TimeEntry.TEFlag2}", "{TimeEntry.TEFlag3}", "{TimeEntry.TEOT}",  _
        "{TimeExpense.TEBill}", "{TimeExpense.TEBillStatus}", "{TimeExpense.TEPosted}", "{TimeExpense.TEOT}",  _
        "{TimeExpense.IsSub}", "{TimeExpense.TEXtraWork}", "{TimeExpense.TEFlag1}", "{TimeExpense.TEFlag2}",  _
        "{TimeExpense.TEFlag3}", "{TimeExpense.ApprovalStatus}", "{TimeExpense.TEMemoExists}",  _
        "{TimeExpense.TEBillRate}", "{TimeExpense.TECostRate}", "{ExpenseLog.Reimbursable}",  _
        "{ExpenseLog.ELPaid}", "{ExpenseLog.IsProduct}", "{Activity.IsInActive}", "{Expense.ExpBillable}",  _
        "{Expense.IsInActive}", "{Employee.IsSub}", "{AccountList.IsInActive}",  _
        "{TransactionTable.isLateFeeInvoice}", "{ToDoTable.EntryType}", "{ToDoTable.Priority}",  _
        "{WorkFlowView.EntryType}", "{WorkFlowView.WorkFlowAction}", "{APTransactionTable.TransactionType}",  _
        "{CheckDetails.PrintStatus}", "{TimeEntry.ApprovalStatus}", "{ExpenseLog.ApprovalStatus}",  _
        "{TransactionTable.ApprovalStatus}", "{VendorBill.ApprovalStatus}", "{PTORequests.ApprovalStatus}",  _
        "{EmployeeProjectData.Priority}", "{ExpenseLog.ExpType}", "{Expense.ExpType}"}
    ''' <summary>
    ''' These are the only codes typed "Integer". They are checked only after fa_BooleanFieldCodes
    ''' has not matched. Any code in neither list gets "" as its type.
    ''' </summary>
    Private ReadOnly fa_IntegerFieldCodes() As String = { _
        "{Payment.PayID}", "{TransactionTable.PayID}"}

    ''' <summary>
    ''' The field code ("{Table.Field}") of the field the user sees as pEasyName, with its kind in
    ''' pFieldType ("Boolean", "Integer" or ""). A name that is no field's easy name is returned as
    ''' it is, like a code. pExtra1 and pExtra2 are the query builder's arguments; nothing is read
    ''' from them here.
    ''' </summary>
    Public Function gf_GetReportFieldName(ByVal pEasyName As String, ByRef pFieldType As String, Optional ByVal pExtra1 As String = "", Optional ByVal pExtra2 As String = "") As String
        ' Concatenating "" turns a Nothing argument into "", so Trim and the comparisons below
        ' never see Nothing. Surrounding spaces are dropped before matching, so " {Payment.PayID}
        ' " is treated as "{Payment.PayID}".
        Dim ls_Name As String = Trim(pEasyName & "")
        ' This is the default result. When no candidate matches, the trimmed input itself is
        ' returned, so a caller that already holds a code it spelled itself gets it back
        ' unchanged.
        Dim ls_Code As String = ls_Name
        ' The scan runs in list order and stops at the first hit. If two codes match the same
        ' input, the one earlier in fa_ReportFieldCodes wins. An input that matches nothing costs
        ' one easy-name lookup for every entry in the list.
        For Each ls_Candidate As String In fa_ReportFieldCodes
            ' The input matches a candidate if it equals either the code itself or the candidate's
            ' easy name, ignoring case in both tests. For example, "{timeentry.tedate}" matches
            ' "{TimeEntry.TEDate}" at its first test, so the later entry "{TimeEntry.TEDATE}" is
            ' never reached by typing its code. The easy name's "& """ guards against Nothing, and
            ' Trim drops padding before comparing.
            If String.Compare(ls_Candidate, ls_Name, True) = 0 OrElse
               String.Compare(Trim(Repdeclarations.gf_GetReportFieldEasyName(ls_Candidate, "") & ""), ls_Name, True) = 0 Then
                ' The candidate's own spelling replaces the user's text, so "{payment.payid}"
                ' becomes "{Payment.PayID}". That matters because the type lookups below are
                ' case-sensitive and would miss the lower-case form.
                ls_Code = ls_Candidate
                ' Leaving at the first match keeps the result to the earliest entry and skips the
                ' remaining easy-name calls.
                Exit For
            End If
        Next
        ' The type is decided from the final code, whether it was found in the list or passed
        ' through unmatched. An unmatched input is therefore typed only if its exact spelling
        ' appears in one of the type lists.
        If Array.IndexOf(fa_BooleanFieldCodes, ls_Code) >= 0 Then
            ' A field on this list is treated as a yes/no field by the caller that receives
            ' pFieldType.
            pFieldType = "Boolean"
        ElseIf Array.IndexOf(fa_IntegerFieldCodes, ls_Code) >= 0 Then
            ' This branch is reached only for the two Payment identifier codes, and only when they
            ' are spelled exactly as listed.
            pFieldType = "Integer"
        Else
            ' pFieldType is always overwritten, so a value the caller left in it from an earlier
            ' call never survives.
            pFieldType = ""
        End If
        ' The result is either the listed spelling of a matched code or the trimmed input. It is
        ' never Nothing, even when pEasyName was.
        Return ls_Code
    End Function

End Module
