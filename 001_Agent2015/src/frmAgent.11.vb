Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form
#Region "Filters"

    ''' <summary>
    ''' Rewrites the picked From and To labels in place with the codes the filter needs. Each side
    ''' is converted on its own, so From "Cash" To "Check" becomes "2" and "1" with no ordering
    ''' check. A label that no branch knows is left exactly as passed in.
    ''' </summary>
    Private Sub fp_GetFilterValues(ByVal ls_combo As String, ByRef ls_From As String, ByRef ls_To As String)
        ' Any exception ends the conversion and leaves both values as they stood at that moment,
        ' possibly one converted and one not, and the caller gets no signal.
        Try
            ' Cases are tested top to bottom and the first match wins. A custom-label combination
            ' that equals a fixed name such as "Priority" therefore passes through unconverted.
            Select Case ls_combo
#Region "Specific Cases"
                Case "Payment Method"
                    If ls_From = "Check" Then
                        ' With Option Strict Off the integer is stored in its string form, so
                        ' "Check" becomes "1".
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
                        ' The code after 9 is the letter "A", so every payment method code stays
                        ' one character long.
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

                ' The first custom time-entry label is put in front of " Bill Status", so a label
                ' "Hours" gives "Hours Bill Status". Both names use the same P/N codes.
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
                ' Status codes run 0 to 4 in the order listed. Work Flow Action below uses the
                ' same numbers for the matching actions.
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
                ' These names are built from the label arrays whenever a combo name gets this far.
                ' The employee and client arrays need at least 6 elements and the project array at
                ' least 8. A shorter or missing array makes the indexing throw, the handler
                ' swallows it, and every name that reaches these cases keeps its labels.
                Case gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(1), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(2), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(3), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(4), gs_Employee_CusLabels(0) + " " + gs_Employee_CusLabels(5)
                Case gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(1), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(2), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(3), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(4), gs_Client_CusLabels(0) + " " + gs_Client_CusLabels(5)
                ' A custom field matched here skips every conversion below, including the yes/no
                ' handling in Case Else.
                Case gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(1), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(2), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(3), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(4), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(5), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(6), gs_Project_CusLabels(0) + " " + gs_Project_CusLabels(7)
                    ''Leave the values as is

#End Region
                ' Work Flow Entry Type below uses the same label-to-code table, 0 to 17. A change
                ' here has to be repeated there, or the two filters will disagree.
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
                ' High is 0 and Low is 2, so a range from High to Low gives From 0 and To 2.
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

                ' Codes 0 to 4 line up with the approval statuses above: UnSubmit 0, Submit 1,
                ' Approve 2, Forward 3, Reject 4. UnApprove adds 5.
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

                ' Every combo name not matched above is treated as a possible yes/no field. Labels
                ' other than yes or no pass through unchanged.
                Case Else
                    ' ToUpper makes the yes/no match case-insensitive, so "yes", "Yes" and "YES"
                    ' all convert. A Nothing value throws here, and the Catch then leaves ls_To
                    ' unconverted as well.
                    If ls_From.ToUpper = "YES" Then
                        ' Yes is stored as -1, the value True takes when Visual Basic converts it
                        ' to an integer. No is stored as 0.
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

#End Region
End Class
