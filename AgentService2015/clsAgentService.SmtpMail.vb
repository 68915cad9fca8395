' Sends notification emails over SMTP and builds comma-separated recipient lists for them. The
' SMTP client is configured from values read through gf_GetRegSetting, and each outcome is written
' to the event log. The three lookups take a comma-separated list of group IDs or titles and query
' employee or client email columns through the shared OleDb connection cnGlobal. Each lookup opens
' cnGlobal if it is closed, and its reader is opened with CloseConnection, so the connection is
' closed again once the reader closes. fp_CheckDailyDay steps a date back one day when the current
' row says that weekday is not a working day.
Imports Microsoft.VisualBasic
Imports QBFC13Lib
Imports System.Data.SqlClient
Imports System.Math
Imports System.ServiceProcess
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.DataDefModel
Imports CrystalDecisions.ReportAppServer.ClientDoc
Imports CrystalDecisions.ReportAppServer
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports System.IO
Imports System.Collections.Concurrent
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Drawing.Imaging
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

#Region "Sending messages using SMTP"
    ''' <summary>
    ''' Sends one message per index 0 to recCount - 1, pairing recAddress(i), Body(i) and cc(i), so
    ''' each array needs at least recCount entries. Returns 1 after the loop finishes and 0 when no
    ''' sender address is set or any step throws. Messages sent before a failure stay sent. With
    ''' recCount 0 the loop is skipped, success is still logged, and 1 is returned.
    ''' </summary>
    Private Function sendBRINOMEXMessagesViaSMTP(ByRef recName As String(), ByRef recAddress As String(), ByVal recCount As Short, ByVal Subject As String, ByRef Body As String(), ByVal cc() As String) As Short
        ' One client is reused for every message and is disposed in the Finally, including on the
        ' early Return 0.
        Dim sock As New System.Net.Mail.SmtpClient
        Dim smServer, smPort As String

        Try
            Dim frm, svr As String
            Dim i As Short
            ' Without a sender address nothing is sent. The log text names the expense label when
            ' the subject contains it, and the time-entry label otherwise.
            frm = gf_GetRegSetting("EmailFrom", "")
            If frm.Trim = "" Then
                If Subject.Contains(gs_ExpenseLog_CusLabels(0)) Then
                    WriteToEventLog("sendBRINOMEXMessagesViaSMTP - " & gs_ExpenseLog_CusLabels(0) & " notification email could not be sent. No outgoing email address specified in email settings screen.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
                Else
                    WriteToEventLog("sendBRINOMEXMessagesViaSMTP - " & gs_TimeEntry_CusLabels(0) & " notification email could not be sent. No outgoing email address specified in email settings screen.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
                End If
                Return 0
            End If
            ' Host and port are applied once before the loop, so they hold even when
            ' authentication settings are off. A non-numeric port makes CInt throw, and the Catch
            ' reports it.
            svr = gf_GetRegSetting("SMTPServer", "")
            If svr.Trim <> "" Then
                sock.Host = svr
                smServer = svr
            End If
            svr = gf_GetRegSetting("SMTPPort", "")
            If svr.Trim <> "" Then
                sock.Port = CInt(svr)
                smPort = svr
            End If
            For i = 0 To recCount - 1
                ' The Using block disposes each message after its send. A malformed sender or
                ' recipient address throws here and ends the whole batch.
                Using msg As New System.Net.Mail.MailMessage(frm, recAddress(i), Subject, Body(i))
                ' VB string comparison treats Nothing as equal to "", so a missing or empty cc
                ' entry adds no copy recipient.
                If cc(i) <> "" Then msg.CC.Add(cc(i))
                ' Reset on every message, so only the settings block below can turn default
                ' credentials back on.
                sock.UseDefaultCredentials = False
                svr = gf_GetRegSetting("Authenticate", "False")
                ' Everything inside runs only when the Authenticate setting is anything other than
                ' the exact text "False", including the default when it is missing.
                If svr <> "False" Then

                    'DeliveryMethod
                    svr = gf_GetRegSetting("SMTPServer", "")
                    If svr <> "" Then
                        sock.Host = svr
                    End If
                    svr = gf_GetRegSetting("SMTPPort", "")
                    If svr <> "" Then
                        sock.Port = CInt(svr)
                        smPort = svr
                    End If
                    ' The setting is compared upper-cased, so case does not matter. An
                    ' unrecognised value leaves the client's current delivery method unchanged.
                    svr = gf_GetRegSetting("DeliveryMethod", "")
                    If svr <> "" Then
                        Select Case UCase(svr)
                            Case "NETWORK"
                                sock.DeliveryMethod = SmtpDeliveryMethod.Network
                            Case "SPECIFIED PICKUP DIRECTORY"
                                ' The pickup folder is set before switching to pickup delivery, so
                                ' the message file is written there instead of being sent over the
                                ' network.
                                sock.PickupDirectoryLocation = gf_GetRegSetting("PickupDirectory", "")
                                sock.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS"
                                sock.DeliveryMethod = SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select
                    End If
                    'Authentication
                    svr = gf_GetRegSetting("Authentication", "")
                    If svr <> "" Then
                        ' A fresh credential object is built for each message. Only the BASIC and
                        ' NTLM branches attach it to the client.
                        Dim netCred As New System.Net.NetworkCredential
                        Select Case UCase(svr)
                            Case "ANONYMOUS"
                                sock.UseDefaultCredentials = False

                            Case "BASIC"
                                sock.UseDefaultCredentials = False
                                svr = gf_GetRegSetting("UserName", "")
                                If svr <> "" Then
                                    netCred.UserName = svr
                                End If
                                svr = gf_GetRegSetting("UserPassword", "")
                                If svr <> "" Then
                                    ' The stored password is decrypted with DoDecrypt before use.
                                    ' An empty setting leaves the password blank.
                                    netCred.Password = DoDecrypt(svr)
                                End If

                                sock.Credentials = netCred

                            Case "NTLM"
                                ' Default credentials mean the service account's identity.
                                ' Assigning Credentials below replaces them whenever a user name
                                ' is configured.
                                sock.UseDefaultCredentials = True
                                svr = gf_GetRegSetting("UserName", "")
                                If svr <> "" Then
                                    netCred.UserName = svr
                                End If
                                svr = gf_GetRegSetting("UserPassword", "")
                                If svr <> "" Then
                                    netCred.Password = DoDecrypt(svr)
                                End If
                                ' A new NetworkCredential starts with an empty user name, so this
                                ' condition is true only when the UserName setting had a value.
                                If netCred.UserName <> "" Then sock.Credentials = netCred

                        End Select
                    End If
                End If
                ' Read for every message whether or not authentication settings are on. The value
                ' must be one CBool accepts, such as "True" or "False", or the cast throws into
                ' the Catch.
                svr = gf_GetRegSetting("UseSSL", "")
                sock.EnableSsl = CBool(svr)
                sock.Send(msg)
                End Using
            Next
            ' Reached only after every message was sent. The label is chosen by the same subject
            ' test as the missing-sender check.
            If Subject.Contains(gs_ExpenseLog_CusLabels(0)) Then
                WriteToEventLog(gs_ExpenseLog_CusLabels(0) & " notification email sent successfully.", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
            Else
                WriteToEventLog(gs_TimeEntry_CusLabels(0) & " notification email sent successfully.", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
            End If

            Return 1
        Catch ex As Exception
            ' Sets the return value to 0 through the function name, so it is returned after
            ' logging.
            sendBRINOMEXMessagesViaSMTP = 0
            ' Matches known framework error texts on the innermost exception to log a specific
            ' hint. Any other message is logged verbatim by the last branch.
            If ex.GetBaseException.Message.Contains("connection failed because connected host has failed to respond") Then
                WriteToEventLog("sendBRINOMEXMessagesViaSMTP - Time card notification email could not be sent. Please check whether the specified Port no is correct.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            ElseIf ex.GetBaseException.Message.Contains("Must issue a STARTTLS command first.") Then
                WriteToEventLog("sendBRINOMEXMessagesViaSMTP - Time card notification email could not be sent. Your SMTP settings appear to have SSL option checked (Currently unchecked). " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            ElseIf ex.GetBaseException.Message.Contains("The remote name could not be resolved") Then
                WriteToEventLog("sendBRINOMEXMessagesViaSMTP - Time card notification email could not be sent. Please make sure you are connected to internet and check whether the specified SMTP server is correct.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            ElseIf ex.GetBaseException.Message.Contains("The SMTP server requires a secure connection or the client was not authenticated.") Then
                WriteToEventLog("sendBRINOMEXMessagesViaSMTP - Time card notification email could not be sent. Please check whether the specified user name and password are correct.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            Else
                WriteToEventLog("sendBRINOMEXMessagesViaSMTP - Time card notification email could not be sent - " & ex.GetBaseException.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
            End If
        Finally
            ' Runs on every path, releasing the client's connections.
            sock.Dispose()
        End Try
    End Function
#End Region

#Region "Function to Fetch Email Address based on the Group selected in Email Settings Screen"
    ''' <summary>
    ''' Returns the emails of employees in the given group IDs as one comma-joined string. The IN
    ''' list gets one positional ? per ID: for "3, 7" the clause is "(?,?)" and the parameters are
    ''' "3" and "7". Blank input or an error returns Nothing. An employee in two listed groups
    ''' matches twice and is listed twice.
    ''' </summary>
    Function ff_groupEmailAddresses(ByVal ls_EmailGroups As String) As String
        Dim las_tmpEmailAdd As String
        Dim lrd_TCQuery As OleDbDataReader
        Try
            If Not ls_EmailGroups.Trim = "" Then
                Dim ls_grpCond As String
                Dim lstr_SQLString As String
                Dim lcmd_EmpGroupEmail As OleDbCommand
                ls_grpCond = "("
                Dim Groups() As String = Split(ls_EmailGroups, ",")
                ' Both branches produce one placeholder per ID. The multi-ID path trims the
                ' trailing comma, so "(?,?,")" never reaches the query.
                If Groups.Length > 1 Then
                    For li_cnt As Short = 0 To Groups.Length - 1
                        ls_grpCond = ls_grpCond & "?,"
                    Next
                    ls_grpCond = ls_grpCond.Substring(0, ls_grpCond.Length - 1)
                Else
                    ls_grpCond = ls_grpCond & "?"
                End If
                ls_grpCond = ls_grpCond & ")"
                lstr_SQLString = "SELECT Employee.EmpEmail FROM Employee INNER JOIN "
                lstr_SQLString = lstr_SQLString & "EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID "
                lstr_SQLString = lstr_SQLString & "WHERE EmployeeGroupDetail.EGID IN " & ls_grpCond & ";"
                lcmd_EmpGroupEmail = New OleDbCommand(lstr_SQLString, cnGlobal)
                For li_cnt As Short = 0 To Groups.Length - 1
                    ' OleDb binds ? markers by position, so these names are ignored and only the
                    ' order matters. Values are trimmed to match the IDs as stored.
                    lcmd_EmpGroupEmail.Parameters.AddWithValue("@p" & li_cnt, Groups(li_cnt).Trim)
                Next
                If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                ' CloseConnection closes cnGlobal when this reader closes, which is why every
                ' lookup checks the state and reopens it first.
                lrd_TCQuery = lcmd_EmpGroupEmail.ExecuteReader(CommandBehavior.CloseConnection)
                Do While lrd_TCQuery.Read
                    ' The first non-empty address starts the string and later ones are appended
                    ' after a comma. Null or empty emails are skipped, so no empty entries appear.
                    If las_tmpEmailAdd = "" Then
                        If Not IsDBNull(lrd_TCQuery("EmpEmail")) AndAlso lrd_TCQuery("EmpEmail") <> "" Then
                            las_tmpEmailAdd = lrd_TCQuery("EmpEmail") & ""
                        End If
                    Else
                        If Not IsDBNull(lrd_TCQuery("EmpEmail")) AndAlso lrd_TCQuery("EmpEmail") <> "" Then
                            las_tmpEmailAdd = las_tmpEmailAdd & "," & lrd_TCQuery("EmpEmail") & ""
                        End If
                    End If
                Loop
                ff_groupEmailAddresses = las_tmpEmailAdd
                lcmd_EmpGroupEmail.Dispose()
                lcmd_EmpGroupEmail = Nothing
            End If
        Catch lex_EmpGrp As Exception
            WriteToEventLog("ff_groupEmailAddresses - " & lex_EmpGrp.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
        Finally
            ' Closing the reader here also closes cnGlobal on the error path.
            If lrd_TCQuery IsNot Nothing Then
                If Not lrd_TCQuery.IsClosed Then lrd_TCQuery.Close()
                If Not lrd_TCQuery.IsClosed Then lrd_TCQuery = Nothing
            End If
        End Try
    End Function
#End Region

#Region "Function to Fetch Email Address based on the Client Group selected in Email Settings Screen"
    ''' <summary>
    ''' Same shape as the employee-group lookup, but over client group IDs and client emails. Blank
    ''' input or an error returns Nothing.
    ''' </summary>
    Function ff_groupClientAddresses(ByVal ls_EmailGroups As String) As String
        Dim las_tmpEmailAdd As String
        Dim lrd_TCQuery As OleDbDataReader
        Try
            If Not ls_EmailGroups.Trim = "" Then
                Dim ls_grpCond As String
                Dim lstr_SQLString As String
                Dim lcmd_EmpGroupEmail As OleDbCommand
                ls_grpCond = "("
                Dim Groups() As String = Split(ls_EmailGroups, ",")
                If Groups.Length > 1 Then
                    For li_cnt As Short = 0 To Groups.Length - 1
                        ls_grpCond = ls_grpCond & "?,"
                    Next
                    ls_grpCond = ls_grpCond.Substring(0, ls_grpCond.Length - 1)
                Else
                    ls_grpCond = ls_grpCond & "?"
                End If
                ls_grpCond = ls_grpCond & ")"
                lstr_SQLString = "SELECT Client.ClientEmail FROM Client INNER JOIN "
                lstr_SQLString = lstr_SQLString & "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
                lstr_SQLString = lstr_SQLString & "WHERE ClientGroupDetail.CGID IN " & ls_grpCond & ";"
                lcmd_EmpGroupEmail = New OleDbCommand(lstr_SQLString, cnGlobal)
                For li_cnt As Short = 0 To Groups.Length - 1
                    lcmd_EmpGroupEmail.Parameters.AddWithValue("@p" & li_cnt, Groups(li_cnt).Trim)
                Next
                If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                lrd_TCQuery = lcmd_EmpGroupEmail.ExecuteReader(CommandBehavior.CloseConnection)
                Do While lrd_TCQuery.Read
                    If las_tmpEmailAdd = "" Then
                        ' An empty first email leaves the string empty, so the next row still
                        ' takes this branch. No leading comma can result.
                        If Not IsDBNull(lrd_TCQuery("ClientEmail")) Then
                            las_tmpEmailAdd = lrd_TCQuery("ClientEmail") & ""
                        End If
                    Else
                        If Not IsDBNull(lrd_TCQuery("ClientEmail")) AndAlso lrd_TCQuery("ClientEmail") <> "" Then
                            las_tmpEmailAdd = las_tmpEmailAdd & "," & lrd_TCQuery("ClientEmail") & ""
                        End If
                    End If
                Loop
                ff_groupClientAddresses = las_tmpEmailAdd
                lcmd_EmpGroupEmail.Dispose()
                lcmd_EmpGroupEmail = Nothing
            End If
        Catch lex_ClientGrp As Exception
            WriteToEventLog("ff_groupClientAddresses - " & lex_ClientGrp.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
        Finally
            If lrd_TCQuery IsNot Nothing Then
                If Not lrd_TCQuery.IsClosed Then lrd_TCQuery.Close()
                If Not lrd_TCQuery.IsClosed Then lrd_TCQuery = Nothing
            End If
        End Try
    End Function
#End Region

#Region "Function to Fetch Email Address based on the Title selected in Email Settings Screen"
    ''' <summary>
    ''' Runs one exact-match query per comma-separated title. For "Manager, Engineer" it issues two
    ''' queries, with the trimmed values "Manager" and "Engineer". Addresses from all titles are
    ''' joined with commas in list order. Blank input or an error returns Nothing.
    ''' </summary>
    Function ff_titleEmpAddresses(ByVal ls_EmailGroups As String) As String
        Dim las_tmpEmailAdd As String
        Dim lrd_TCQuery As OleDbDataReader
        Try
            If Not ls_EmailGroups.Trim = "" Then
                Dim lcmd_EmpEmail As OleDbCommand
                Dim Groups() As String = Split(ls_EmailGroups, ",")
                lcmd_EmpEmail = New OleDbCommand("", cnGlobal)

                For li_cnt As Short = 0 To Groups.Length - 1
                    lcmd_EmpEmail.CommandText = "SELECT  Employee.EmpEmail FROM Employee where EmpTitle in (?);"
                    ' Clearing the parameters leaves only the current title bound to the single ?
                    ' marker on each pass.
                    lcmd_EmpEmail.Parameters.Clear()
                    lcmd_EmpEmail.Parameters.AddWithValue("@EmpTitle", Trim(Groups(li_cnt)))
                    If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                    ' Each reader closes cnGlobal when it closes, so the state check above reopens
                    ' the connection for the next title.
                    lrd_TCQuery = lcmd_EmpEmail.ExecuteReader(CommandBehavior.CloseConnection)
                    Do While lrd_TCQuery.Read
                        If las_tmpEmailAdd = "" Then
                            If Not IsDBNull(lrd_TCQuery("EmpEmail")) AndAlso lrd_TCQuery("EmpEmail") <> "" Then
                                las_tmpEmailAdd = lrd_TCQuery("EmpEmail") & ""
                            End If
                        Else
                            If Not IsDBNull(lrd_TCQuery("EmpEmail")) AndAlso lrd_TCQuery("EmpEmail") <> "" Then
                                las_tmpEmailAdd = las_tmpEmailAdd & "," & lrd_TCQuery("EmpEmail") & ""
                            End If
                        End If
                    Loop
                    ' Closing the reader before the next pass also closes the connection, since
                    ' only one reader is open per pass.
                    lrd_TCQuery.Close()
                Next
                lcmd_EmpEmail.Dispose()
                lcmd_EmpEmail = Nothing
                ff_titleEmpAddresses = las_tmpEmailAdd
            End If
        Catch lex_title As Exception
            WriteToEventLog("ff_titleEmpAddresses - " & lex_title.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
        Finally
            ' Covers a failure partway through the loop, when the last reader may still be open.
            If lrd_TCQuery IsNot Nothing Then lrd_TCQuery.Close()
            lrd_TCQuery = Nothing
        End Try
    End Function

    ''' <summary>
    ''' li_DayofWeek 1 to 7 maps to the wdsunday through wdsaturday columns of the reader's current
    ''' row, which must already be positioned by Read. If that day's flag is 0, the day before
    ''' lv_endDate is returned. Otherwise lv_endDate itself is returned, and the same happens for
    ''' any other number. It steps back only one day: a Sunday end date with wdsunday = 0 gives
    ''' Saturday even if wdsaturday is also 0.
    ''' </summary>
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDbDataReader, ByVal lv_endDate As DateTime) As DateTime
        Dim lv_returnDate As DateTime
        ' FormatDateTime returns a short-date string, which converts back to a DateTime with the
        ' time of day dropped. The result is midnight of the end date.
        lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate)
        If li_DayofWeek = 1 And lrd_TCQuery.Item("wdsunday") = 0 Then
            ' OLE Automation dates count whole days, so subtracting 1 gives the previous calendar
            ' day at midnight.
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 2 And lrd_TCQuery.Item("wdmonday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 3 And lrd_TCQuery.Item("wdtuesday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 4 And lrd_TCQuery.Item("wdwednesday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 5 And lrd_TCQuery.Item("wdthursday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 6 And lrd_TCQuery.Item("wdfriday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 7 And lrd_TCQuery.Item("wdsaturday") = 0 Then
            lv_returnDate = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        Return lv_returnDate
    End Function

#End Region
End Class
