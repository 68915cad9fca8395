' Turns stored report field codes into readable labels, and emails a finished report file over
' SMTP using settings read through gf_GetRegSetting. fp_MakeEasyFieldValue is a lookup keyed by
' the trimmed, upper-cased field name. A few of its cases read label arrays such as
' gs_Company_CusLabels, and two run a scalar query. gp_EmailReportBySMTP splits a tab-separated
' string into recipients and message text, builds the message from stored settings, and sends it.
' Once its Try is entered, the Finally block disposes the client and attachment and deletes the
' attachment file, even after an early exit or a failure.
Partial Module Repdeclarations
#Region " Report Manipulation Functions "

    ''' <summary>
    ''' Returns Value unchanged for field names it does not handle and for unknown codes in most
    ''' lists. Any exception inside also returns Value. The result is Object because the
    ''' AccountTypeID and JType cases return whatever the query returns. Both ByRef arguments are
    ''' only read.
    ''' </summary>
    Public Function fp_MakeEasyFieldValue(ByRef FieldName As String, ByRef Value As String, Optional ByVal pTableName As String = "") As Object
        Try
            ' Labels written as "Name".ToUpper are compared against the trimmed, upper-cased field
            ' name, so "  tebill " matches "TEBILL". When two Case labels match, the first one in
            ' order wins.
            Select Case FieldName.Trim.ToUpper
                Case "PAYMETHOD"
                    Select Case Value
                        ' Codes are compared as strings, so "01" matches no case and is returned
                        ' as "01".
                        Case "1" : Return gs_Company_CusLabels(21)
                        Case "2" : Return "Cash"
                        Case "3" : Return "Credit"
                        Case "4" : Return "Write-Off"
                        Case "5" : Return "Other"
                        Case "6" : Return "Debit"
                        Case "7" : Return "Credit Card"
                        Case "8" : Return "EFT"
                        Case "9" : Return "Money Order"
                        Case "A" : Return "Use Retainer"
                        Case "11" : Return "NSF"
                        Case "12" : Return "PayPal"
                        ' The company's custom label at index 21 replaces "Check" in the text. It
                        ' is the same label that code "1" returns.
                        Case "13" : Return "E-Check".Replace("Check", gs_Company_CusLabels(21))
                        Case "14" : Return "Wire Transfer"
                        Case Else : Return Value
                    End Select
                Case "APPROVALSTATUS"
                    Select Case Value
                        Case "0" : Return "No Status"
                        Case "1" : Return "Submitted"
                        Case "2" : Return "Approved"
                        Case "3" : Return "Forwarded"
                        Case "4" : Return "Rejected"
                        Case Else : Return Value
                    End Select
                ' These flags hold VB's True value of -1. Anything else, including "1" or an empty
                ' string, gives the negative label.
                Case "TEBILL" : If Value = "-1" Then Return "Billable" Else Return "Non-Billable"
                Case "ActivityBillable".ToUpper : If Value = "-1" Then Return "Billable" Else Return "Non-Billable"
                Case "ELBillable".ToUpper : If Value = "-1" Then Return "Billable" Else Return "Non-Billable"
                ' The billed state is the letter "P" rather than -1, and the same rule applies to
                ' TEBillStatus below.
                Case "ELBilled".ToUpper : If Value = "P" Then Return "Billed" Else Return "Un-Billed"
                Case "ELPosted".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "PayRetainer".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEBillStatus".ToUpper : If Value = "P" Then Return "Billed" Else Return "Un-Billed"
                Case "TEXtraWork".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEPosted".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEOT".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEOT".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "IsInActive".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEFlag1".ToUpper, "TEFlag2".ToUpper, "TEFlag3".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "Reimbursable".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "AccountTypeID".ToUpper
                    ' Val keeps only the leading number of Value, so "7x" becomes 7 and "abc"
                    ' becomes 0. The text joined into the SQL is therefore always a number.
                    Dim lS_SQL As String = "SELECT AccountTypeName FROM AccountTypeList WHERE AccountTypeID=" & Val(Value)
                    Return gf_ExecuteQueryScalar(lS_SQL, Nothing)
                Case "JType".ToUpper
                    Return gf_ExecuteQueryScalar("SELECT Description FROM ProjectJournaltype WHERE JType=" & Val(Value), Nothing)
                Case "isLateFeeInvoice".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "TEMemoExists".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "IsSub".ToUpper : If Value = "-1" Then Return "Yes" Else Return "No"
                Case "ENTRYTYPE"
                    Select Case Value
                        Case "0" : Return "Employees"
                        Case "1" : Return "Vendors"
                        Case "2" : Return "Clients"
                        Case "3" : Return "Projects"
                        Case "4" : Return "Activities"
                        Case "5" : Return "ExpenseCodes"
                        Case "6" : Return "Accounts"
                        Case "7" : Return "ExpenseLog"
                        Case "8" : Return "TimeEntries"
                        Case "9" : Return "Invoices"
                        Case "10" : Return "Payments"
                        Case "11" : Return "VendorBill"
                        Case "12" : Return "Estimates"
                        Case "13" : Return "All"
                        Case "14" : Return "CreditMemo"
                        Case "15" : Return "Purchase Order"
                        Case "16" : Return "PTO"
                        Case "17" : Return "General"
                        Case Else : Return Value
                    End Select
                Case "PRIORITY"
                    ' The meaning of a priority value depends on the source table, which is why
                    ' pTableName is passed in.
                    Select Case pTableName.ToUpper
                        ' This table stores priority on a 0–100 scale, so "80" means High here but
                        ' is unknown for other tables.
                        Case "EMPLOYEEPROJECTDATA"
                            Select Case Value
                                Case "80" : Return "High"
                                Case "60" : Return "Medium"
                                Case "40" : Return "Low"
                                Case "100" : Return "Urgent"
                                Case "0" : Return "No Priority"
                            End Select
                        ' Other tables use 0, 1 and 2. A value outside the list matches no case,
                        ' leaves the Select without a Return, and the function returns Nothing.
                        Case Else
                            Select Case Value
                                Case "0" : Return "High"
                                Case "1" : Return "Medium"
                                Case "2" : Return "Low"
                            End Select
                    End Select
                Case "WORKFLOWACTION"
                    Select Case Value
                        Case "0" : Return "UnSubmit"
                        Case "1" : Return "Submit"
                        Case "2" : Return "Approve"
                        Case "3" : Return "Forward"
                        Case "4" : Return "Reject"
                        Case "5" : Return "UnApprove"
                        ' Any value not listed, including blanks, is reported as "UnApprove".
                        Case Else : Return "UnApprove"
                    End Select
                Case "TRANSACTIONTYPE"
                    ' There is no Case Else here, so a code above 19 makes the function return
                    ' Nothing rather than Value.
                    Select Case Value
                        Case "0" : Return gs_Company_CusLabels(21)
                        Case "1" : Return "EFT"
                        Case "2" : Return "Transfer"
                        Case "3" : Return "Deposit "
                        Case "4" : Return "BillPay"
                        Case "5" : Return "GENJRNL"
                        Case "6" : Return "Bill"
                        Case "7" : Return "BillCredit "
                        Case "8" : Return "CREDMEMO "
                        Case "9" : Return "CCCHARGE"
                        Case "10" : Return "CCCREDIT"
                        Case "11" : Return "Discount"
                        Case "12" : Return "Invoice"
                        Case "13" : Return "ITEMRCPT"
                        Case "14" : Return "LIABCHK"
                        Case "15" : Return "PAYCHK"
                        Case "16" : Return "Payment"
                        Case "17" : Return "STMTCHG"
                        Case "18" : Return "RCPT"
                        Case "19" : Return "TAXPMT"
                    End Select
                Case "PRINTSTATUS"
                    Select Case Value
                        ' Both -1 and 1 count as printed, and the labels are upper case.
                        Case "-1", "1" : Return "YES"
                        Case Else : Return "NO"
                    End Select
                ' Payee and depositor share one code list. Each code maps to the first entry of
                ' the vendor, employee or client custom label array.
                Case "PAYEETYPE", "DEPOSITORTYPE"
                    Select Case Value
                        Case "0" : Return gs_Vendor_CusLabels(0)
                        Case "1" : Return gs_Employee_CusLabels(0)
                        Case "2" : Return gs_Client_CusLabels(0)
                        Case Else : Return Value
                    End Select
                Case "TEFLAG1", "TEFLAG2", "TEFLAG3", "ELFLAG1", "ELFLAG2", "ELFLAG3"
                    Select Case Value
                        Case "-1" : Return "Yes"
                        Case Else : Return "No"

                    End Select
                Case "Reimbursable".ToUpper
                    Select Case Value
                        Case "-1" : Return "Yes"
                        Case Else : Return "No"
                    End Select
                ' Paid accepts both -1 and 1 as true.
                Case "ELPAID"
                    Select Case Value
                        Case "-1" : Return "Yes"
                        Case "1" : Return "Yes"
                        Case Else : Return "No"
                    End Select
                Case Else
                    Return Value
            End Select
        Catch Ex As Exception
            ' For example, an index error on a label array or a failed query produces the raw code
            ' instead of an error.
            Return Value
        End Try
    End Function

