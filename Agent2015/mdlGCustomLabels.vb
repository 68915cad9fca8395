' Loads display captions for each record type from the CustomLabel table into module-level string
' arrays that other code reads when it labels screens and fields. gp_FillCustomLabelsArrays is the
' entry point. For a non-BQ data file it writes only built-in slot-0 captions. Otherwise it closes
' the shared cnGlobal, may call gp_cnGlobal, and runs the per-table loaders that its value
' argument selects. Each loader opens its own OleDbConnection from the given connection string or
' from cnGlobal's. It seeds its array with defaults, overwrites slots from matching rows, and puts
' defaults back when reading fails. Slot 0 of each array holds the caption of the record type.
Option Strict Off
Option Explicit On

Imports Agent2015.GenDeclerations
Imports System.Data.OleDb
Module mdlGCustomLabels
    ''' <summary>
    ''' Twelve slots, 0 to 11, filled by gp_GetTimeEntryCustomLabel. Slot 0 is the caption, 1 to 3
    ''' hold FLAG1 to FLAG3, and 4 holds C-TIME. OTHER1 to OTHER3 map to 5 to 7, and OTHER4 to
    ''' OTHER6 map to 9 to 11.
    ''' </summary>
    Public gs_TimeEntry_CusLabels(11) As String
    ''' <summary>
    ''' Eleven slots, 0 to 10. gp_GetExpenseLogCustomLabel fills 0 to 9: the caption, then FLAG1 to
    ''' FLAG3 in 1 to 3, then OTHER1 to OTHER6 in 4 to 9.
    ''' </summary>
    Public gs_ExpenseLog_CusLabels(10) As String
    ''' <summary>
    ''' Eight slots. The caption is in 0, OTHERHRS1 and OTHERHRS2 are in 1 and 2, and OTHER1 to
    ''' OTHER5 are in 3 to 7.
    ''' </summary>
    Public gs_Employee_CusLabels(7) As String
    Public gs_Vendor_CusLabels(1) As String
    ''' <summary>
    ''' Seven slots, 0 to 6. The loader fills 0 with the caption and 1 to 5 with OTHER1 to OTHER5.
    ''' </summary>
    Public gs_Client_CusLabels(6) As String
    Public gs_ActivityCode_CusLabels(1) As String
    Public gs_ExpenseCode_CusLabels(1) As String
    ''' <summary>
    ''' Eight slots. The caption is in 0 and OTHER1 to OTHER7 are in 1 to 7.
    ''' </summary>
    Public gs_Project_CusLabels(7) As String
    Public gs_Budget_Cuslabels(1) As String
    ''' <summary>
    ''' Twenty-two slots. This module writes only slot 0, the caption, and slot 21, the CHECK label.
    ''' </summary>
    Public gs_Company_CusLabels(21) As String
    ''' <summary>
    ''' Six slots. The caption is in 0 and OTHER1 to OTHER5 are in 1 to 5.
    ''' </summary>
    Public gs_Invoice_Cuslabels(5) As String
    ''' <summary>
    ''' A single slot, 0, holding only the purchase order caption.
    ''' </summary>
    Public gs_PO_Cuslabels(0) As String
    ''' <summary>
    ''' value picks which loaders run: "ALL" runs all twelve, "WIZARD" runs employee, vendor and
    ''' company, and anything else runs none. context "MAIN" also calls gp_cnGlobal first.
    ''' pConnectString is passed to every loader, and each loader falls back to cnGlobal's string
    ''' when it is empty. cnGlobal is closed again on every exit through the Finally.
    ''' </summary>
    Public Sub gp_FillCustomLabelsArrays(ByVal value As String, ByVal context As String, ByVal IsBQDataFile As String, ByVal pConnectString As String)
        Try
            ' With Option Strict Off, the string IsBQDataFile is converted to Boolean here. "True"
            ' or "False" in any case, or numeric text, converts. Other text raises an exception,
            ' which the Catch below handles.
            If IsBQDataFile = False Then
                'if not BQ datafile just fill basic labels and Caption labels so that error label is not visible
                gs_Employee_CusLabels(0) = "Employee"
                gs_Client_CusLabels(0) = "Client"
                gs_TimeEntry_CusLabels(0) = "Time Entry"
                gs_Budget_Cuslabels(0) = "Budget"
                gs_ExpenseLog_CusLabels(0) = "Expense Log"
                gs_Vendor_CusLabels(0) = "Vendor"
                gs_ActivityCode_CusLabels(0) = "Activity"
                gs_ExpenseCode_CusLabels(0) = "Expense"
                gs_Project_CusLabels(0) = "Project"
                gs_Company_CusLabels(0) = "Company"
                gs_PO_Cuslabels(0) = "Purchase Order"
                gs_Invoice_Cuslabels(0) = "Invoice"
                ' Pending window messages are processed before returning.
                System.Windows.Forms.Application.DoEvents()
                ' This exit is inside the Try, so the Finally still runs and closes cnGlobal if it
                ' is not already closed.
                Exit Sub
            End If

            'if opened from defaults.dat, need to make sure that the connction is not open
            If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()

            ' The close above runs before this call. A "REPORTS" context or any other value skips
            ' gp_cnGlobal, and the loaders then work only from pConnectString or cnGlobal's
            ' connection string.
            If context = "MAIN" Then
                gp_cnGlobal(True, "")
            ElseIf context = "REPORTS" Then
            End If

            If IsBQDataFile = True Then
                ' The loaders run in this order and each writes only its own array. They are
                ' independent, so a failure in one leaves the arrays already filled by earlier
                ' loaders unchanged.
                If value = "ALL" Then
                    gp_GetEmployeeCustomLabel(pConnectString)
                    gp_GetVendorCustomLabel(pConnectString)
                    gp_GetClientCustomLabel(pConnectString)
                    gp_GetProjectCustomLabel(pConnectString)
                    gp_GetActivityCodeCustomLabel(pConnectString)
                    gp_GetExpenseCodeCustomLabel(pConnectString)
                    gp_GetTimeEntryCustomLabel(pConnectString)
                    gp_GetExpenseLogCustomLabel(pConnectString)
                    gp_GetBudgetCustomLabel(pConnectString)
                    gp_GetCompanyCustomLabel(pConnectString)
                    gp_GetPurchaseOrderCustomLabel(pConnectString)
                    gp_GetInvoiceCustomLabel(pConnectString)
                ElseIf value = "WIZARD" Then
                    ' The wizard path fills only the employee, vendor and company arrays. Every
                    ' other array keeps whatever it held before this call.
                    gp_GetEmployeeCustomLabel(pConnectString)
                    gp_GetVendorCustomLabel(pConnectString)
                    gp_GetCompanyCustomLabel(pConnectString)
                End If
            End If

        Catch ex As Exception
            ' IndexOf does a case-sensitive search of the message text. A match on any of the
            ' three phrases sets lb_RptErr and returns quietly. That path calls no handler and
            ' writes no fallback captions, though the Finally still closes cnGlobal.
            If ex.Message.IndexOf("Login failed") <> -1 Or ex.Message.IndexOf("Could not find file") <> -1 Or ex.Message.IndexOf("Not a valid password") <> -1 Then
                lb_RptErr = True ' No error message in this case
                Exit Sub
            End If
            ' No error for reports when the datafile is deleted from the folder while opening from defaults.dat
            gp_ExceptionHandler(ex, False, "Custom Labels Load Error", True)
            'if error, just fill basic labels and Caption labels so that error label is not visible
            gs_Employee_CusLabels(0) = "Employee"
            ' The same slot-0 captions as the non-BQ branch, so each record type still has a
            ' caption after a failure.
            gs_Client_CusLabels(0) = "Client"
            gs_TimeEntry_CusLabels(0) = "Time Entry"
            gs_Budget_Cuslabels(0) = "Budget"
            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            gs_Vendor_CusLabels(0) = "Vendor"
            gs_ActivityCode_CusLabels(0) = "Activity"
            gs_ExpenseCode_CusLabels(0) = "Expense"
            gs_Project_CusLabels(0) = "Project"
            gs_Company_CusLabels(0) = "Company"
            gs_PO_Cuslabels(0) = "Purchase Order"
            gs_Invoice_Cuslabels(0) = "Invoice"
        Finally
            ' cnGlobal is left closed on success, on Exit Sub and after any handled error.
            If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Opens a private connection, reads the 'Invoice' rows of CustomLabel, and maps CAPTION and
    ''' OTHER1 to OTHER5 onto slots 0 to 5. Unlike the employee and client loaders, a null or empty
    ''' caption row leaves the current slot value in place. An earlier non-blank row for the same
    ''' field therefore survives a later blank one.
    ''' </summary>
    Public Sub gp_GetInvoiceCustomLabel(Optional ByVal pConnectString As String = "")

        Dim cmdA As New OleDbCommand
        Dim Rs As OleDbDataReader
        Dim cnLocal As New OleDbConnection

        Try
            ' An empty argument means "use the shared connection's string". Only the string is
            ' copied; cnGlobal itself is not opened or used for the query.
            If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
            cnLocal.ConnectionString = pConnectString
            Try
                ' If Open fails, the fallback below changes only the connection string and does
                ' not reopen. The connection stays closed, ExecuteReader then throws, and the
                ' outer Catch restores the defaults.
                cnLocal.Open()
            Catch ex As Exception
                cnLocal.ConnectionString = cnGlobal.ConnectionString
            End Try

            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption,cFieldMask FROM CustomLabel WHERE cTableName = 'Invoice'"
                ' Defaults are written only after the reader is obtained. If the query fails, the
                ' Catch supplies them instead.
                Rs = .ExecuteReader
            End With

            ' Defaults are written before any row is read. Fields without a CustomLabel row, or an
            ' empty result set, keep these values.
            gs_Invoice_Cuslabels(0) = "Invoice"
            gs_Invoice_Cuslabels(1) = "Custom1"
            gs_Invoice_Cuslabels(2) = "Custom2"
            gs_Invoice_Cuslabels(3) = "Custom3"
            gs_Invoice_Cuslabels(4) = "Custom4"
            gs_Invoice_Cuslabels(5) = "Custom5"

            Do While Rs.Read

                ' UCase makes the field-name match case-insensitive. For example, "other2" and
                ' "Other2" both land in slot 2. Rows with names not listed are ignored.
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' Appending "" turns a DBNull into an empty string. Both halves of the
                        ' non-short-circuit And are therefore evaluated without error, and the
                        ' test rejects null and empty captions alike.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(0) = Rs("cFieldCaption")
                    Case "OTHER1"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(1) = Rs("cFieldCaption")
                    Case "OTHER2"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(2) = Rs("cFieldCaption")
                    Case "OTHER3"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(3) = Rs("cFieldCaption")
                    Case "OTHER4"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(4) = Rs("cFieldCaption")
                    Case "OTHER5"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_Invoice_Cuslabels(5) = Rs("cFieldCaption")
                End Select
            Loop
            Rs.Close()
            Rs = Nothing
            cmdA.Dispose()
            cmdA = Nothing
        Catch ex As Exception
            ' All six slots are reset together, so a failure during reading discards any captions
            ' already applied from earlier rows.
            gs_Invoice_Cuslabels(0) = "Invoice"
            gs_Invoice_Cuslabels(1) = "Custom1"
            gs_Invoice_Cuslabels(2) = "Custom2"
            gs_Invoice_Cuslabels(3) = "Custom3"
            gs_Invoice_Cuslabels(4) = "Custom4"
            gs_Invoice_Cuslabels(5) = "Custom5"
        Finally
            ' The private connection is closed on every path. cnGlobal's state is not touched
            ' here.
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Reads the 'Purchase Order' rows of CustomLabel. Only a CAPTION row with a non-empty value
    ''' replaces the default in slot 0.
    ''' </summary>
    Public Sub gp_GetPurchaseOrderCustomLabel(Optional ByVal pConnectString As String = "")

        Dim cmdA As New OleDbCommand
        Dim Rs As OleDbDataReader
        Dim cnLocal As New OleDbConnection

        Try
            If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
            cnLocal.ConnectionString = pConnectString
            Try
                ' A failed Open leaves cnLocal closed with cnGlobal's string. ExecuteReader then
                ' throws and the Catch writes the default caption.
                cnLocal.Open()
            Catch ex As Exception
                cnLocal.ConnectionString = cnGlobal.ConnectionString
            End Try

            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption,cFieldMask FROM CustomLabel WHERE cTableName = 'Purchase Order'"
                Rs = .ExecuteReader
            End With

            gs_PO_Cuslabels(0) = "Purchase Order"
            ' Rows other than CAPTION are read and skipped.
            Do While Rs.Read

                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' The same null/empty test as the invoice loader: a blank row keeps the
                        ' current caption instead of resetting it.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then gs_PO_Cuslabels(0) = Rs("cFieldCaption")
                End Select

            Loop

            Rs.Close()
            Rs = Nothing
            cmdA.Dispose()
            cmdA = Nothing

        Catch ex As Exception
            ' The caption is reset to its default on any failure during the query or the read.
            gs_PO_Cuslabels(0) = "Purchase Order"
        Finally
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the eight employee labels. Unlike the invoice loader, setting the connection string
    ''' here is outside any Try. An invalid string, or a cnGlobal with no usable ConnectionString,
    ''' raises to the caller, which for gp_FillCustomLabelsArrays is its Catch.
    ''' </summary>
    Public Sub gp_GetEmployeeCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        ' Rs stays Nothing if ExecuteReader throws. The Finally relies on that to skip closing a
        ' reader that was never created.
        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Employee';"
                ' When the Open above failed, the connection is still closed here, so this call
                ' throws and control passes to the Catch defaults.
                Rs = .ExecuteReader
            End With

            ' The defaults are set once the reader exists, so fields with no matching row keep
            ' them.
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Custom Hours 1"
            gs_Employee_CusLabels(2) = "Custom Hours 2"
            gs_Employee_CusLabels(3) = "Custom 1"
            gs_Employee_CusLabels(4) = "Custom 2"
            gs_Employee_CusLabels(5) = "Custom 3"
            gs_Employee_CusLabels(6) = "Custom 4"
            gs_Employee_CusLabels(7) = "Custom 5"

            Do While Rs.Read

                ' OTHERHRS1 and OTHERHRS2 map to slots 1 and 2, and OTHER1 to OTHER5 map to slots
                ' 3 to 7. The employee slot index therefore runs two ahead of the OTHER number.
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' A null or empty caption resets the slot to its default, so with
                        ' duplicate rows the last one wins. For example, CAPTION "Staff" followed
                        ' by CAPTION NULL ends as "Employee".
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(0) = "Employee"
                        End If
                    Case "OTHERHRS1"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(1) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(1) = "Custom Hours 1"
                        End If
                    Case "OTHERHRS2"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(2) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(2) = "Custom Hours 2"
                        End If
                    Case "OTHER1"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(3) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(3) = "Custom 1"
                        End If
                    Case "OTHER2"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(4) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(4) = "Custom 2"
                        End If
                    Case "OTHER3"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(5) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(5) = "Custom 3"
                        End If
                    Case "OTHER4"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(6) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(6) = "Custom 4"
                        End If
                    Case "OTHER5"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Employee_CusLabels(7) = Rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(7) = "Custom 5"
                        End If
                End Select
            Loop

        Catch ex As Exception
            ' Every slot is reset, so captions applied from earlier rows are dropped when the read
            ' fails partway.
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Custom Hours 1"
            gs_Employee_CusLabels(2) = "Custom Hours 2"
            gs_Employee_CusLabels(3) = "Custom 1"
            gs_Employee_CusLabels(4) = "Custom 2"
            gs_Employee_CusLabels(5) = "Custom 3"
            gs_Employee_CusLabels(6) = "Custom 4"
            gs_Employee_CusLabels(7) = "Custom 5"
            ' Ignore the error
        Finally
            ' The reader, command and private connection are all released here on success and
            ' failure alike.
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the client caption and five custom labels. A null or empty caption resets the slot to
    ''' its default, so with repeated rows the last one decides.
    ''' </summary>
    Public Sub gp_GetClientCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' If Open fails, only the connection string is swapped. The following ExecuteReader
            ' raises on the closed connection and the Catch writes the defaults.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Client';"
                Rs = .ExecuteReader
            End With

            ' Slots 0 to 5 are seeded here. Slot 6 is left as it was.
            gs_Client_CusLabels(0) = "Client"
            gs_Client_CusLabels(1) = "Custom 1"
            gs_Client_CusLabels(2) = "Custom 2"
            gs_Client_CusLabels(3) = "Custom 3"
            gs_Client_CusLabels(4) = "Custom 4"
            gs_Client_CusLabels(5) = "Custom 5"

            Do While Rs.Read

                ' OTHER1 to OTHER5 map straight to slots 1 to 5.
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' A blank or null caption puts the default back, as in the employee
                        ' loader.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(0) = "Client"
                        End If
                    Case "OTHER1"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(1) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(1) = "Custom 1"
                        End If
                    Case "OTHER2"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(2) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(2) = "Custom 2"
                        End If
                    Case "OTHER3"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(3) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(3) = "Custom 3"
                        End If
                    Case "OTHER4"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(4) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(4) = "Custom 4"
                        End If
                    Case "OTHER5"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Client_CusLabels(5) = Rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(5) = "Custom 5"
                        End If
                End Select

            Loop

        Catch ex As Exception
            ' The same six defaults as above, written when the query or any row read fails.
            gs_Client_CusLabels(0) = "Client"
            gs_Client_CusLabels(1) = "Custom 1"
            gs_Client_CusLabels(2) = "Custom 2"
            gs_Client_CusLabels(3) = "Custom 3"
            gs_Client_CusLabels(4) = "Custom 4"
            gs_Client_CusLabels(5) = "Custom 5"
            ' Ignore the error
        Finally
            ' Rs is Nothing when the query never ran, so only a created reader is closed.
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the time-entry caption, three flag labels, the C-TIME label and six custom labels.
    ''' Only the caption rejects empty text. The other fields reject only DBNull, so an empty string
    ''' from the table becomes the label.
    ''' </summary>
    Public Sub gp_GetTimeEntryCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' A failed Open leaves cnLocal closed with cnGlobal's string. The query below then
            ' fails into the Catch.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Time Entry';"
                Rs = .ExecuteReader
            End With

            ' Defaults are seeded for every slot the loop can write, so a field with no row keeps
            ' its built-in text.
            gs_TimeEntry_CusLabels(0) = "Time Entry"
            gs_TimeEntry_CusLabels(1) = "Flag1"
            gs_TimeEntry_CusLabels(2) = "Flag2"
            gs_TimeEntry_CusLabels(3) = "Flag3"
            gs_TimeEntry_CusLabels(4) = "CT"
            gs_TimeEntry_CusLabels(5) = "Custom 1"
            gs_TimeEntry_CusLabels(6) = "Custom 2"
            gs_TimeEntry_CusLabels(7) = "Custom 3"
            gs_TimeEntry_CusLabels(9) = "Custom 4"
            gs_TimeEntry_CusLabels(10) = "Custom 5"
            gs_TimeEntry_CusLabels(11) = "Custom 6"

            Do While Rs.Read

                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' There is no Else here, so a later blank CAPTION row keeps the caption
                        ' set by an earlier row or the default.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_TimeEntry_CusLabels(0) = Rs("cFieldCaption")
                        End If
                    Case "FLAG1"
                        ' Only DBNull is rejected. A row whose caption is "" sets slot 1 to "",
                        ' replacing "Flag1".
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(1) = Rs("cFieldCaption")
                    Case "FLAG2"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(2) = Rs("cFieldCaption")
                    Case "FLAG3"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(3) = Rs("cFieldCaption")
                    Case "C-TIME"
                        ' The C-TIME field name maps to slot 4, whose default is "CT".
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(4) = Rs("cFieldCaption")
                    Case "OTHER1"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(5) = Rs("cFieldCaption")
                    Case "OTHER2"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(6) = Rs("cFieldCaption")
                    Case "OTHER3"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(7) = Rs("cFieldCaption")

                    Case "OTHER4"
                        ' From OTHER4 on, the slot is the OTHER number plus five: OTHER4 goes to
                        ' 9, OTHER5 to 10 and OTHER6 to 11.
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(9) = Rs("cFieldCaption")
                    Case "OTHER5"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(10) = Rs("cFieldCaption")
                    Case "OTHER6"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_TimeEntry_CusLabels(11) = Rs("cFieldCaption")
                End Select

            Loop

        Catch ex As Exception
            ' Only slot 0 is reset on failure. The flag and custom slots keep the values they held
            ' when the error occurred, including any set from rows already read.
            gs_TimeEntry_CusLabels(0) = "Time Entry"
            ''Ignore the error
        Finally
            ' The reader, command and connection are released on every path.
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the budget caption into slot 0. A null or empty caption row resets it to
    ''' "Budget", and the last CAPTION row wins.
    ''' </summary>
    Public Sub gp_GetBudgetCustomLabel(Optional ByVal pConnectString As String = "")

        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString

        Try
            ' On failure the connection stays closed with cnGlobal's string, so the query below
            ' fails into the Catch and the default caption is written.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Budget';"
                Rs = .ExecuteReader
            End With

            ' The default is set before reading, so an empty result set leaves "Budget".
            gs_Budget_Cuslabels(0) = "Budget"

            Do While Rs.Read
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' Rows other than CAPTION are ignored. A blank caption falls back to
                        ' "Budget".
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Budget_Cuslabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Budget_Cuslabels(0) = "Budget"
                        End If
                End Select
            Loop

        Catch ex As Exception
            ' Any error while querying or reading leaves the default caption.
            gs_Budget_Cuslabels(0) = "Budget"
            'Ignore the error
        Finally
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the expense-log caption, three flags and six custom labels. As in the time-entry
    ''' loader, only the caption requires non-empty text and only the caption is reset on failure.
    ''' </summary>
    Public Sub gp_GetExpenseLogCustomLabel(Optional ByVal pConnectString As String = "")
        Dim Rs As OleDbDataReader
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString

        Try
            ' If this fails, cnLocal is not reopened with the fallback string. The ExecuteReader
            ' below then throws into the Catch.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Log';"
                Rs = .ExecuteReader
            End With

            ' Slots 0 to 9 are seeded. Flags sit in 1 to 3 and OTHER1 to OTHER6 in 4 to 9, so each
            ' custom slot is the OTHER number plus three.
            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            gs_ExpenseLog_CusLabels(1) = "Flag1"
            gs_ExpenseLog_CusLabels(2) = "Flag2"
            gs_ExpenseLog_CusLabels(3) = "Flag3"
            gs_ExpenseLog_CusLabels(4) = "Custom 1"
            gs_ExpenseLog_CusLabels(5) = "Custom 2"
            gs_ExpenseLog_CusLabels(6) = "Custom 3"
            gs_ExpenseLog_CusLabels(7) = "Custom 4"
            gs_ExpenseLog_CusLabels(8) = "Custom 5"
            gs_ExpenseLog_CusLabels(9) = "Custom 6"

            Do While Rs.Read

                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' Without an Else, a blank CAPTION row does not undo an earlier non-blank
                        ' one.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_ExpenseLog_CusLabels(0) = Rs("cFieldCaption")
                        End If
                    Case "FLAG1"
                        ' An empty-string caption is accepted for flags and custom fields. Only
                        ' DBNull keeps the default.
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(1) = Rs("cFieldCaption")
                    Case "FLAG2"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(2) = Rs("cFieldCaption")
                    Case "FLAG3"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(3) = Rs("cFieldCaption")
                    Case "OTHER1"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(4) = Rs("cFieldCaption")
                    Case "OTHER2"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(5) = Rs("cFieldCaption")
                    Case "OTHER3"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(6) = Rs("cFieldCaption")
                    Case "OTHER4"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(7) = Rs("cFieldCaption")
                    Case "OTHER5"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(8) = Rs("cFieldCaption")
                    Case "OTHER6"
                        If Not IsDBNull(Rs("cFieldCaption")) Then gs_ExpenseLog_CusLabels(9) = Rs("cFieldCaption")

                End Select

            Loop

        Catch ex As Exception
            ' Only the caption is reset. Slots 1 to 9 keep the seeded or row values reached before
            ' the failure.
            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            'ignore the error
        Finally
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the vendor caption into slot 0. A null or empty row resets it to "Vendor", and
    ''' the last CAPTION row decides.
    ''' </summary>
    Public Sub gp_GetVendorCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' A failed Open leaves cnLocal closed with cnGlobal's string, and the query below then
            ' falls into the Catch.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Vendor';"
                Rs = .ExecuteReader
            End With

            ' An empty result set leaves this default in place.
            gs_Vendor_CusLabels(0) = "Vendor"

            Do While Rs.Read

                ' Only the CAPTION field is recognised. Other field names in the vendor rows are
                ' skipped.
                Select Case UCase(Rs("cFieldName"))

                    Case "CAPTION"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Vendor_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Vendor_CusLabels(0) = "Vendor"
                        End If

                End Select

            Loop

        Catch ex As Exception
            ' Any failure restores the built-in vendor caption.
            gs_Vendor_CusLabels(0) = "Vendor"
            'Ignore the error
        Finally
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads rows whose table name is 'Activity Code', though the default caption stored in slot 0
    ''' is "Activity". A blank or null caption row resets it to that default.
    ''' </summary>
    Public Sub gp_GetActivityCodeCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' If this Open fails, the connection stays closed with cnGlobal's string, and the
            ' query fails into the Catch.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Activity Code';"
                Rs = .ExecuteReader
            End With

            ' The default is written before any row, so an empty result keeps "Activity".
            gs_ActivityCode_CusLabels(0) = "Activity"

            Do While Rs.Read

                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_ActivityCode_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_ActivityCode_CusLabels(0) = "Activity"
                        End If
                End Select

            Loop

        Catch ex As Exception
            ' Any failure restores "Activity".
            gs_ActivityCode_CusLabels(0) = "Activity"
            'Ignore the error
        Finally
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads rows whose table name is 'Expense Code', with "Expense" as the default for slot 0. The
    ''' last CAPTION row wins, and a blank one resets the default.
    ''' </summary>
    Public Sub gp_GetExpenseCodeCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' On failure cnLocal is not reopened, so the ExecuteReader below throws into the
            ' Catch.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Code';"
                Rs = .ExecuteReader
            End With

            ' An empty result set leaves this default in place.
            gs_ExpenseCode_CusLabels(0) = "Expense"

            Do While Rs.Read

                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_ExpenseCode_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_ExpenseCode_CusLabels(0) = "Expense"
                        End If
                End Select

            Loop

        Catch ex As Exception
            ' Any failure leaves the default caption.
            gs_ExpenseCode_CusLabels(0) = "Expense"
            'Ignore the error
        Finally
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the project caption and seven custom labels. A null or empty row resets the slot to
    ''' its default, and on failure all eight slots are reset.
    ''' </summary>
    Public Sub gp_GetProjectCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' A failed Open leaves cnLocal closed, so the query below throws and the Catch writes
            ' all eight defaults.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Project';"
                Rs = .ExecuteReader
            End With

            ' Seeding all eight slots means a field with no CustomLabel row still shows its
            ' default.
            gs_Project_CusLabels(0) = "Project"
            gs_Project_CusLabels(1) = "Custom 1"
            gs_Project_CusLabels(2) = "Custom 2"
            gs_Project_CusLabels(3) = "Custom 3"
            gs_Project_CusLabels(4) = "Custom 4"
            gs_Project_CusLabels(5) = "Custom 5"
            gs_Project_CusLabels(6) = "Custom 6"
            gs_Project_CusLabels(7) = "Custom 7"

            Do While Rs.Read

                ' OTHER1 to OTHER7 map straight to slots 1 to 7, and the caption goes to 0.
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        ' With an Else that restores the default, a later blank row overrides an
                        ' earlier custom caption. For example, OTHER3 "Phase" then OTHER3 NULL
                        ' ends as "Custom 3".
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(0) = "Project"
                        End If
                    Case "OTHER1"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(1) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(1) = "Custom 1"
                        End If
                    Case "OTHER2"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(2) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(2) = "Custom 2"
                        End If
                    Case "OTHER3"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(3) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(3) = "Custom 3"
                        End If
                    Case "OTHER4"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(4) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(4) = "Custom 4"
                        End If
                    Case "OTHER5"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(5) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(5) = "Custom 5"
                        End If
                    Case "OTHER6"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(6) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(6) = "Custom 6"
                        End If
                    Case "OTHER7"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Project_CusLabels(7) = Rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(7) = "Custom 7"
                        End If
                End Select
            Loop

        Catch ex As Exception
            ' Every slot is reset, discarding captions applied from rows already read.
            gs_Project_CusLabels(0) = "Project"
            gs_Project_CusLabels(1) = "Custom 1"
            gs_Project_CusLabels(2) = "Custom 2"
            gs_Project_CusLabels(3) = "Custom 3"
            gs_Project_CusLabels(4) = "Custom 4"
            gs_Project_CusLabels(5) = "Custom 5"
            gs_Project_CusLabels(6) = "Custom 6"
            gs_Project_CusLabels(7) = "Custom 7"
            ' Ignore the error
        Finally
            ' The reader, command and private connection are released on every path.
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the company caption into slot 0 and the CHECK label into slot 21. No other company
    ''' slot is written here. A null or empty row resets the slot to its default.
    ''' </summary>
    Public Sub gp_GetCompanyCustomLabel(Optional ByVal pConnectString As String = "")
        Dim cmdA As New OleDbCommand
        Dim cnLocal As New OleDbConnection

        If pConnectString = "" Then pConnectString = cnGlobal.ConnectionString
        cnLocal.ConnectionString = pConnectString
        Try
            ' If Open fails, the query below runs on a closed connection, throws, and the Catch
            ' writes both defaults.
            cnLocal.Open()
        Catch ex As Exception
            'just return the default value if any error occurs here
            'if connection fails, fields would not be used anyway
            cnLocal.ConnectionString = cnGlobal.ConnectionString
        End Try

        Dim Rs As OleDbDataReader
        Try
            With cmdA
                .Connection = cnLocal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Company';"
                Rs = .ExecuteReader
            End With

            ' Only slots 0 and 21 get defaults. Slots 1 to 20 keep whatever they already held.
            gs_Company_CusLabels(0) = "Company"
            gs_Company_CusLabels(21) = "Check"

            Do While Rs.Read

                ' Field names are upper-cased before matching, so "Check" and "CHECK" both update
                ' slot 21.
                Select Case UCase(Rs("cFieldName"))
                    Case "CAPTION"
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Company_CusLabels(0) = Rs("cFieldCaption")
                        Else
                            gs_Company_CusLabels(0) = "Company"
                        End If
                    Case "CHECK"
                        ' A blank or null CHECK caption resets slot 21 to "Check". With several
                        ' CHECK rows, the last one decides.
                        If ((Not IsDBNull(Rs("cFieldCaption")) And (Rs("cFieldCaption") & "") <> "")) Then
                            gs_Company_CusLabels(21) = Rs("cFieldCaption")
                        Else
                            gs_Company_CusLabels(21) = "Check"
                        End If
                End Select

            Loop

        Catch ex As Exception
            ' Both written slots are restored together on any failure.
            gs_Company_CusLabels(0) = "Company"
            gs_Company_CusLabels(21) = "Check"
            ' Ignore the error
        Finally
            ' Rs is closed only if the query produced a reader, and the private connection is
            ' closed whatever happened above.
            If Rs IsNot Nothing Then Rs.Close()
            cmdA.Dispose()
            If cnLocal.State <> ConnectionState.Closed Then cnLocal.Close()
        End Try
    End Sub

End Module
