Partial Module Repdeclarations

    ''' <summary>
    ''' Maps a report filter field code to the caption shown to the user. Codes normally take the
    ''' Crystal Reports form "{Table.Field}". Any code not listed comes back unchanged, so an
    ''' unknown field shows its raw code instead of failing. An empty pName returns an empty string.
    ''' The result is typed Object but every branch assigns a String. Some branches set pFieldType
    ''' to "Boolean" or "Integer", but the returned caption never depends on it.
    ''' </summary>
    Public Function gf_GetReportFieldEasyName(ByVal pName As String, Optional ByVal pFieldType As String = "") As Object
        ' Select Case runs the first Case that matches and ignores any later Case with the same
        ' code. To change a caption, edit the earliest Case that lists that code.
        Select Case pName
            ' Each code is compared as a whole string, so a code with extra spaces or another
            ' table name in front does not match any Case and comes back unchanged.
            Case "{Employee.EmpDateHired}"
                ' Index 0 of each CusLabels array holds the customer's own name for that kind of
                ' record. With an employee label of "Staff", this gives "Staff Date Hired". The
                ' arrays must already be filled, or index 0 raises IndexOutOfRangeException. If an
                ' element is Nothing, VB's & treats it as an empty string, so the caption starts
                ' with a space.
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Date Hired"
            ' The caption follows the expense log's own label: with "Expense" at index 0 this
            ' reads "Expense Date". Every labelled caption in this function has the same shape:
            ' label, a space, then fixed words.
            Case "{ExpenseLog.ELDate}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Date"
            ' Payment captions are fixed text and read no label array, so renaming any record type
            ' does not change what this returns.
            Case "{Payment.PayDate}"
                gf_GetReportFieldEasyName = "Payment Date"
            ' With a project label of "Job", this gives "Job Start Date". The caption changes
            ' whenever the project label changes.
            Case "{Project.ProjectStartDate}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Start Date"
            ' Both spellings are listed so that either form of the code gets the same caption.
            Case "{TimeEntry.TEDate}", "{TimeEntry.TEDATE}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Date"
            ' Invoice table fields get literal captions here. The invoice Other codes further down
            ' read the invoice label array instead.
            Case "{TransactionTable.TransactionDate}"
                gf_GetReportFieldEasyName = "Transaction Date"
            Case "{TransactionTable.InvoiceDate}"
                gf_GetReportFieldEasyName = "Invoice Date"
            ' Time expense captions always use the literal words "Time Expense". They never read
            ' the time entry or expense log labels.
            Case "{TimeExpense.TEDate}"
                gf_GetReportFieldEasyName = "Time Expense Date"
            ' The activity code label names activity records. With "Task" at index 0, this returns
            ' "Task ID".
            Case "{Activity.ActivityID}"
                gf_GetReportFieldEasyName = gs_ActivityCode_CusLabels(0) & " ID"
            ' Flag fields follow the same caption rule as plain fields: label, space, fixed word.
            ' With "Task" the result is "Task Billable".
            Case "{Activity.ActivityBillable}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ActivityCode_CusLabels(0) & " Billable"
            ' Group codes take the parent record's label followed by " Group", so with "Task" an
            ' activity group shows as "Task Group". No separate group label is read.
            Case "{ActivityGroup.AGID}"
                gf_GetReportFieldEasyName = gs_ActivityCode_CusLabels(0) & " Group"
            ' With a budget label of "Estimate", this gives "Estimate ID".
            Case "{Budget.BudgetID}"
                gf_GetReportFieldEasyName = gs_Budget_Cuslabels(0) & " ID"
            ' With a client label of "Customer", this gives "Customer ID".
            Case "{Client.ClientID}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " ID"
            ' With "Customer", this gives "Customer Zip Code".
            Case "{Client.ClientZip}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " Zip Code"
            Case "{ClientGroup.CGID}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " Group"
            ' With an employee label of "Staff", this gives "Staff ID".
            Case "{Employee.EmployeeID}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " ID"
            Case "{Employee.EmpDepartment}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Department"
            Case "{Employee.EmpTitle}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Title"
            Case "{EmployeeGroup.EGID}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Group"
            ' The expense code array is separate from the expense log array, so "{Expense.ExpID}"
            ' and "{ExpenseLog.ELDate}" can start with different words.
            Case "{Expense.ExpID}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " ID"
            Case "{ExpenseGroup.XGID}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Group"
            Case "{ExpenseLog.ELBillable}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Billable"
            ' With an expense log label of "Expense", the billable and billed fields read "Expense
            ' Billable" and "Expense Billed". Only the last word differs.
            Case "{ExpenseLog.ELBilled}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Billed"
            ' The employee part stays literal here because this caption reads no employee label.
            ' It is "Expense Employee ID" whatever employees are called.
            Case "{ExpenseLog.EmployeeID}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Employee ID"
            Case "{ExpenseLog.ExpID}"
                ' This caption joins two custom labels, the expense log's and the expense code's.
                ' With labels "Expense" and "Item", it reads "Expense Item ID".
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID"
            Case "{ExpenseLog.ELFlag1}"
                pFieldType = "Boolean"
                ' Expense log flags use label indexes 1 to 3, matching the flag number. The Other
                ' fields further down continue from index 4.
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(1)
            ' Flag 2 reads index 2. With labels "Expense" and "Reviewed", the caption is "Expense
            ' Reviewed". If the flag label is empty, the caption ends with a trailing space.
            Case "{ExpenseLog.ELFlag2}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(2)
            ' Flag 3 reads index 3 of the same array and keeps the label-plus-flag-label form of
            ' flags 1 and 2.
            Case "{ExpenseLog.ELFlag3}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(3)
            ' The posted field is shown to users as approved, so a filter on ELPosted reads
            ' "Expense Approved".
            Case "{ExpenseLog.ELPosted}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Approved"
            ' Two labels are joined here: with "Expense" and "Job", this gives "Expense Job ID".
            Case "{ExpenseLog.ProjectID}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID"
            ' Fee schedules have no custom label in this function, so the caption is fixed text.
            Case "{FeeSchedule.FSID}"
                gf_GetReportFieldEasyName = "Fee Schedule ID"
            Case "{Payment.PayID}"
                pFieldType = "Integer"
                gf_GetReportFieldEasyName = "Payment ID"
            ' The client label sits in the middle of fixed words: with "Customer", this gives
            ' "Payment Customer ID".
            Case "{Payment.ClientID}"
                gf_GetReportFieldEasyName = "Payment " & gs_Client_CusLabels(0) & " ID"
            Case "{Payment.PayRetainer}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Payment Retainer"
            Case "{Project.ProjectID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " ID"
            ' With "Job" and "Estimate", this gives "Job Estimate ID".
            Case "{Project.BudgetID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Budget_Cuslabels(0) & " ID"
            Case "{Project.ClientID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Client_CusLabels(0) & " ID"
            ' ProjectConType is shown as the contract type, for example "Job Contract Type".
            Case "{Project.ProjectConType}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Contract Type"
            ' The fee schedule code on a project is captioned without "ID", so it reads "Job Fee
            ' Schedule".
            Case "{Project.FSID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Fee Schedule"
            Case "{Project.EmployeeID}"
                ' Project.EmployeeID is captioned as the project's manager, not as an employee ID.
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Manager"
            Case "{Project.ProjectStatus}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Status"
            ' With "Job", this gives "Job Group", the same pattern as the other group codes.
            Case "{ProjectGroup.PGID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Group"
            ' The time entry label comes first, then the activity label: "Time Task ID" when the
            ' labels are "Time" and "Task".
            Case "{TimeEntry.ActivityID}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_ActivityCode_CusLabels(0) & " ID"
            Case "{TimeEntry.TEBill}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Bill"
            ' With a time entry label of "Time", this gives "Time Bill Status". TEBill above gives
            ' "Time Bill".
            Case "{TimeEntry.TEBillStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Bill Status"
            ' With "Time" and "Staff", this gives "Time Staff ID".
            Case "{TimeEntry.EmployeeID}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID"
            Case "{TimeEntry.TEXtraWork}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Extra Work"
            ' Posted time entries are captioned as approved, the same wording the expense log
            ' posted field uses.
            Case "{TimeEntry.TEPosted}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Approved"
            Case "{TimeEntry.TEFlag1}"
                pFieldType = "Boolean"
                ' Time entry flags use label indexes 1 to 3, matching the flag number.
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(1)
            ' Flag 2 reads index 2, in the same label-plus-flag-label form as flag 1.
            Case "{TimeEntry.TEFlag2}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(2)
            Case "{TimeEntry.TEFlag3}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(3)
            ' OT is kept as the abbreviation here. The time expense overtime field further down
            ' spells out "Overtime".
            Case "{TimeEntry.TEOT}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " OT"
            Case "{TimeEntry.ProjectID}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID"
            Case "{TimeEntry.TEPosted}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Approved"
            ' The invoice number caption is fixed and reads no label.
            Case "{TransactionTable.TransactionInvNum}"
                gf_GetReportFieldEasyName = "Invoice Number"
            Case "{TransactionTable.PayID}"
                pFieldType = "Integer"
                gf_GetReportFieldEasyName = "Transaction Pay ID"
            ' With "Job", this gives "Transaction Job ID".
            Case "{TransactionTable.ProjectID}"
                gf_GetReportFieldEasyName = "Transaction " & gs_Project_CusLabels(0) & " ID"
            ' "Parent" comes first, so with "Job" the caption is "Parent Job ID".
            Case "{Project.ParentProjectID}"
                gf_GetReportFieldEasyName = "Parent " & gs_Project_CusLabels(0) & " ID"
            ' Time expense captions put the fixed words first and the label after, for example
            ' "Time Expense Job ID".
            Case "{TimeExpense.ProjectID}"
                gf_GetReportFieldEasyName = "Time Expense " & gs_Project_CusLabels(0) & " ID"
            Case "{TimeExpense.EmployeeID}"
                gf_GetReportFieldEasyName = "Time Expense " & gs_Employee_CusLabels(0) & " ID"
            Case "{Employee.EmpOther1}"
                ' Employee Other1 to Other5 use label indexes 3 to 7, so the index is the field
                ' number plus 2. Indexes 1 and 2 are not read by this function.
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3)
            ' Other2 reads index 4, which is 2 plus 2. With labels "Staff" and "Region", this
            ' gives "Staff Region".
            Case "{Employee.EmpOther2}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4)
            Case "{Employee.EmpOther3}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5)
            Case "{Employee.EmpOther4}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6)
            Case "{Employee.EmpOther5}"
                ' Other5 reads index 7, the highest employee index read in this function. The
                ' employee array needs at least 8 elements for every employee code here to work.
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7)
            Case "{Client.ClientOther1}"
                ' Client Other1 to Other5 use label indexes 1 to 5, the same as the field number.
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1)
            Case "{Client.ClientOther2}"
                ' Other2 reads index 2. With "Customer" and "Industry", this gives "Customer
                ' Industry".
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2)
            Case "{Client.ClientOther3}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3)
            Case "{Client.ClientOther4}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4)
            Case "{Client.ClientOther5}"
                ' Other5 reads index 5, the highest client index read here, so the client label
                ' array needs at least 6 elements.
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5)
            Case "{Project.ProjectOther1}"
                ' Project Other1 to Other7 use label indexes 1 to 7, the same as the field number.
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1)
            ' Other2 reads index 2, following the one-to-one rule given for Other1.
            Case "{Project.ProjectOther2}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2)
            Case "{Project.ProjectOther3}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3)
            Case "{Project.ProjectOther4}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4)
            Case "{Project.ProjectOther5}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5)
            Case "{Project.ProjectOther6}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6)
            Case "{Project.ProjectOther7}"
                ' Other7 reads index 7, the highest project index read here, so the project label
                ' array needs at least 8 elements.
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7)
            ' Payment method is fixed text, like the other payment captions.
            Case "{Payment.PayMethod}"
                gf_GetReportFieldEasyName = "Payment Method"
            ' In this group the caption is assigned before pFieldType. Neither statement reads the
            ' other, so their order has no effect on the result.
            Case "{TimeExpense.TEBill}"
                gf_GetReportFieldEasyName = "Time Expense Billable"
                pFieldType = "Boolean"
            Case "{TimeExpense.TEBillStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Time Expense Bill Status"
            Case "{TimeExpense.TEPosted}"
                gf_GetReportFieldEasyName = "Time Expense Approved"
                pFieldType = "Boolean"
            ' Overtime is spelled out here, unlike the "OT" in the time entry caption.
            Case "{TimeExpense.TEOT}"
                gf_GetReportFieldEasyName = "Time Expense Overtime"
                pFieldType = "Boolean"
            ' IsSub is captioned "is Vendor" in fixed text. The vendor custom label is not read
            ' here, unlike in the Employee.IsSub branch.
            Case "{TimeExpense.IsSub}"
                gf_GetReportFieldEasyName = "Time Expense is Vendor"
                pFieldType = "Boolean"
            Case "{TimeExpense.TEXtraWork}"
                gf_GetReportFieldEasyName = "Time Expense Extra"
                pFieldType = "Boolean"
            ' The time expense flags get numbered fixed captions, "Flag 1" to "Flag 3". They do
            ' not read the flag labels that the time entry branches read.
            Case "{TimeExpense.TEFlag1}"
                gf_GetReportFieldEasyName = "Time Expense Flag 1"
                pFieldType = "Boolean"
            Case "{TimeExpense.TEFlag2}"
                gf_GetReportFieldEasyName = "Time Expense Flag 2"
                pFieldType = "Boolean"
            Case "{TimeExpense.TEFlag3}"
                gf_GetReportFieldEasyName = "Time Expense Flag 3"
                pFieldType = "Boolean"
            ' Approval status on time expense rows is fixed text, while the time entry and expense
            ' log approval captions further down read their labels.
            Case "{TimeExpense.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Time Expense Approval Status"
            Case "{TimeExpense.TEMemoExists}"
                gf_GetReportFieldEasyName = "Time Expense Memo Exists"
                pFieldType = "Boolean"
            Case "{TimeExpense.TEBillRate}"
                gf_GetReportFieldEasyName = "Time Expense Bill Rate"
                pFieldType = "Boolean"
            Case "{TimeExpense.TECostRate}"
                gf_GetReportFieldEasyName = "Time Expense Cost Rate"
                pFieldType = "Boolean"
            ' These expense log fields use the expense code label, not the expense log label. With
            ' a code label of "Item", this gives "Item Reimbursable".
            Case "{ExpenseLog.Reimbursable}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Reimbursable"
                pFieldType = "Boolean"
            ' With "Item", this gives "Item Paid to Employee". The word "Employee" is literal and
            ' does not follow the employee label.
            Case "{ExpenseLog.ELPaid}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Paid to Employee"
                pFieldType = "Boolean"
            Case "{ExpenseLog.IsProduct}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " is Product"
                pFieldType = "Boolean"
            ' With an activity label of "Task", this gives "Task Is Inactive".
            Case "{Activity.IsInActive}"
                gf_GetReportFieldEasyName = gs_ActivityCode_CusLabels(0) & " Is Inactive"
                pFieldType = "Boolean"
            Case "{Activity.IsInActive}"
                gf_GetReportFieldEasyName = gs_ActivityCode_CusLabels(0) & " Active"
                pFieldType = "Boolean"
            ' With an expense code label of "Item", this gives "Item Billable".
            Case "{Expense.ExpBillable}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Billable"
                pFieldType = "Boolean"
            Case "{Expense.IsInActive}"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Is Inactive"
                pFieldType = "Boolean"
            ' The activity code on a time expense row is shown as "Item", in fixed text.
            Case "{TimeExpense.ActivityID}"
                gf_GetReportFieldEasyName = "Time Expense Item"
            ' The "(PC)" suffix marks the project control table's project field. With "Job" it
            ' reads "Job ID (PC)", which keeps it apart from the plain "Job ID".
            Case "{ProjectControl.ProjectID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " ID (PC)"
            Case "{TimeExpense.TEBillRate}"
                gf_GetReportFieldEasyName = "Time Expense Bill Rate"
            Case "{TimeExpense.TECostRate}"
                gf_GetReportFieldEasyName = "Time Expense Cost Rate"
            Case "{FeeSchedule.Status}"
                gf_GetReportFieldEasyName = "Fee Schedule Status"
            ' Expense fee schedules reuse the fee schedule wording with "Expense" in front, so the
            ' two status captions differ.
            Case "{FeeScheduleExp.Status}"
                gf_GetReportFieldEasyName = "Expense Fee Schedule Status"
            Case "{FeeScheduleExp.FSExpID}"
                gf_GetReportFieldEasyName = "Expense Fee Schedule ID"
            ' The client's EmployeeID is captioned as the client's manager, as the project's is.
            ' With "Customer" it reads "Customer Manager".
            Case "{Client.EmployeeID}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " Manager"
            Case "{Client.Status}"
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " Status"
            ' The journal date is fixed text and does not carry the project label, unlike the
            ' journal ID captions below.
            Case "{ProjectJournal.JDate}"
                gf_GetReportFieldEasyName = "Journal Entry Date"
            Case "{ProjectJournal.ProjectID}"
                ' The project label appears twice here. With a project label of "Job", this gives
                ' "Job Journal Job ID".
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Journal " & gs_Project_CusLabels(0) & " ID"
            ' With "Job" and "Staff", this gives "Job Journal Staff ID".
            Case "{ProjectJournal.EmployeeID}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Journal " & gs_Employee_CusLabels(0) & " ID"
            Case "{ProjectJournal.JType}"
                gf_GetReportFieldEasyName = "Journal Type"
            Case "{Employee.Status}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Status"
            Case "{Employee.IsSub}"
                pFieldType = "Boolean"
                ' The vendor label is used here, not the employee label, even though the field is
                ' on the Employee table.
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " Records"
            ' With "Staff", this gives "Staff Manager".
            Case "{Employee.EmpManager}"
                gf_GetReportFieldEasyName = gs_Employee_CusLabels(0) & " Manager"
            Case "{Project.DueDate}"
                gf_GetReportFieldEasyName = gs_Project_CusLabels(0) & " Due Date"
            ' Account codes are fixed text. No label array is read for accounts.
            Case "{AccountList.AccountID}"
                gf_GetReportFieldEasyName = "Account ID"
            Case "{AccountList.AccountTypeID}"
                gf_GetReportFieldEasyName = "Account Type"
            Case "{AccountList.IsInActive}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Account Is Inactive"
            ' With a purchase order label of "PO", this gives "PO Number".
            Case "{PurchaseOrder.PONumber}"
                gf_GetReportFieldEasyName = gs_PO_Cuslabels(0) & " Number"
            ' With "PO" and "Supplier", this gives "PO Supplier ID".
            Case "{PurchaseOrder.VendorID}"
                gf_GetReportFieldEasyName = gs_PO_Cuslabels(0) & " " & gs_Vendor_CusLabels(0) & " ID"
            Case "{PurchaseOrder.ProjectID}"
                gf_GetReportFieldEasyName = gs_PO_Cuslabels(0) & " " & gs_Project_CusLabels(0) & " ID"
            ' Vendor bill captions start with the vendor label, so with "Supplier" this reads
            ' "Supplier Bill Number".
            Case "{VendorBill.BillNumber}"
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " Bill Number"
            Case "{VendorBill.VendorID}"
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " ID"
            Case "{VendorBill.BillDate}"
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " Bill Date"
            ' Employee project data fields are captioned in fixed text as an allocation.
            Case "{EmployeeProjectData.StartDate}"
                gf_GetReportFieldEasyName = "Allocation Start Date"
            Case "{EmployeeProjectData.EndDate}"
                gf_GetReportFieldEasyName = "Allocation End Date"
            Case "{TransactionTable.isLateFeeInvoice}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Late Fee Invoices"
            ' With "Customer", this gives "Transaction Customer ID".
            Case "{TransactionTable.ClientID}"
                gf_GetReportFieldEasyName = "Transaction " & gs_Client_CusLabels(0) & " ID"
            Case "{VendorGroup.VGID}"
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " Group"
            ' Retainer history uses the same field name as the invoice number but gets its own
            ' caption, so the two read differently.
            Case "{RetainerHistory.TransactionInvNum}"
                gf_GetReportFieldEasyName = "Retainer Invoice Number"
            Case "{ToDoTable.EntryType}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "To Do Entry Type"
            Case "{ToDoTable.Priority}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Priority"
            ' Work flow captions are fixed text and read no label.
            Case "{WorkFlowView.EntryType}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Work Flow Entry Type"
            Case "{WorkFlowView.WorkFlowAction}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Work Flow Action"
            Case "{WorkFlowView.ActionBy}"
                gf_GetReportFieldEasyName = "Work Flow Action By"
            Case "{WorkFlowView.WorkFlowType}"
                gf_GetReportFieldEasyName = "Work Flow Type"
            Case "{RetainerHistory.InvoiceDate}"
                gf_GetReportFieldEasyName = "Retainer Invoice Date"
            Case "{ToDoTable.StartDate}"
                gf_GetReportFieldEasyName = "To Do Start Date"
            Case "{ToDoTable.EndDate}"
                gf_GetReportFieldEasyName = "To Do End Date"
            Case "{WorkFlowView.EventDate}"
                gf_GetReportFieldEasyName = "Work Flow Event Date"
            ' AP transaction captions are fixed. This type caption has no "AP" prefix, while the
            ' AP date caption further down does.
            Case "{APTransactionTable.TransactionType}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Transaction Type"
            Case "{APTransactionTable.Ref}"
                gf_GetReportFieldEasyName = "Reference"
            Case "{APTransactionTable.PayeeID}"
                gf_GetReportFieldEasyName = "Payee"
            Case "{APTransactionTable.PayeeType}"
                gf_GetReportFieldEasyName = "Payee Type"
            Case "{APTransactionDetails.DebitAccountID}"
                gf_GetReportFieldEasyName = "Debit Account"
            Case "{APTransactionDetails.CreditAccountID}"
                gf_GetReportFieldEasyName = "Credit Account"
            Case "{CheckDetails.CheckNumber}"
                gf_GetReportFieldEasyName = "Check Number"
            Case "{Deposit.DepositToAccountID}"
                gf_GetReportFieldEasyName = "Deposit To Account"
            ' The print status field is captioned "To Print".
            Case "{CheckDetails.PrintStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "To Print"
            Case "{DepositDetails.DepositFromAccountID}"
                gf_GetReportFieldEasyName = "Deposit From Account"
            Case "{DepositDetails.DepositorID}"
                gf_GetReportFieldEasyName = "Depositor"
            Case "{DepositDetails.DepositorType}"
                gf_GetReportFieldEasyName = "Depositor Type"
            ' The "AP" prefix keeps this caption apart from the invoice "Transaction Date"
            ' caption.
            Case "{APTransactionTable.TransactionDate}"
                gf_GetReportFieldEasyName = "AP Transaction Date"
            Case "{CheckDetails.CheckDate}"
                gf_GetReportFieldEasyName = "Check Date"
            ' The deposit's TransactionDate is captioned "Deposit Date", so it does not read like
            ' an invoice transaction date.
            Case "{Deposit.TransactionDate}"
                gf_GetReportFieldEasyName = "Deposit Date"
            Case "{TransactionTable.ReferenceNum}"
                gf_GetReportFieldEasyName = "Reference Number"
            Case "{TransactionTable.RFNumber}"
                gf_GetReportFieldEasyName = "Referral Number"
            ' Profit and loss codes use "PL Cash" or "PL Accrual" as a fixed prefix, with the
            ' project or employee label after it where one applies.
            Case "{ProfitAndLossCash.AccountID}"
                gf_GetReportFieldEasyName = "PL Cash Account ID"
            Case "{ProfitAndLossCash.ProjectID}"
                ' With "Job", this gives "PL Cash Job ID".
                gf_GetReportFieldEasyName = "PL Cash " & gs_Project_CusLabels(0) & " ID"
            Case "{ProfitAndLossCash.EmployeeID}"
                gf_GetReportFieldEasyName = "PL Cash " & gs_Employee_CusLabels(0) & " ID"
            Case "{ProfitAndLossAccrual.AccountID}"
                gf_GetReportFieldEasyName = "PL Accrual Account ID"
            Case "{ProfitAndLossAccrual.ProjectID}"
                gf_GetReportFieldEasyName = "PL Accrual " & gs_Project_CusLabels(0) & " ID"
            Case "{ProfitAndLossAccrual.EmployeeID}"
                gf_GetReportFieldEasyName = "PL Accrual " & gs_Employee_CusLabels(0) & " ID"
            ' With "Job", this gives "Budget Job ID". The by-employee code below gives "Budget_1
            ' Job ID".
            Case "{BudgetComparisonByActivity.ProjectID}"
                gf_GetReportFieldEasyName = "Budget " & gs_Project_CusLabels(0) & " ID"
            Case "{BudgetComparisonByEmployee.ProjectID}"
                ' The "Budget_1" prefix keeps this caption different from the by-activity budget
                ' caption above, which would otherwise read the same.
                gf_GetReportFieldEasyName = "Budget_1 " & gs_Project_CusLabels(0) & " ID"
            ' The accrual TEDate is captioned as a TE date, while the cash TEDate below is
            ' captioned as a receipt date. The same field name reads differently depending on the
            ' basis.
            Case "{ProfitAndLossAccrual.TEDate}"
                gf_GetReportFieldEasyName = "Accrual Basis TE Date"
            Case "{ProfitAndLossAccrual.InvoiceDate}"
                gf_GetReportFieldEasyName = "Accrual Basis Invoice Date"
            Case "{ProfitAndLossCash.TEDate}"
                gf_GetReportFieldEasyName = "Cash Basis Receipt Date"
            Case "{ProfitAndLossCash.Invdate}"
                gf_GetReportFieldEasyName = "Cash Basis Invoice Date"
            ' This key has no braces and is matched as a plain string. It cannot be a
            ' "{Table.Field}" reference.
            Case "INVOICE_PAYMENT_JOINT_FILTER"
                ' This single caption covers both invoice and payment dates, so it is written with
                ' a slash.
                gf_GetReportFieldEasyName = "Invoice/Payment Date"
            ' With "Time", this gives "Time Approval Status".
            Case "{TimeEntry.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Approval Status"
            Case "{ExpenseLog.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Approval Status"
            Case "{TransactionTable.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Invoice Approval Status"
            ' With "Supplier", this gives "Supplier Bill Approval Status".
            Case "{VendorBill.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_Vendor_CusLabels(0) & " Bill Approval Status"
            ' These keys have nothing before the dot. They are matched literally like any other
            ' code.
            Case "{.QUICKBOOKS_SYNCED}"
                ' The sync captions are fixed text and read no label array.
                gf_GetReportFieldEasyName = "QuickBooks Synced"
            Case "{.PEACHTREE_SYNCED}"
                gf_GetReportFieldEasyName = "Peachtree Synced"
            Case "{.MYOB_SYNCED}"
                gf_GetReportFieldEasyName = "MYOB Synced"
            Case "{ToDoTable.Status}"
                gf_GetReportFieldEasyName = "To Do Status"
            Case "{ToDoTable.DateCompleted}"
                gf_GetReportFieldEasyName = "To Do Completed Date"
            ' With "PO" and "Job", this gives "PO Detail Job ID".
            Case "{PurchaseOrderDetail.ProjectID}"
                gf_GetReportFieldEasyName = gs_PO_Cuslabels(0) & " Detail " & gs_Project_CusLabels(0) & " ID"
            Case "{ProfitAndLossCash.PayDate}"
                gf_GetReportFieldEasyName = "Cash Basis Payment Date"
            Case "{TransactionDetail.Date}"
                gf_GetReportFieldEasyName = "Transaction Detail Date"
            Case "{Payment.PayRef}"
                gf_GetReportFieldEasyName = "Payment Reference"
            ' PTO request captions are fixed text.
            Case "{PTORequests.ApprovalStatus}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "PTO Approval Status"

            ' Time entry Other1 to Other3 use label indexes 5 to 7.
            Case "{TimeEntry.Other1}"
                ' Other1 reads index 5. With labels "Time" and "Phase", this gives "Time Phase".
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(5)
            Case "{TimeEntry.Other2}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(6)
            Case "{TimeEntry.Other3}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(7)

            ' From Other4 on, the index jumps to 9, so Other4 to Other6 read indexes 9 to 11.
            ' Index 8 is not read here. The time entry label array therefore needs at least 12
            ' elements.
            Case "{TimeEntry.Other4}"
                ' Other4 reads index 9. With "Time" and "Region", this gives "Time Region".
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(9)

            ' Other5 reads index 10.
            Case "{TimeEntry.Other5}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(10)

            ' Other6 reads index 11, the highest time entry index read in this function.
            Case "{TimeEntry.Other6}"
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(11)

            ' Expense log Other1 to Other6 use label indexes 4 to 9, so the index is the field
            ' number plus 3. The array needs at least 10 elements.
            Case "{ExpenseLog.Other1}"
                ' Other1 reads index 4, after the three flag labels at 1 to 3. With "Expense" and
                ' "Vendor Ref", this gives "Expense Vendor Ref".
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(4)

            Case "{ExpenseLog.Other2}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(5)

            Case "{ExpenseLog.Other3}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(6)

            Case "{ExpenseLog.Other4}"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(7)

            Case "{ExpenseLog.Other5}"
                ' Other5 reads index 8.
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(8)

            Case "{ExpenseLog.Other6}"
                ' Other6 reads index 9, the highest expense log index read in this function.
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseLog_CusLabels(9)

            ' These captions are fixed text and do not follow any custom label.
            Case "{TimeExpense.Other1}"
                ' The number in the caption is the field number itself, so Other1 shows as "Time
                ' Expense Custom 1".
                gf_GetReportFieldEasyName = "Time Expense Custom 1"

            Case "{TimeExpense.Other2}"
                gf_GetReportFieldEasyName = "Time Expense Custom 2"

            Case "{TimeExpense.Other3}"
                gf_GetReportFieldEasyName = "Time Expense Custom 3"

            Case "{TimeExpense.Other4}"
                gf_GetReportFieldEasyName = "Time Expense Custom 4"

            Case "{TimeExpense.Other5}"
                gf_GetReportFieldEasyName = "Time Expense Custom 5"

            Case "{TimeExpense.Other6}"
                gf_GetReportFieldEasyName = "Time Expense Custom 6"
            ' The reconciliation statement date gets an "AP" prefix in fixed text.
            Case "{Reconciliation.StatementDate}"
                gf_GetReportFieldEasyName = "AP Statement Date"
            ' With "Job", this gives "Allocation Job ID".
            Case "{EmployeeProjectData.ProjectID}"
                gf_GetReportFieldEasyName = "Allocation " & gs_Project_CusLabels(0) & " ID"
            Case "{EmployeeProjectData.EmployeeID}"
                gf_GetReportFieldEasyName = "Allocation " & gs_Employee_CusLabels(0) & " ID"
            ' The outer Case collects the five invoice Other codes, and the inner Select picks the
            ' label index from the trailing digit. Invoice label index 0 is not used: the word
            ' "Invoice" is literal text. An Other code outside 1 to 5 does not match the outer
            ' Case and falls through to Case Else.
            Case "{TransactionTable.Other1}", "{TransactionTable.Other2}", "{TransactionTable.Other3}", "{TransactionTable.Other4}", "{TransactionTable.Other5}"
                ' The outer Case admits exactly these five codes, so one inner Case always matches
                ' and the result is always assigned.
                Select Case pName
                    Case "{TransactionTable.Other1}"
                        ' If invoice label 1 is "PO Ref", this gives "Invoice PO Ref".
                        gf_GetReportFieldEasyName = "Invoice" & " " & gs_Invoice_Cuslabels(1)
                    ' Each inner Case reads the invoice label whose index equals the digit in the
                    ' code, from 2 here up to 5.
                    Case "{TransactionTable.Other2}"
                        gf_GetReportFieldEasyName = "Invoice" & " " & gs_Invoice_Cuslabels(2)
                    Case "{TransactionTable.Other3}"
                        gf_GetReportFieldEasyName = "Invoice" & " " & gs_Invoice_Cuslabels(3)
                    Case "{TransactionTable.Other4}"
                        gf_GetReportFieldEasyName = "Invoice" & " " & gs_Invoice_Cuslabels(4)
                    Case "{TransactionTable.Other5}"
                        ' Index 5 is the highest invoice index read, so the invoice label array
                        ' needs at least 6 elements.
                        gf_GetReportFieldEasyName = "Invoice" & " " & gs_Invoice_Cuslabels(5)
                End Select
            ' Allocation priority is fixed text, unlike the allocation ID captions, which read
            ' labels.
            Case "{EmployeeProjectData.Priority}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = "Allocation Priority"
            Case "{PTORequests.DateRequested}"
                gf_GetReportFieldEasyName = "PTO Request Date"
            Case "{PTORequests.StartDate}"
                gf_GetReportFieldEasyName = "PTO Start Date"
            Case "{TransactionSummary.TransactionDate}"
                gf_GetReportFieldEasyName = "Transaction Summary Date"
            Case "{BalanceSheetCash.Date}"
                gf_GetReportFieldEasyName = "Balance Sheet Date"
            Case "{BalanceSheetAccrual.TransactionDate}"
                gf_GetReportFieldEasyName = "Balance Sheet Transaction Date"
            ' Class list names are captioned with the single word "Class".
            Case "{ClassList.ClassName}"
                gf_GetReportFieldEasyName = "Class"
            ' With "PO", this gives "PO Date".
            Case "{PurchaseOrder.PODate}"
                gf_GetReportFieldEasyName = gs_PO_Cuslabels(0) & " Date"
            ' DataTbl is captioned as the time expense type.
            Case "{TimeExpense.DataTbl}"
                gf_GetReportFieldEasyName = "Time Expense Type"
            ' With "Expense", this gives "Expense Type". The Expense.ExpType branch below uses the
            ' expense code label instead.
            Case "{ExpenseLog.ExpType}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Type"
            ' With an expense code label of "Item", this gives "Item Type".
            Case "{Expense.ExpType}"
                pFieldType = "Boolean"
                gf_GetReportFieldEasyName = gs_ExpenseCode_CusLabels(0) & " Type"
            ' The parentheses are only a grouped expression. The match is the same as for an
            ' unbracketed string.
            Case ("{TimeExpense.CreatedOn}")
                gf_GetReportFieldEasyName = "Time Expense Create Date"
            ' With "Time", this gives "Time Create Date".
            Case ("{TimeEntry.CreatedOn}")
                gf_GetReportFieldEasyName = gs_TimeEntry_CusLabels(0) & " Create Date"
            Case ("{ExpenseLog.CreatedOn}")
                gf_GetReportFieldEasyName = gs_ExpenseLog_CusLabels(0) & " Create Date"
            ' With "Customer", this gives "Customer Since".
            Case ("{Client.ClientSince}")
                gf_GetReportFieldEasyName = gs_Client_CusLabels(0) & " Since"
            ' Returning the code itself means every input gets a non-empty caption unless pName is
            ' empty or Nothing.
            Case Else
                ' When pName is Nothing, it matches no Case and lands here, so the function
                ' returns Nothing, not an empty string. Callers that treat the Object result as
                ' text must allow for that.
                gf_GetReportFieldEasyName = pName
        End Select
    End Function


End Module