#Region "Email Report"
    ''' <summary>
    ''' AttachFile is the path of the generated report, and it is deleted at the end. emailString
    ''' must hold at least four tab-separated fields: To, CC, then two message text fields.
    ''' </summary>
    Public Sub gp_EmailReportBySMTP(ByRef AttachFile As String, ByVal emailString As String)
        ' With no file there is nothing to send, so nothing is read, sent or deleted.
        If AttachFile = "" Then Return
        ' With fewer than four fields, the indexing below throws before the Try. The error then
        ' reaches the caller, and the file is kept.
        Dim getEmailAddresses() As String = Split(emailString, vbTab)
        Dim ToAddress, CCAddress, FromAddress, MsgSubject, Port, MailServer As String
        ToAddress = getEmailAddresses(0)
        CCAddress = getEmailAddresses(1)
        FromAddress = getEmailAddresses(2)
        MsgSubject = getEmailAddresses(3)
        Dim oClient As New System.Net.Mail.SmtpClient
        ' The attachment opens the report file here. It stays open until the Dispose in the
        ' Finally block.
        Dim oAttach As New System.Net.Mail.Attachment(AttachFile)
        ' When this setting is numeric 1, a timestamp is added to the attachment's display name
        ' only. The file on disk keeps its name.
        If CDbl(gf_GetRegSetting("AppendTimeStampToReports", "0")) = 1 Then
            Dim TimeApp As String = " (" & Now.ToString() & ")"
            ' Colons are not allowed in file names, so a time such as 3:04:05 becomes 3-04-05.
            TimeApp = TimeApp.Replace(":", "-")
            ' The replace matches only a lower-case ".pdf", so other names are left unchanged.
            oAttach.Name = oAttach.Name.Replace(".pdf", TimeApp & ".pdf")
        End If
        Try
            ' The sender comes from the stored settings, not from emailString. With no sender, the
            ' routine warns and exits, and the Finally block still cleans up the file.
            Dim FromAdr As String = gf_GetRegSetting("EmailFrom", "")
            If FromAdr.Trim = "" Then
                gp_CheckUserInteractive()
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' MailMessage takes from, to, subject and body in that order. So the third tab field
            ' becomes the subject and the fourth becomes the body.
            Dim oMsg As New System.Net.Mail.MailMessage(FromAdr, ToAddress, FromAddress, MsgSubject)
            ' The CC collection accepts a comma-separated list of addresses.
            If CCAddress.Trim <> "" Then oMsg.CC.Add(CCAddress)
            oMsg.Attachments.Add(oAttach)
            Dim TempSetting As String
            FromAdr = gf_GetRegSetting("EmailFrom", "")
            If FromAdr.Trim = "" Then
                gp_CheckUserInteractive()
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Host and port are applied only when stored. A non-numeric port makes CInt throw, and
            ' the outer Catch reports it.
            TempSetting = gf_GetRegSetting("SMTPServer", "")
            If TempSetting.Trim <> "" Then oClient.Host = TempSetting : MailServer = TempSetting
            TempSetting = gf_GetRegSetting("SMTPPort", "")
            If TempSetting.Trim <> "" Then oClient.Port = CInt(TempSetting) : Port = TempSetting
            ' Credentials start off, so a server with no authentication settings gets no logon.
            oClient.UseDefaultCredentials = False
            TempSetting = gf_GetRegSetting("Authenticate", "False")
            ' Any Authenticate value other than the exact text "False" enters this block. For
            ' example, "false" fails CBool and skips the inner part, but still reaches the UseSSL
            ' line.
            If TempSetting <> "False" Then
                If CBool(TempSetting) = True Then
                    TempSetting = gf_GetRegSetting("SMTPServer", "")
                    If TempSetting <> "" Then oClient.Host = TempSetting
                    TempSetting = gf_GetRegSetting("SMTPPort", "")
                    If TempSetting <> "" Then oClient.Port = CInt(TempSetting) : Port = TempSetting
                    ' Delivery method names are matched case-insensitively. An unknown name leaves
                    ' the client's default method.
                    TempSetting = gf_GetRegSetting("DeliveryMethod", "")
                    If TempSetting <> "" Then
                        Select Case UCase((TempSetting))
                            Case "NETWORK" : oClient.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network
                            ' The pickup folder is set before switching to this method, so the
                            ' client knows where to write the message file.
                            Case "SPECIFIED PICKUP DIRECTORY" : oClient.PickupDirectoryLocation = gf_GetRegSetting("PickupDirectory", "") : oClient.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS" : oClient.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select
                    End If
                    TempSetting = gf_GetRegSetting("Authentication", "")
                    If TempSetting <> "" Then
                        Dim myNetworkCredentials As New System.Net.NetworkCredential
                        ' A blank Authentication setting leaves UseDefaultCredentials False and
                        ' sets no credentials.
                        Select Case UCase((TempSetting))
                            Case "ANONYMOUS" : oClient.UseDefaultCredentials = False
                            Case "BASIC"
                                oClient.UseDefaultCredentials = False
                                TempSetting = gf_GetRegSetting("UserName", "")
                                If TempSetting <> "" Then myNetworkCredentials.UserName = TempSetting
                                TempSetting = gf_GetRegSetting("UserPassword", "")
                                ' The password is stored encrypted and decrypted with DoDecrypt
                                ' just before use.
                                If TempSetting <> "" Then myNetworkCredentials.Password = DoDecrypt(TempSetting)
                                oClient.Credentials = myNetworkCredentials
                            Case "NTLM"
                                ' NTLM starts from the Windows logon. Explicit credentials replace
                                ' it only when a user name is stored.
                                oClient.UseDefaultCredentials = True
                                TempSetting = gf_GetRegSetting("UserName", "")
                                If TempSetting <> "" Then myNetworkCredentials.UserName = TempSetting
                                TempSetting = gf_GetRegSetting("UserPassword", "")
                                If TempSetting <> "" Then myNetworkCredentials.Password = DoDecrypt(TempSetting)
                                If myNetworkCredentials.UserName <> "" Then oClient.Credentials = myNetworkCredentials
                        End Select
                    End If
                End If
                ' A blank or non-Boolean UseSSL makes CBool throw, and the outer Catch reports the
                ' error.
                TempSetting = gf_GetRegSetting("UseSSL", "")
                oClient.EnableSsl = CBool(TempSetting)
            End If
            Try
                ' A send failure is handled here with a general message. It does not reach the
                ' outer Catch, and cleanup still runs.
                oClient.Send(oMsg)
            Catch ex As Exception
                gp_CheckUserInteractive()
                MessageBox.Show("Unable to send email, Please ensure your internet connection is up and credentials are correct", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End Try
        Catch ExcepType As Exception
            ' Bad addresses fail inside MailMessage or CC.Add with a format error whose message
            ' contains this text. That error gets a specific hint; anything else goes to
            ' gp_ExceptionHandler.
            If ExcepType.Message.IndexOf("not in the form required ") <> -1 Then
                gp_CheckUserInteractive()
                MessageBox.Show("Report cannot be emailed as the email address/addresses provided is/are not in correct email format." & vbCrLf & _
                  "You can provide correct email addresses in report screen.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                gp_ExceptionHandler(ExcepType, False, "Error in Report Emailing!", True)
            End If
        Finally
            Try
                ' The attachment must be disposed to release its open file, or Kill could not
                ' delete it. Errors during cleanup are ignored.
                oClient.Dispose()
                oAttach.Dispose()
                Kill(AttachFile)
            Catch excep As Exception
            End Try
        End Try
    End Sub

#End Region

#End Region
End Module
