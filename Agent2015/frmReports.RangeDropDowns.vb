' Builds the pick lists for the From and To range combos on the reports form after the user
' chooses a field in one of the field combos. The chosen text is matched against fixed names and
' against names assembled at run time from the gs_*_CusLabels arrays. Each match picks either a
' fixed in-memory table of display/value pairs or an SQL query on the reports connection. The
' routine then finds the From/To pair that belongs to the calling combo, binds both to one
' DataTable, and sets their captions, column visibility and drop-down width.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.Shared
Imports Infragistics.Win

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region "Combos"
    ''' <summary>
    ''' Rebuilds both range combos that belong to the given field combo, using the text shown in it.
    ''' Element 0 of each custom-label array acts as the entity's label, so with
    ''' gs_Project_CusLabels(0) set to "Job", the text "Job ID" reaches the project list. The
    ''' parameter is ByRef but is only read. The combo's Name must be one of CMBFIELD3 to CMBFIELD8,
    ''' in any letter case, because the pairing step after the Select dereferences the From and To
    ''' combos it finds.
    ''' </summary>
    Private Sub fp_FillCombos(ByRef comboname As UltraCombo)
        ' A blank or whitespace-only choice returns before anything is touched, so the paired From
        ' and To combos keep their current list, text and enabled state.
        If comboname.Text.Trim = "" Then Exit Sub
        ' Both tables start empty, and in VB each variable declared this way gets its own
        ' instance. A Case that builds a fixed list adds rows to dtBoolValues. An empty table
        ' after the Select is the signal to run sSQL instead.
        Dim dtBoolValues, dtEntryType As New DataTable
        Dim adoNewCnnctn As OleDbConnection
        Dim drEntryType As DataRow
        Dim drBoolValues As DataRow
        Dim sSQL As String
        ' Set only by the employee list, whose query returns an extra Sub column. It stays False
        ' for every other Case and gates the checkbox styling applied after binding.
        Dim bShowSub As Boolean
        ' The chosen Case fills these: sValueMember and sDisplayMember name result columns, and
        ' sHeading1 and sHeading2 become the captions of columns 0 and 1. The str*Column variables
        ' hold the physical column picked for a custom "Other" field before it is spliced into
        ' sSQL.
        Dim sValueMember, sDisplayMember, sHeading1, sHeading2, strClientColumn, strEmpColumn, strProjectColumn, strDispColTE, strValueColTE, strvaluemember As String
        ' iDropdownwidth selects the layout applied at the end: -1 gives a two-column list 200
        ' pixels wide, and any other value hides column 1 and sizes the list to the combo. Cases
        ' that never assign it keep the Int16 default of 0, so they get the single-column layout.
        Dim iDropdownwidth, iShowColumnHead As Int16
        ' A second fixed-list table, used by the payment method, to-do entry type, priority, work
        ' flow and allocation priority lists. When it has rows it takes precedence over
        ' dtBoolValues and over any query.
        Dim dttoBind As New DataTable

        ' Select Case runs the first Case whose list holds a string equal to the text and skips
        ' the rest. When two Case lists produce the same label, only the earlier one ever handles
        ' it. Many labels are built from custom-label arrays at run time, so renaming an entity
        ' changes which combo texts reach which Case.
        Select Case comboname.Text
            Case "Time Expense Item"
                ' Merges activity codes and expense codes into one list by aliasing both tables'
                ' columns to ID and Description, so the UNION's column names line up. UNION drops
                ' rows identical in both columns, and the final ORDER BY sorts the combined set by
                ' ID. Only rows with isInActive = 0 from either table are offered.
                sSQL = "SELECT ActivityID as ID, ActivityDescription as Description " & _
                "FROM Activity " & _
                "WHERE isInActive=0 " & _
                 "UNION " & _
                "SELECT ExpID AS ID, ExpDescription as Description " & _
                "FROM Expense " & _
                "WHERE isInActive=0 " & _
                "ORDER BY ID;"
                ' The value member must equal the alias ID, not ActivityID or ExpID, because the
                ' DataTable columns take their names from the aliases.
                sValueMember = "ID"
                sDisplayMember = "Description"
                sHeading1 = "ID"
                sHeading2 = "Description"
                iDropdownwidth = -1
            ' Two labels lead here: the activity's own ID field, and the time entry's activity ID
            ' field, built as "<time entry label> <activity label> ID". Inactive activities are
            ' left out. The activity group and budget lists that follow return every row.
            Case CStr(gs_ActivityCode_CusLabels(0)) & " ID", CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_ActivityCode_CusLabels(0)) + " ID"
                sSQL = "SELECT ActivityID, ActivityDescription " & _
                "FROM Activity WHERE isInActive=0 ORDER BY ActivityID;"
                sValueMember = "ActivityID"
                sDisplayMember = "ActivityDescription"
                sHeading1 = "Activity ID"
                sHeading2 = "Activity Description"
                iDropdownwidth = -1
            Case CStr(gs_ActivityCode_CusLabels(0)) & " Billable"
                ' Fixed Yes/No list: BoolText holds the displayed word and BoolDBvalue holds the
                ' value passed on, "-1" for Yes and "0" for No. Most flag-style fields below
                ' repeat this two-row pattern, with only the heading differing.
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Billable"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_ActivityCode_CusLabels(0)) & " Group"
                sSQL = "SELECT AGID, AGDesc FROM ActivityGroup ORDER BY AGID;"
                sValueMember = "AGID"
                sDisplayMember = "AGDesc"
                sHeading1 = "Activity Group ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            ' The budget's own ID field and the project budget ID field share one list of all
            ' budgets, with BudgetGroupDesc as the second column.
            Case CStr(gs_Budget_Cuslabels(0)) & " ID", CStr(gs_Project_CusLabels(0)) + " " + CStr(gs_Budget_Cuslabels(0)) + " ID"
                sSQL = "SELECT BudgetID, BudgetGroupDesc FROM Budget ORDER BY BudgetID;"
                sValueMember = "BudgetID"
                sDisplayMember = "BudgetGroupDesc"
                sHeading1 = "Budget ID"
                sHeading2 = "Description"
                iDropdownwidth = -1
            ' Four labels share one list of every client, ordered by ID, with the company name as
            ' the second column: the client's own ID and the payment, project and transaction
            ' client ID fields.
            Case CStr(gs_Client_CusLabels(0)) & " ID", "Payment " & CStr(gs_Client_CusLabels(0)) & " ID", CStr(gs_Project_CusLabels(0)) + " " + CStr(gs_Client_CusLabels(0)) + " ID", "Transaction " & CStr(gs_Client_CusLabels(0)) & " ID"
                sSQL = "SELECT ClientID, ClientCompany " & _
                "FROM Client " & _
                "ORDER BY ClientID;"
                sValueMember = "ClientID"
                sDisplayMember = "ClientCompany"
                sHeading1 = "Client ID"
                sHeading2 = "Client Company"
                iDropdownwidth = -1
            Case CStr(gs_Client_CusLabels(0)) & " Zip Code"
                ' DISTINCT turns the zip codes stored on client rows into a list of unique values.
                ' Both NULL and empty strings are excluded, so no blank entry appears. The result
                ' has one column, so with iDropdownwidth 0 the list is a single column as wide as
                ' the combo.
                sSQL = "SELECT DISTINCT ClientZip " & _
                "FROM Client " & _
                "WHERE ClientZip IS NOT NULL AND ClientZip <> '' " & _
                "ORDER BY ClientZip;"
                sValueMember = "ClientZip"
                sHeading1 = "Client Zip Code"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Client_CusLabels(0)) & " Group"
                sSQL = "SELECT CGID, CGName FROM ClientGroup ORDER BY CGID;"
                sValueMember = "CGID"
                sDisplayMember = "CGName"
                sHeading1 = "Client Group ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            ' Every employee-type ID label resolves to the full employee list: IDs on time
            ' entries, expense logs, journals, P&L, allocation and time-expense records, plus
            ' several Manager fields. The query also returns IsSub as Sub, which bShowSub later
            ' renders as a checkbox column. Its EmployeeID value member causes the extra "Current
            ' User" row that is added after loading for users other than SUPERVISOR.
            Case CStr(gs_Employee_CusLabels(0)) & " ID", CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_Employee_CusLabels(0)) + " ID", CStr(gs_Project_CusLabels(0)) + " Manager", CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_Employee_CusLabels(0)) + " ID", "Time Expense" + " " + CStr(gs_Employee_CusLabels(0)) & " ID", CStr(gs_Client_CusLabels(0)) + " Manager", CStr(gs_Project_CusLabels(0)) & " Journal " & CStr(gs_Employee_CusLabels(0)) & " ID", CStr(gs_Employee_CusLabels(0)) + " Manager", "PL Cash " & CStr(gs_Employee_CusLabels(0)) & " ID", "PL Accrual " + CStr(gs_Employee_CusLabels(0)) + " ID", "Allocation " + CStr(gs_Employee_CusLabels(0)) + " ID", CStr(gs_ExpenseLog_CusLabels(0)) + " Employee ID"
                sSQL = "SELECT EmployeeID, EmpLName,IsSub AS Sub FROM Employee ORDER BY EmployeeID;"
                sValueMember = "EmployeeID"
                sDisplayMember = "EmpLName"
                sHeading1 = "Employee ID"
                sHeading2 = "Last Name"
                iDropdownwidth = -1
                bShowSub = True
            Case CStr(gs_Employee_CusLabels(0)) & " Department"
                ' Only NULL is excluded here, so an empty-string department, if stored, appears as
                ' a blank entry. The zip code and custom-field queries also exclude ''.
                sSQL = "SELECT DISTINCT EmpDepartment FROM Employee WHERE EmpDepartment IS NOT NULL ORDER BY EmpDepartment;"
                sValueMember = "EmpDepartment"
                sHeading1 = "Employee Department"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Employee_CusLabels(0)) & " Title"
                ' Same distinct, non-NULL pattern as the department list, applied to titles stored
                ' on employee rows.
                sSQL = "SELECT DISTINCT EmpTitle FROM Employee EmpTitle WHERE EmpTitle IS NOT NULL ORDER BY EmpTitle"
                sValueMember = "EmpTitle"
                sHeading1 = "Employee Title"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Employee_CusLabels(0)) & " Group"
                sSQL = "SELECT EGID, EGName FROM EmployeeGroup ORDER BY EGID;"
                sValueMember = "EGID"
                sDisplayMember = "EGName"
                sHeading1 = "Employee Group ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            ' The expense code's own ID and the expense log's expense code ID share the expense
            ' list. Unlike the activity list, it includes inactive codes. The expense log ID label
            ' further down runs the identical query with the same headings.
            Case CStr(gs_ExpenseCode_CusLabels(0)) & " ID", CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseCode_CusLabels(0)) + " ID"
                sSQL = "SELECT ExpID, ExpDescription FROM Expense ORDER BY ExpID;"
                sValueMember = "ExpID"
                sDisplayMember = "ExpDescription"
                sHeading1 = "Expense ID"
                sHeading2 = "Description"
                'Expense ID/Desc
                iDropdownwidth = -1
            Case CStr(gs_ExpenseCode_CusLabels(0)) & " Group"
                sSQL = "SELECT XGID, XGName FROM ExpenseGroup ORDER BY XGID;"
                sValueMember = "XGID"
                sDisplayMember = "XGName"
                sHeading1 = "ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            ' Expense log Billable and the expense log custom flags use "-1" as the Yes value and
            ' "0" as the No value.
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " Billable"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Billable"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The Billed list uses letter codes rather than -1/0: "P" is the value for Yes and "N"
            ' for No. The time entry Bill Status list further down uses the same two codes.
            Case CStr(gs_ExpenseLog_CusLabels(0)) + " Billed"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "P"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "N"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Billed"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " ID"
                sSQL = "SELECT ExpID, ExpDescription FROM Expense ORDER BY ExpID;"
                sValueMember = "ExpID"
                sDisplayMember = "ExpDescription"
                sHeading1 = "Expense ID"
                sHeading2 = "Description"
                'Expense ID/Desc
                iDropdownwidth = -1
            ' Custom flag fields on the expense log are matched by joining the entity label
            ' (element 0) with labels 1, 2 and 3. Each gets the same Yes/No list and uses the
            ' combo's own text as heading, so whatever name a user gives the flag becomes the
            ' column caption.
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " " & CStr(gs_ExpenseLog_CusLabels(1))
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " " & CStr(gs_ExpenseLog_CusLabels(2))
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " " & CStr(gs_ExpenseLog_CusLabels(3))
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_ExpenseLog_CusLabels(0)) + " Approved"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Approved"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Every project-ID style label shares the full project list with the name as column 1,
            ' including the PO, budget, P&L, allocation, journal and time-expense variants. The
            ' journal label repeats the project label: with "Job" it reads "Job Journal Job ID".
            Case CStr(gs_ExpenseLog_CusLabels(0)) & " " & CStr(gs_Project_CusLabels(0)) + " ID", CStr(gs_Project_CusLabels(0)) + " ID", CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_Project_CusLabels(0)) + " ID", "Transaction " + CStr(gs_Project_CusLabels(0)) + " ID", CStr(gs_Project_CusLabels(0)) + " ID (PC)", "Time Expense" + " " + CStr(gs_Project_CusLabels(0)) + " ID", CStr(gs_Project_CusLabels(0)) + " Journal " + CStr(gs_Project_CusLabels(0)) + " ID", CStr(gs_PO_Cuslabels(0)) + " " + CStr(gs_Project_CusLabels(0)) + " ID", "PL Cash " & CStr(gs_Project_CusLabels(0)) & " ID", "PL Accrual " & CStr(gs_Project_CusLabels(0)) & " ID", "Budget " & CStr(gs_Project_CusLabels(0)) & " ID", "Budget_1 " & CStr(gs_Project_CusLabels(0)) & " ID", CStr(gs_PO_Cuslabels(0)) & " Detail " & CStr(gs_Project_CusLabels(0)) & " ID", "Allocation " & CStr(gs_Project_CusLabels(0)) & " ID"
                sSQL = "SELECT ProjectID, ProjectName FROM Project ORDER BY ProjectID;"
                sValueMember = "ProjectID"
                sDisplayMember = "ProjectName"
                sHeading1 = "Project ID"
                sHeading2 = "Project Name"
                iDropdownwidth = -1
            Case "Parent " & CStr(gs_Project_CusLabels(0)) & " ID"
                ' Q is a second copy of Project, used only to look up each parent's name through
                ' ParentProjectID = Q.ProjectID. DISTINCT collapses a parent with several children
                ' into one row. Projects whose ParentProjectID matches no project are dropped by
                ' the inner join.
                sSQL = "Select DISTINCT ParentProjectID,Q.ProjectName"
                sSQL = sSQL & " FROM Project INNER JOIN (Select ProjectID,ProjectName FROM Project ) AS Q ON Project.ParentProjectID=Q.ProjectID WHERE ProjectIsPhase IS NOT NULL OR ProjectIsPhase = 0 ;"
                sValueMember = "ParentProjectID"
                sDisplayMember = "ProjectName"
                sHeading1 = "Parent Project ID"
                sHeading2 = "Name"
                iDropdownwidth = -1

            Case "Fee Schedule ID", CStr(gs_Project_CusLabels(0)) + " Fee Schedule"
                ' Fee schedules with a NULL status are included alongside those marked 'Active'.
                ' Any other status value is left out.
                sSQL = "SELECT FSID, FSName FROM FeeSchedule  WHERE (status IS NULL OR status = 'Active') ORDER BY FSID;"
                sValueMember = "FSID"
                sDisplayMember = "FSName"
                sHeading1 = "Fee Schedule ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            Case "Payment ID"
                ' Each payment's client ID is shown as column 1 under the caption "Client ID", and
                ' PayID is the value member.
                sSQL = "SELECT PayID, ClientID FROM Payment ORDER BY PayID;"
                sValueMember = "PayID"
                sDisplayMember = "ClientID"
                sHeading1 = "ID"
                sHeading2 = "Client ID"
                iDropdownwidth = -1
            Case "Payment Retainer"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Payment Is Retainer"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Contract types have no lookup table here. The list is built from the distinct values
            ' already stored on projects, so a type that no project uses is not offered.
            Case CStr(gs_Project_CusLabels(0)) + " Contract Type"
                sSQL = "SELECT DISTINCT ProjectConType FROM Project WHERE ProjectConType IS NOT NULL ORDER BY ProjectConType;"
                sValueMember = "ProjectConType"
                sHeading1 = "Contract Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Project statuses likewise come only from values already present on project rows,
            ' each listed once.
            Case CStr(gs_Project_CusLabels(0)) + " Status"
                sSQL = "SELECT DISTINCT ProjectStatus FROM Project WHERE ProjectStatus IS NOT NULL ORDER BY ProjectStatus;"
                sValueMember = "ProjectStatus"
                sHeading1 = "Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Project_CusLabels(0)) & " Group"
                sSQL = "SELECT PGID, PGName FROM ProjectGroup ORDER BY PGID;"
                sValueMember = "PGID"
                sDisplayMember = "PGName"
                sHeading1 = "Project Group ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            Case CStr(gs_ExpenseCode_CusLabels(0)) + " Reimbursable"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Reimbursable"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Five labels share this Yes/No list. The If operator makes the Yes value "1" only
            ' when the text is exactly the expense code label followed by " Paid to Employee", and
            ' "-1" for every other label here. With expense code label "Item", "Item Paid to
            ' Employee" gives Yes = "1", while "Item is Product" gives Yes = "-1".
            Case CStr(gs_TimeEntry_CusLabels(0)) + " Bill", "Time Expense Billable", CStr(gs_ExpenseCode_CusLabels(0)) & " Paid to Employee", CStr(gs_ExpenseCode_CusLabels(0)) & " is Product", CStr(gs_ExpenseCode_CusLabels(0)) + " Billable"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = If(comboname.Text = CStr(gs_ExpenseCode_CusLabels(0)) & " Paid to Employee", "1", "-1")
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Bill status shows the words "Billed" and "Un-billed" over the codes "P" and "N" that
            ' the expense log Billed list uses.
            Case CStr(gs_TimeEntry_CusLabels(0)) + " Bill Status", "Time Expense" & " Bill Status"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Billed"
                drBoolValues.Item("BoolDBvalue") = "P"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Un-billed"
                drBoolValues.Item("BoolDBvalue") = "N"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Generic Yes/No flags whose heading is the combo's own text, so the caption follows
            ' the user-visible label.
            Case CStr(gs_TimeEntry_CusLabels(0)) + " Extra Work", "Time Expense is Vendor", "Time Expense" + " Extra", "Time Expense Memo Exists", CStr(gs_ActivityCode_CusLabels(0)) + " Is Inactive", CStr(gs_ExpenseCode_CusLabels(0)) + " Is Inactive", CStr(gs_ExpenseCode_CusLabels(0)) + " Billable"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Time entry flags 1 to 3 are matched either through custom labels 1, 2 and 3 or
            ' through the fixed "Time Expense Flag n" names. Each pair shares one Yes/No list.
            Case CStr(gs_TimeEntry_CusLabels(0)) & " " & CStr(gs_TimeEntry_CusLabels(1)), "Time Expense" & " Flag 1"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_TimeEntry_CusLabels(0)) & " " & CStr(gs_TimeEntry_CusLabels(2)), "Time Expense" & " Flag 2"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_TimeEntry_CusLabels(0)) & " " & CStr(gs_TimeEntry_CusLabels(3)), "Time Expense" & " Flag 3"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Expense item type list with the values "0", "1" and "2". The display text is fixed
            ' rather than taken from custom labels. Fixed lists are never sorted, so rows appear
            ' in the order they are added.
            Case CStr(gs_ExpenseCode_CusLabels(0)) & " Type", CStr(gs_ExpenseLog_CusLabels(0)) & " Type"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Other Charge Item"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Inventory"
                drBoolValues.Item("BoolDBvalue") = "1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Non-Inventory"
                drBoolValues.Item("BoolDBvalue") = "2"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The rows display the time entry and expense code custom labels, and the value column
            ' carries the short codes "TE" and "EL".
            Case "Time Expense Type"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = gs_TimeEntry_CusLabels(0)
                drBoolValues.Item("BoolDBvalue") = "TE"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = gs_ExpenseCode_CusLabels(0)
                drBoolValues.Item("BoolDBvalue") = "EL"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Billable"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The approval statuses 0 to 4 are assigned as Integers. Columns.Add with only a name
            ' creates String columns, so the stored values become "0" through "4", like the other
            ' fixed lists. The invoice and PTO approval lists below build the same five rows.
            Case "Time Expense Approval Status", CStr(gs_TimeEntry_CusLabels(0)) & " Approval Status", CStr(gs_ExpenseLog_CusLabels(0)) & " Approval Status", CStr(gs_Vendor_CusLabels(0)) & " Bill Approval Status"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No Status"
                drBoolValues.Item("BoolDBvalue") = 0
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Submitted"
                drBoolValues.Item("BoolDBvalue") = 1
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Approved"
                drBoolValues.Item("BoolDBvalue") = 2
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Forwarded"
                drBoolValues.Item("BoolDBvalue") = 3
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Rejected"
                drBoolValues.Item("BoolDBvalue") = 4
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Approval Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Invoice Approval Status"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No Status"
                drBoolValues.Item("BoolDBvalue") = 0
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Submitted"
                drBoolValues.Item("BoolDBvalue") = 1
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Approved"
                drBoolValues.Item("BoolDBvalue") = 2
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Forwarded"
                drBoolValues.Item("BoolDBvalue") = 3
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Rejected"
                drBoolValues.Item("BoolDBvalue") = 4
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Approval Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Overtime accepts both the custom time entry label plus " OT" and the fixed "Time
            ' Expense Overtime" name.
            Case CStr(gs_TimeEntry_CusLabels(0)) + " OT", "Time Expense Overtime"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Overtime"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_TimeEntry_CusLabels(0)) + " Approved", "Time Expense" & " Approved"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Approved"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Invoice Number"
                ' Offers only the distinct non-NULL invoice numbers already present in
                ' TransactionTable.
                sSQL = "SELECT DISTINCT TransactionInvNum FROM TransactionTable WHERE TransactionInvNum IS NOT NULL ORDER BY TransactionInvNum;"
                sValueMember = "TransactionInvNum"
                sHeading1 = "Invoice Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Only PayID is selected, so the list is single-column under the heading "ID".
            Case "Transaction Pay ID"
                sSQL = "SELECT DISTINCT PayID FROM TransactionTable WHERE PayID IS NOT NULL ORDER BY PayID;"
                sValueMember = "PayID"

                sHeading1 = "ID"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Employee custom-field labels 3 to 7 map in order to EmpOther1..EmpOther5, and the
            ' inner Select picks the physical column. If label 0 is "Staff" and label 3 is "Shirt
            ' Size", the text "Staff Shirt Size" gives "SELECT DISTINCT EmpOther1 FROM Employee
            ' WHERE (EmpOther1 IS NOT NULL) AND (EmpOther1 <> '');". The column name also becomes
            ' the value member and heading.
            Case CStr(gs_Employee_CusLabels(0)) + " " & CStr(gs_Employee_CusLabels(3)), CStr(gs_Employee_CusLabels(0)) + " " & CStr(gs_Employee_CusLabels(4)), CStr(gs_Employee_CusLabels(0)) + " " & CStr(gs_Employee_CusLabels(5)), CStr(gs_Employee_CusLabels(0)) + " " & CStr(gs_Employee_CusLabels(6)), CStr(gs_Employee_CusLabels(0)) + " " & CStr(gs_Employee_CusLabels(7))
                Select Case comboname.Text
                    Case gs_Employee_CusLabels(0) + " " & gs_Employee_CusLabels(3)
                        strEmpColumn = "EmpOther1"
                    Case gs_Employee_CusLabels(0) + " " & gs_Employee_CusLabels(4)
                        strEmpColumn = "EmpOther2"
                    Case gs_Employee_CusLabels(0) + " " & gs_Employee_CusLabels(5)
                        strEmpColumn = "EmpOther3"
                    Case gs_Employee_CusLabels(0) + " " & gs_Employee_CusLabels(6)
                        strEmpColumn = "EmpOther4"
                    Case gs_Employee_CusLabels(0) + " " & gs_Employee_CusLabels(7)
                        strEmpColumn = "EmpOther5"
                End Select
                sSQL = "SELECT DISTINCT " & strEmpColumn & " FROM Employee "
                sSQL = sSQL & "WHERE (" & strEmpColumn & " IS NOT NULL) "
                sSQL = sSQL & "AND (" & strEmpColumn & " <> '');"
                sValueMember = strEmpColumn
                sHeading1 = strEmpColumn
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Client custom fields use labels 1 to 5 and map to ClientOther1..ClientOther5. The
            ' offset differs from the employee block: client label 1 gives ClientOther1, while
            ' employee label 3 gives EmpOther1.
            Case CStr(gs_Client_CusLabels(0)) + " " & CStr(gs_Client_CusLabels(1)), CStr(gs_Client_CusLabels(0)) + " " & CStr(gs_Client_CusLabels(2)), CStr(gs_Client_CusLabels(0)) + " " & CStr(gs_Client_CusLabels(3)), CStr(gs_Client_CusLabels(0)) + " " & CStr(gs_Client_CusLabels(4)), CStr(gs_Client_CusLabels(0)) + " " & CStr(gs_Client_CusLabels(5))
                Select Case comboname.Text
                    Case gs_Client_CusLabels(0) + " " & gs_Client_CusLabels(1)
                        strClientColumn = "ClientOther1"
                    Case gs_Client_CusLabels(0) + " " & gs_Client_CusLabels(2)
                        strClientColumn = "ClientOther2"
                    Case gs_Client_CusLabels(0) + " " & gs_Client_CusLabels(3)
                        strClientColumn = "ClientOther3"
                    Case gs_Client_CusLabels(0) + " " & gs_Client_CusLabels(4)
                        strClientColumn = "ClientOther4"
                    Case gs_Client_CusLabels(0) + " " & gs_Client_CusLabels(5)
                        strClientColumn = "ClientOther5"
                End Select
                sSQL = "SELECT DISTINCT " & strClientColumn & " FROM Client "
                sSQL = sSQL & "WHERE (" & strClientColumn & " IS NOT NULL) "
                sSQL = sSQL & "AND (" & strClientColumn & " <> '');"
                sValueMember = strClientColumn
                sHeading1 = strClientColumn
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Project custom fields use labels 1 to 7 and the columns
            ' ProjectOther1..ProjectOther7. The query has the same DISTINCT, non-NULL, non-empty
            ' shape.
            Case CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(1)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(2)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(3)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(4)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(5)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(6)), CStr(gs_Project_CusLabels(0)) + " " & CStr(gs_Project_CusLabels(7))
                Select Case comboname.Text
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(1)
                        strProjectColumn = "ProjectOther1"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(2)
                        strProjectColumn = "ProjectOther2"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(3)
                        strProjectColumn = "ProjectOther3"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(4)
                        strProjectColumn = "ProjectOther4"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(5)
                        strProjectColumn = "ProjectOther5"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(6)
                        strProjectColumn = "ProjectOther6"
                    Case gs_Project_CusLabels(0) + " " & gs_Project_CusLabels(7)
                        strProjectColumn = "ProjectOther7"
                End Select
                sSQL = "SELECT DISTINCT " & strProjectColumn & " FROM Project "
                sSQL = sSQL & "WHERE (" & strProjectColumn & " IS NOT NULL) "
                sSQL = sSQL & "AND (" & strProjectColumn & " <> '');"
                sValueMember = strProjectColumn
                sHeading1 = strProjectColumn
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Payment methods are a fixed list. The first entry's text, and the thirteenth with an
            ' "E-" prefix, come from company custom label 21. Values run "1" to "9", then "A",
            ' then "11" to "14". All are text, and the list shows them in the order added.
            Case "Payment Method"
                dttoBind.Columns.Add("PayMethodText")
                dttoBind.Columns.Add("PayMethodValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = gs_Company_CusLabels(21)

                drEntryType.Item("PayMethodValue") = "1"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Cash"

                drEntryType.Item("PayMethodValue") = "2"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Credit"
                drEntryType.Item("PayMethodValue") = "3"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Write-Off"

                drEntryType.Item("PayMethodValue") = "4"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Other"
                drEntryType.Item("PayMethodValue") = "5"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Debit"
                drEntryType.Item("PayMethodValue") = "6"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Credit Card"
                drEntryType.Item("PayMethodValue") = "7"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "EFT"
                drEntryType.Item("PayMethodValue") = "8"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Money Order"
                drEntryType.Item("PayMethodValue") = "9"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "User Retainer"
                drEntryType.Item("PayMethodValue") = "A"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "NSF"
                drEntryType.Item("PayMethodValue") = "11"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "PayPal"
                drEntryType.Item("PayMethodValue") = "12"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "E-" + gs_Company_CusLabels(21)
                drEntryType.Item("PayMethodValue") = "13"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PayMethodText") = "Wire Transfer"
                drEntryType.Item("PayMethodValue") = "14"
                dttoBind.Rows.Add(drEntryType)
                sValueMember = "PayMethodValue"
                sDisplayMember = "PayMethodText"
                sHeading1 = "Payment Method"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Time Expense Bill Rate"
                sSQL = "SELECT DISTINCT TEBillRate FROM TimeExpense WHERE TEBillRate IS NOT NULL ORDER BY TEBillRate;"
                sValueMember = "TEBillRate"
                sHeading1 = "Bill Rate"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Time Expense Cost Rate"
                sSQL = "SELECT DISTINCT TECostRate FROM TimeExpense WHERE TECostRate IS NOT NULL ORDER BY TECostRate;"
                sValueMember = "TECostRate"
                sHeading1 = "Cost Rate"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Vendor_CusLabels(0)) + " Group"
                ' Vendor groups are employee groups with a non-zero IsVendorGroup, so the same
                ' EGID/EGName columns serve both group lists.
                sSQL = "SELECT EGID, EGName FROM EmployeeGroup WHERE IsVendorGroup <> 0 ORDER BY EGID;"
                sValueMember = "EGID"
                sDisplayMember = "EGName"
                sHeading1 = "Vendor ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            Case "Fee Schedule Status"
                ' This query has no NULL filter, so a NULL status, if stored, gives an empty
                ' entry. The same holds for the expense fee schedule status list below.
                sSQL = "SELECT DISTINCT Status FROM FeeSchedule ORDER BY Status"

                sValueMember = "Status"

                sHeading1 = "Status"
                iDropdownwidth = 0
            Case "Expense Fee Schedule Status"
                'plugged in fee schedule exp status functionality from version 2009
                sSQL = "SELECT DISTINCT Status FROM FeeScheduleExp ORDER BY Status"

                sValueMember = "Status"

                sHeading1 = "Status"
                iDropdownwidth = 0
            Case "Expense Fee Schedule ID"
                ' Expense fee schedules use the same active-or-NULL status rule as the time fee
                ' schedule list.
                sSQL = "SELECT FSExpID, FSName FROM FeeScheduleExp  WHERE (status IS NULL OR status = 'Active') ORDER BY FSExpID;"
                sValueMember = "FSExpID"
                sDisplayMember = "FSName"
                sHeading1 = "Expense Fee Schedule ID"
                sHeading2 = "Name"
                iDropdownwidth = -1
            ' Client status values come from the client rows themselves, each listed once, with
            ' NULL excluded.
            Case CStr(gs_Client_CusLabels(0)) + " Status"
                sSQL = "SELECT DISTINCT Status FROM Client WHERE Status IS NOT NULL ORDER BY Status;"
                sValueMember = "Status"
                sHeading1 = "Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Journal Type"
                sSQL = "SELECT DISTINCT Description,JType "
                sSQL = sSQL & "FROM  ProjectJournaltype ORDER BY Description"
                ' Journal types are loaded at once into dtBoolValues through gf_GetDataTable, so
                ' they take the fixed-list binding path: Description is displayed and JType is the
                ' value. If that call yields no rows, the later check falls through to the query
                ' path, which runs sSQL again through the adapter and then displays JType
                ' directly.
                dtBoolValues = gf_GetDataTable(sSQL, ls_ConnectStringForReports)
                sValueMember = "JType"
                sDisplayMember = "Description"
                sHeading1 = "Journal Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Employee_CusLabels(0)) & " Status"
                sSQL = "SELECT DISTINCT Status FROM Employee WHERE Status IS NOT NULL ORDER BY Status;"
                sValueMember = "Status"
                sHeading1 = "Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The heading is rebuilt from the vendor custom label, so it follows renames of that
            ' entity.
            Case CStr(gs_Vendor_CusLabels(0)) & " Records"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = gs_Vendor_CusLabels(0) & " Records"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Account ID", "Debit Account", "Credit Account", "Deposit To Account", "Deposit From Account", "PL Cash Account ID", "PL Accrual Account ID"
                ' The bracketed aliases let the column names contain spaces, so sValueMember must
                ' be "Account ID" with the space. As with every query result, the combos bind both
                ' display and value to sValueMember, and the Name column shows beside it with the
                ' caption Account Name. The ORDER BY text comes from gf_SetAccountOrderBy.
                sSQL = "SELECT AccountID AS [Account ID],AccountName AS [Name],AccountTypeName AS [Type] FROM AccountList INNER JOIN AccountTypeList ON AccountList.AccountTypeID=AccountTypeList.AccountTypeID ORDER BY " & gf_SetAccountOrderBy(False, False) & ";"
                sValueMember = "Account ID"
                sDisplayMember = "AccountName"
                sHeading1 = "Account ID"
                sHeading2 = "Account Name"
                iShowColumnHead = 0
                iDropdownwidth = -1
            Case "Account Type"
                sSQL = "SELECT DISTINCT AccountTypeName,AccountTypeID "
                sSQL = sSQL & "FROM  AccountTypeList ORDER BY AccountTypeName"
                ' Same immediate-load pattern as Journal Type: when rows come back,
                ' AccountTypeName is displayed and AccountTypeID is the value.
                dtBoolValues = gf_GetDataTable(sSQL, ls_ConnectStringForReports)
                sValueMember = "AccountTypeID"
                sDisplayMember = "AccountTypeName"
                sHeading1 = "Account Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Account Is Inactive"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Account Is Inactive"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The heading is built from the PO custom label rather than the combo text, and each
            ' distinct PO number is listed once.
            Case CStr(gs_PO_Cuslabels(0)) + " Number"
                sSQL = "SELECT DISTINCT PONumber FROM PurchaseOrder WHERE PONumber IS NOT NULL ORDER BY PONumber;"
                sValueMember = "PONumber"
                sHeading1 = CStr(gs_PO_Cuslabels(0)) & " Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case CStr(gs_Vendor_CusLabels(0)) & " ID", CStr(gs_PO_Cuslabels(0)) + " " + CStr(gs_Vendor_CusLabels(0)) + " ID"
                ' Vendors are read from the Employee table, limited to rows with a non-zero IsSub.
                ' Because the value member is EmployeeID, non-supervisor users also get the
                ' "Current User" row in this list.
                sSQL = "SELECT EmployeeID, EmpLName FROM Employee WHERE IsSub <> 0 ORDER BY EmployeeID;"
                sValueMember = "EmployeeID"
                sDisplayMember = "EmpLName"
                sHeading1 = CStr(gs_Vendor_CusLabels(0)) & " ID"
                sHeading2 = "Last Name"
                iDropdownwidth = -1
            ' Vendor bill numbers come from the distinct non-NULL values already in VendorBill.
            Case CStr(gs_Vendor_CusLabels(0)) & " Bill Number"
                sSQL = "SELECT DISTINCT BillNumber FROM VendorBill WHERE BillNumber IS NOT NULL ORDER BY BillNumber;"
                sValueMember = "BillNumber"
                sHeading1 = CStr(gs_Vendor_CusLabels(0)) & " Bill Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Late Fee Invoices"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Show Late Fee Invoices"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Retainer invoice numbers are read from RetainerHistory, a different source from the
            ' "Invoice Number" list, which reads TransactionTable.
            Case "Retainer Invoice Number"
                sSQL = "SELECT DISTINCT TransactionInvNum FROM RetainerHistory WHERE TransactionInvNum IS NOT NULL ORDER BY TransactionInvNum;"
                sValueMember = "TransactionInvNum"
                sHeading1 = "Retainer Invoice Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "To Do Entry Type"
                ' Entry type values jump from "3" to "17" for General. This routine only carries
                ' them in the value column and does not interpret them.
                dttoBind.Columns.Add("EntryTypeText")
                dttoBind.Columns.Add("EntryTypeValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Employees"

                drEntryType.Item("EntryTypeValue") = "0"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Vendors"

                drEntryType.Item("EntryTypeValue") = "1"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Clients"

                drEntryType.Item("EntryTypeValue") = "2"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Projects"

                drEntryType.Item("EntryTypeValue") = "3"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "General"

                drEntryType.Item("EntryTypeValue") = "17"
                dttoBind.Rows.Add(drEntryType)

                sValueMember = "EntryTypeValue"
                sDisplayMember = "EntryTypeText"
                sHeading1 = "To Do Entry Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' To-do priorities use the values "0" for High through "2" for Low.
            Case "Priority"
                dttoBind.Columns.Add("PriorityText")
                dttoBind.Columns.Add("PriorityValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "High"
                drEntryType.Item("PriorityValue") = "0"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "Medium"
                drEntryType.Item("PriorityValue") = "1"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "Low"
                drEntryType.Item("PriorityValue") = "2"
                dttoBind.Rows.Add(drEntryType)

                sValueMember = "PriorityValue"
                sDisplayMember = "PriorityText"
                sHeading1 = "Priority"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Work flow entry types carry the values 7, 8, 9, 11, 15 and 16 as text. Each display
            ' word is added with its value, and the order here is the order the user sees.
            Case "Work Flow Entry Type"
                dttoBind.Columns.Add("EntryTypeText")
                dttoBind.Columns.Add("EntryTypeValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Expense Log"
                drEntryType.Item("EntryTypeValue") = "7"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Time Entries"

                drEntryType.Item("EntryTypeValue") = "8"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Invoices"
                drEntryType.Item("EntryTypeValue") = "9"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "VendorBill"
                drEntryType.Item("EntryTypeValue") = "11"
                dttoBind.Rows.Add(drEntryType)
                '********* code added for vendor PO
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "Purchase Order"
                drEntryType.Item("EntryTypeValue") = "15"
                dttoBind.Rows.Add(drEntryType)
                '********* end code added for vendor PO
                'START OF PTO
                drEntryType = dttoBind.NewRow
                drEntryType.Item("EntryTypeText") = "PTO"
                drEntryType.Item("EntryTypeValue") = "16"
                dttoBind.Rows.Add(drEntryType)
                'END OF PTO
                sValueMember = "EntryTypeValue"
                sDisplayMember = "EntryTypeText"
                sHeading1 = "Work Flow Entry Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Work flow actions have values 0 to 5. UnApprove is added last with "5", so the
            ' display order is neither alphabetical nor grouped by meaning.
            Case "Work Flow Action"
                dttoBind.Columns.Add("WFText")
                dttoBind.Columns.Add("WFValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "UnSubmit"
                drEntryType.Item("WFValue") = "0"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "Submit"
                drEntryType.Item("WFValue") = "1"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "Approve"
                drEntryType.Item("WFValue") = "2"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "Forward"
                drEntryType.Item("WFValue") = "3"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "Reject"
                drEntryType.Item("WFValue") = "4"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("WFText") = "UnApprove"
                drEntryType.Item("WFValue") = "5"
                dttoBind.Rows.Add(drEntryType)

                sValueMember = "WFValue"
                sDisplayMember = "WFText"
                sHeading1 = "Work Flow Action"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Work Flow Action By"
                ' Action-by and work flow type values are whatever strings the WorkFlow table
                ' holds, each listed once.
                sSQL = "SELECT DISTINCT ActionBy FROM WorkFlow WHERE ActionBy IS NOT NULL ORDER BY ActionBy;"
                sValueMember = "ActionBy"
                sHeading1 = "Work Flow Action By"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Work Flow Type"
                sSQL = "SELECT DISTINCT WorkFlowType FROM WorkFlow WHERE WorkFlowType IS NOT NULL ORDER BY WorkFlowType;"
                sValueMember = "WorkFlowType"
                sHeading1 = "Work Flow Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Transaction Type"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                ' The first transaction type's text comes from company custom label 21, and the
                ' rest are fixed codes. "22" (MNLINV) is added before "21" (OTHER), and because
                ' fixed lists are never sorted, that is the order shown.
                drBoolValues.Item("BoolText") = gs_Company_CusLabels(21)

                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "EFT"

                drBoolValues.Item("BoolDBvalue") = "1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Transfer"
                drBoolValues.Item("BoolDBvalue") = "2"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Deposit"
                drBoolValues.Item("BoolDBvalue") = "3"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "BillPay"
                drBoolValues.Item("BoolDBvalue") = "4"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "GENJRNL"
                drBoolValues.Item("BoolDBvalue") = "5"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Bill"
                drBoolValues.Item("BoolDBvalue") = "6"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "BillCredit"
                drBoolValues.Item("BoolDBvalue") = "7"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "CREDMEMO"
                drBoolValues.Item("BoolDBvalue") = "8"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "CCCHARGE"
                drBoolValues.Item("BoolDBvalue") = "9"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "CCCREDIT"
                drBoolValues.Item("BoolDBvalue") = "10"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Discount"
                drBoolValues.Item("BoolDBvalue") = "11"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Invoice"
                drBoolValues.Item("BoolDBvalue") = "12"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "ITEMRCPT"
                drBoolValues.Item("BoolDBvalue") = "13"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "LIABCHK"
                drBoolValues.Item("BoolDBvalue") = "14"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "PAYCHK"
                drBoolValues.Item("BoolDBvalue") = "15"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Payment"
                drBoolValues.Item("BoolDBvalue") = "16"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "STMTCHG"
                drBoolValues.Item("BoolDBvalue") = "17"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "RCPT"
                drBoolValues.Item("BoolDBvalue") = "18"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "TAXPMT"
                drBoolValues.Item("BoolDBvalue") = "19"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "MNLINV"
                drBoolValues.Item("BoolDBvalue") = "22"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "OTHER"
                drBoolValues.Item("BoolDBvalue") = "21"
                dtBoolValues.Rows.Add(drBoolValues)

                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Transaction Type"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Reference"
                ' The Reference list excludes only NULL. The Payee list below also excludes empty
                ' strings.
                sSQL = "SELECT DISTINCT Ref FROM APTransactionTable WHERE Ref IS NOT NULL ORDER BY Ref;"
                sValueMember = "Ref"
                sHeading1 = "Reference"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Payee"
                sSQL = "SELECT DISTINCT PayeeID FROM APTransactionTable WHERE PayeeID IS NOT NULL AND PayeeID  <> '' ORDER BY PayeeID;"
                sValueMember = "PayeeID"
                sHeading1 = "Payee"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Check Number"
                sSQL = "SELECT DISTINCT CheckNumber FROM CheckDetails WHERE CheckNumber IS NOT NULL ORDER BY CheckNumber;"
                sValueMember = "CheckNumber"
                sHeading1 = "Check Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The To Print flag uses the usual "-1"/"0" Yes/No values.
            Case "To Print"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "To Print"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Depositor"
                sSQL = "SELECT DISTINCT DepositorID FROM DepositDetails WHERE DepositorID IS NOT NULL ORDER BY DepositorID;"
                sValueMember = "DepositorID"
                sHeading1 = "Depositor"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Depositor and payee types share one list whose texts are the vendor, employee and
            ' client custom labels, with the values "0", "1" and "2" in that order.
            Case "Depositor Type", "Payee Type"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = gs_Vendor_CusLabels(0)
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = gs_Employee_CusLabels(0)
                drBoolValues.Item("BoolDBvalue") = "1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = gs_Client_CusLabels(0)
                drBoolValues.Item("BoolDBvalue") = "2"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = comboname.Text
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' Reference and referral numbers both come from TransactionTable, with NULL and empty
            ' strings excluded.
            Case "Reference Number"
                sSQL = "SELECT DISTINCT ReferenceNum FROM TransactionTable WHERE ReferenceNum IS NOT NULL AND ReferenceNum <> '' ORDER BY ReferenceNum;"
                sValueMember = "ReferenceNum"
                sHeading1 = "Reference Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Referral Number"
                sSQL = "SELECT DISTINCT RFNumber FROM TransactionTable WHERE RFNumber IS NOT NULL AND RFNumber <> '' ORDER BY RFNumber;"
                sValueMember = "RFNumber"
                sHeading1 = "Referral Number"
                iShowColumnHead = 0
                iDropdownwidth = 0
            ' The label and heading are built from fsSyncSoftware, so this Case matches only when
            ' that member's value plus " Synced" equals the combo text at run time.
            Case fsSyncSoftware & " Synced"
                dtBoolValues.Columns.Add("BoolText")
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Yes"
                drBoolValues.Item("BoolDBvalue") = "-1"
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No"
                drBoolValues.Item("BoolDBvalue") = "0"
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = (fsSyncSoftware & " Synced")
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "To Do Status"
                ' The alias [Status] keeps the result column name equal to sValueMember.
                sSQL = "SELECT DISTINCT Status AS [Status] "
                sSQL = sSQL + "FROM ToDoTable WHERE Status IS NOT NULL AND Status  <> '' ORDER BY Status;"
                sValueMember = "Status"
                sHeading1 = "Status"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Payment Reference"
                ' Payment references exclude NULL and empty strings. The heading "Pay Ref" differs
                ' from the label text.
                sSQL = "SELECT DISTINCT PayRef "
                sSQL = sSQL + "FROM Payment WHERE PayRef IS NOT NULL AND PayRef  <> '' ORDER BY PayRef;"
                sValueMember = "PayRef"
                sHeading1 = "Pay Ref"
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "PTO Approval Status"
                'START OF PTO
                dtBoolValues.Columns.Add("BoolText")
                ' PTO approval uses the same five status rows and heading as the time and expense
                ' approval lists.
                dtBoolValues.Columns.Add("BoolDBvalue")
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "No Status"
                drBoolValues.Item("BoolDBvalue") = 0
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Submitted"
                drBoolValues.Item("BoolDBvalue") = 1
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Approved"
                drBoolValues.Item("BoolDBvalue") = 2
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Forwarded"
                drBoolValues.Item("BoolDBvalue") = 3
                dtBoolValues.Rows.Add(drBoolValues)
                drBoolValues = dtBoolValues.NewRow
                drBoolValues.Item("BoolText") = "Rejected"
                drBoolValues.Item("BoolDBvalue") = 4
                dtBoolValues.Rows.Add(drBoolValues)
                sValueMember = "BoolDBvalue"
                sDisplayMember = "BoolText"
                sHeading1 = "Approval Status"
                iShowColumnHead = 0
                iDropdownwidth = 0

                'END OF PTO

            Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(5)), CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(6)), CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(7)), CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(9)), CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(10)), CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(11)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(4)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(5)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(6)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(7)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(8)), CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(9)), "Time Expense" + " Custom 1", "Time Expense" + " Custom 2", "Time Expense" + " Custom 3", "Time Expense" + " Custom 4", "Time Expense" + " Custom 5", "Time Expense" + " Custom 6"
                ' Twelve custom-label texts and six fixed "Time Expense Custom n" names map to a
                ' table in strValueColTE and a table-qualified column in strDispColTE. Time entry
                ' labels 5, 6 and 7 map to Other1..Other3, and labels 9, 10 and 11 to
                ' Other4..Other6. Expense log labels 4 to 9 map to Other1..Other6.
                Select Case comboname.Text
                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(5))
                        strDispColTE = "TimeEntry.Other1"
                        strValueColTE = "TimeEntry"
                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(6))
                        strDispColTE = "TimeEntry.Other2"
                        strValueColTE = "TimeEntry"

                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(7))
                        strDispColTE = "TimeEntry.Other3"
                        strValueColTE = "TimeEntry"

                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(9))
                        strDispColTE = "TimeEntry.Other4"
                        strValueColTE = "TimeEntry"

                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(10))
                        strDispColTE = "TimeEntry.Other5"
                        strValueColTE = "TimeEntry"

                    Case CStr(gs_TimeEntry_CusLabels(0)) + " " + CStr(gs_TimeEntry_CusLabels(11))
                        strDispColTE = "TimeEntry.Other6"
                        strValueColTE = "TimeEntry"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(4))
                        strDispColTE = "ExpenseLog.Other1"
                        strValueColTE = "ExpenseLog"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(5))
                        strDispColTE = "ExpenseLog.Other2"
                        strValueColTE = "ExpenseLog"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(6))
                        strDispColTE = "ExpenseLog.Other3"
                        strValueColTE = "ExpenseLog"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(7))
                        strDispColTE = "ExpenseLog.Other4"
                        strValueColTE = "ExpenseLog"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(8))
                        strDispColTE = "ExpenseLog.Other5"
                        strValueColTE = "ExpenseLog"

                    Case CStr(gs_ExpenseLog_CusLabels(0)) + " " + CStr(gs_ExpenseLog_CusLabels(9))
                        strDispColTE = "ExpenseLog.Other6"
                        strValueColTE = "ExpenseLog"


                    Case "Time Expense" + " Custom 1"
                        strDispColTE = "TimeExpense.Other1"
                        strValueColTE = "TimeExpense"

                    Case "Time Expense" + " Custom 2"
                        strDispColTE = "TimeExpense.Other2"
                        strValueColTE = "TimeExpense"

                    Case "Time Expense" + " Custom 3"
                        strDispColTE = "TimeExpense.Other3"
                        strValueColTE = "TimeExpense"

                    Case "Time Expense" + " Custom 4"
                        strDispColTE = "TimeExpense.Other4"
                        strValueColTE = "TimeExpense"
                    Case "Time Expense" + " Custom 5"
                        strDispColTE = "TimeExpense.Other5"
                        strValueColTE = "TimeExpense"
                    Case "Time Expense" + " Custom 6"
                        strDispColTE = "TimeExpense.Other6"
                        strValueColTE = "TimeExpense"
                End Select
                ' The qualified column is used in the SELECT, in the WHERE and as value member and
                ' heading. "Time Expense Custom 2" gives "SELECT DISTINCT TimeExpense.Other2 FROM
                ' TimeExpense WHERE (TimeExpense.Other2 IS NOT NULL) AND (TimeExpense.Other2 <>
                ' '');".
                sSQL = "SELECT DISTINCT " & strDispColTE & " FROM " & strValueColTE & " "
                sSQL = sSQL & "WHERE (" & strDispColTE & " IS NOT NULL) "
                sSQL = sSQL & "AND (" & strDispColTE & " <> '');"
                sValueMember = strDispColTE
                sHeading1 = strDispColTE
                iShowColumnHead = 0
                iDropdownwidth = 0
            Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(1)), "Invoice" + " " + CStr(gs_Invoice_Cuslabels(2)), "Invoice" + " " + CStr(gs_Invoice_Cuslabels(3)), "Invoice" + " " + CStr(gs_Invoice_Cuslabels(4)), "Invoice" + " " + CStr(gs_Invoice_Cuslabels(5))
                ' Invoice custom fields are matched on the fixed word "Invoice" plus labels 1 to 5
                ' of gs_Invoice_Cuslabels. They read Other1..Other5 from TransactionTable without
                ' a table qualifier.
                Select Case comboname.Text
                    Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(1))
                        strvaluemember = "Other1"
                    Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(2))
                        strvaluemember = "Other2"

                    Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(3))
                        strvaluemember = "Other3"

                    Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(4))
                        strvaluemember = "Other4"

                    Case "Invoice" + " " + CStr(gs_Invoice_Cuslabels(5))
                        strvaluemember = "Other5"

                End Select
                sSQL = "SELECT DISTINCT " & strvaluemember & " FROM TransactionTable "
                sSQL = sSQL & "WHERE (" & strvaluemember & " IS NOT NULL) "
                sSQL = sSQL & "AND (" & strvaluemember & " <> '');"
                sValueMember = strvaluemember
                sHeading1 = strvaluemember
                iShowColumnHead = 0
                iDropdownwidth = 0

            ' Allocation priority values are 100, 80, 60, 40 and 0, unlike the 0 to 2 values of
            ' the to-do Priority list, even though both use the PriorityText/PriorityValue
            ' columns.
            Case "Allocation Priority"
                dttoBind.Columns.Add("PriorityText")
                dttoBind.Columns.Add("PriorityValue")
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "Urgent"
                drEntryType.Item("PriorityValue") = "100"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "High"
                drEntryType.Item("PriorityValue") = "80"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "Medium"
                drEntryType.Item("PriorityValue") = "60"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "Low"
                drEntryType.Item("PriorityValue") = "40"
                dttoBind.Rows.Add(drEntryType)
                drEntryType = dttoBind.NewRow
                drEntryType.Item("PriorityText") = "No Priority"
                drEntryType.Item("PriorityValue") = "0"
                dttoBind.Rows.Add(drEntryType)

                sValueMember = "PriorityValue"
                sDisplayMember = "PriorityText"
                sHeading1 = "Priority"


                iShowColumnHead = 0
                iDropdownwidth = 0

            Case "Class"
                ' Class names are both displayed and used as value. No DISTINCT or NULL filter is
                ' applied, so the list mirrors ClassList row for row.
                sSQL = "SELECT ClassName FROM ClassList ORDER BY ClassName;"
                sValueMember = "ClassName"

                sHeading1 = "Name"
                iDropdownwidth = 0
        End Select


        Dim min1 As UltraCombo = Nothing
        Dim max1 As UltraCombo = Nothing

        ' Each field combo cmbFieldN, for N from 3 to 8, owns cmbFromN and cmbToN. Comparing the
        ' upper-cased Name makes the match ignore letter case. Any other combo leaves both
        ' variables Nothing, and the lines that follow need them set.
        Select Case comboname.Name.ToUpper
            Case "CMBFIELD3"
                min1 = cmbFrom3
                max1 = cmbTo3
            Case "CMBFIELD4"
                min1 = cmbFrom4
                max1 = cmbTo4
            Case "CMBFIELD5"
                min1 = cmbFrom5
                max1 = cmbTo5
            Case "CMBFIELD6"
                min1 = cmbFrom6
                max1 = cmbTo6
            Case "CMBFIELD7"
                min1 = cmbFrom7
                max1 = cmbTo7
            Case "CMBFIELD8"
                min1 = cmbFrom8
                max1 = cmbTo8
        End Select

        ' Both combos are enabled before any data is loaded, so the pair is enabled even when the
        ' query returns no rows.
        min1.Enabled = True
        max1.Enabled = True

        Dim dt1 As New DataTable


        ' Source precedence: rows in dttoBind win, then rows in dtBoolValues. Only when both
        ' tables are empty is sSQL run against the reports connection.
        If dttoBind.Rows.Count > 0 Then
            dt1 = dttoBind
        ElseIf dtBoolValues.Rows.Count > 0 Then
            dt1 = dtBoolValues
        Else
            adoNewCnnctn = New OleDbConnection(ls_ConnectStringForReports)

            ' Fill opens the closed connection for the read and closes it again, so no explicit
            ' Open is needed. dAdapter is a member of the form rather than a local, so each call
            ' overwrites it before disposing it.
            dAdapter = New OleDbDataAdapter(sSQL, adoNewCnnctn)
            dAdapter.Fill(dt1)
            dAdapter.Dispose()
        End If
        ' Unbinding and blanking both combos drops the previous list and typed text before the
        ' member names change. A range left from the previous field therefore cannot carry into
        ' the new one.
        min1.DataSource = Nothing
        max1.DataSource = Nothing
        min1.Text = ""
        max1.Text = ""
        ' Fixed lists show their text column and pass on the code. Query results show and pass on
        ' the same column, the value member, and a second column appears beside it only through
        ' the layout code below.
        If dttoBind.Rows.Count > 0 Or dtBoolValues.Rows.Count > 0 Then
            min1.DisplayMember = sDisplayMember
            min1.ValueMember = sValueMember
            max1.DisplayMember = sDisplayMember
            max1.ValueMember = sValueMember
        Else
            min1.DisplayMember = sValueMember
            min1.ValueMember = sValueMember
            max1.DisplayMember = sValueMember
            max1.ValueMember = sValueMember
        End If
        ' For users other than SUPERVISOR, an extra row is appended to every EmployeeID list.
        ' Column 0 gets the text "Current User", and the other columns stay DBNull. Column 0 is
        ' EmployeeID in both the employee and vendor queries. The user ID comparison ignores case,
        ' and since both combos share dt1, the row appears in From and To.
        If sValueMember = "EmployeeID" AndAlso gs_UserID.ToUpper <> "SUPERVISOR" Then
            Dim dr As DataRow
            dr = dt1.NewRow
            dr(0) = "Current User"
            dt1.Rows.Add(dr)
        End If
        ' Both combos are bound to the same DataTable instance, but each has its own
        ' DisplayLayout, so their columns are configured separately below.
        min1.DataSource = dt1
        max1.DataSource = dt1
        If bShowSub Then
            ' The Sub column exists only in the employee query, the one Case that sets bShowSub.
            ' Styling it as a checkbox shows the IsSub flag as a tick rather than its raw value.
            min1.DisplayLayout.Bands(0).Columns("Sub").Style = ColumnStyle.CheckBox
            max1.DisplayLayout.Bands(0).Columns("Sub").Style = ColumnStyle.CheckBox
        End If
        With min1.DisplayLayout.Bands(0)
            ' fp_CustomLabelFieldHeadings is called with each heading variable before its caption
            ' is set on the From combo. The To combo block reuses those same variables without
            ' calling it again, so both captions come from whatever the variables hold after these
            ' calls.
            Call fp_CustomLabelFieldHeadings(sHeading1)
            .Columns(0).Header.Caption = sHeading1
            ' Two-column layout: column 1 is shown with caption sHeading2, the list is fixed at
            ' 200 pixels wide, and all columns are resized to fit. Columns(1) is read here without
            ' a count check, which holds because every Case setting -1 selects at least two
            ' columns.
            If iDropdownwidth = -1 Then
                .Columns(1).Hidden = False
                Call fp_CustomLabelFieldHeadings(sHeading2)
                .Columns(1).Header.Caption = sHeading2
                min1.DropDownWidth = 200
                min1.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            Else
                ' Single-column layout: any second column is hidden, as in fixed lists, the
                ' journal and account type tables, or a two-column query. Only column 0 shows, the
                ' list width follows the combo's own width, and the last visible column stretches
                ' to fill it.
                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = True
                End If
                'TN: 29167
                'Change dropdown alignment
                min1.DropDownWidth = min1.Width
                min1.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            End If

        End With
        ' The To combo mirrors the From layout but checks the column count before touching column
        ' 1 in both branches. It reads sHeading2 as it stands after the From block.
        With max1.DisplayLayout.Bands(0)
            .Columns(0).Header.Caption = sHeading1

            If iDropdownwidth = -1 Then
                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = False

                    .Columns(1).Header.Caption = sHeading2
                End If
                max1.DropDownWidth = 200
                max1.DisplayLayout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
            Else

                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = True
                End If
                'TN: 29167
                'Change dropdown alignment
                max1.DropDownWidth = max1.Width
                max1.DisplayLayout.AutoFitStyle = AutoFitStyle.ExtendLastColumn
            End If

        End With

    End Sub

#End Region

End Class
