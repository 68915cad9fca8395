Imports System.Data.OleDb
Imports System.Net.Mail

''' <summary>
''' The alert engine. ShowUI opens the alert window; SendAlerts runs saved alerts: it finds the
''' billing records each one selects and sends them by e-mail and/or shows them on screen.
''' The settings are Shared: callers set them through the class name. Settings left empty are
''' taken from the registry values Agent2015 writes (the service sets only pUseForEmail and
''' pConnectStringAG).
''' </summary>
Public Class clsBQAlert

    Public Shared pDataProvider As String = ""
    Public Shared pUseForEmail As String = "SMTP"
    Public Shared pSMTPServer As String = ""
    Public Shared pSMTPNeedsLogin As Boolean = False
    Public Shared pSMTPUserID As String = ""
    Public Shared pSMTPPassword As String = ""
    Public Shared pSMTPFromEmailAddress As String = ""

    Public Shared ProjectCustomLabel As String = "Project"
    Public Shared EmployeeCustomLabel As String = "Employee"
    Public Shared ClientCustomLabel As String = "Client"
    Public Shared ActivityCustomLabel As String = "Activity"
    Public Shared ExpenseCustomLabel As String = "Expense"
    Public Shared VendorCustomLabel As String = "Vendor"

    Private Shared ms_ConnectString As String = ""
    Private Shared ms_ConnectStringAG As String = ""

    ''' <summary>
    ''' Billing database. When empty, built from the registry as Agent2015 builds it: with
    ''' CHKSQLSERVER "1" (or DataProvider "SQL") a SQL Server catalog named by Database on
    ''' SERVERNAME, Windows login unless UseWinAuth is "0" (then SQLsaID / SQLsaPwd); otherwise
    ''' the Jet file named by Database with the password PWD.
    ''' </summary>
    Public Shared Property pConnectString() As String
        Get
            If ms_ConnectString = "" Then
                Dim lsDatabase As String = gf_GetRegSetting("Database", "")
                If gf_GetRegSetting("CHKSQLSERVER", "") = "1" Or UCase(gf_GetRegSetting("DataProvider", "")) = "SQL" Then
                    Dim lsServer As String = gf_GetRegSetting("SERVERNAME", "")
                    If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                        Return "Provider=SQLOLEDB;Data Source=" & lsServer & ";Initial Catalog=" & lsDatabase & ";Integrated Security = SSPI;"
                    End If
                    Return "Provider=SQLOLEDB;Data Source=" & lsServer & ";Initial Catalog=" & lsDatabase & _
                           ";User ID=" & gf_GetRegSetting("SQLsaID", "") & ";Password=" & DoDecrypt(gf_GetRegSetting("SQLsaPwd", ""))
                End If
                Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lsDatabase & ";Jet OLEDB:Database Password=" & DoDecrypt(gf_GetRegSetting("PWD", ""))
            End If
            Return ms_ConnectString
        End Get
        Set(ByVal value As String)
            ms_ConnectString = value
        End Set
    End Property

    ''' <summary>Alert database; when empty, AlertDB.mdb in the program folder.</summary>
    Public Shared Property pConnectStringAG() As String
        Get
            If ms_ConnectStringAG = "" Then
                Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AppPath & "\AlertDB.mdb"
            End If
            Return ms_ConnectStringAG
        End Get
        Set(ByVal value As String)
            ms_ConnectStringAG = value
        End Set
    End Property

    Public Shared Property pHelpFilePath() As String
        Get
            Return gs_HelpFile
        End Get
        Set(ByVal value As String)
            gs_HelpFile = value
        End Set
    End Property

    ''' <summary>Opens the alert window (modal) on the alert database.</summary>
    Public Sub ShowUI()
        Using lForm As New frmAgentAlert
            lForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Runs the alert whose AlertDetailsID is given, or every active alert for "". An alert runs
    ''' at most MaxMessages times a day (SendCount counts the day of LastAlertSentOn). It selects
    ''' the records of its type (AlertBaseTable.AlertSQL) that pass its value comparison, its date
    ''' and filter ranges and, unless IgnoreLastScanDate is set, are dated on or after
    ''' LastAlertSentOn. When any are found they go by e-mail (SMTP, or MAPI when pUseForEmail
    ''' says so) to the recipients it names and, where HasOnScreenAlert is set and the program
    ''' has a window open, into a message box; then SendCount and LastAlertSentOn are updated.
    ''' An error stops only the alert it occurred in; it is shown when a window is open.
    ''' </summary>
    Public Shared Sub SendAlerts(ByVal pAlertDetailsID As String)
        Dim lbOpenAG As Boolean = cnAGGlobal.State = ConnectionState.Open
        Dim lbOpenBQ As Boolean = cnGlobal.State = ConnectionState.Open
        Try
            gp_cnAGGlobal(True)
            gp_cnGlobal(True)
            Dim lAlerts As DataTable
            If pAlertDetailsID = "" Then
                lAlerts = ff_Query(cnAGGlobal, "SELECT * FROM AlertDetails WHERE Active <> 0 ORDER BY AlertDetailsID")
            Else
                lAlerts = ff_Query(cnAGGlobal, "SELECT * FROM AlertDetails WHERE AlertDetailsID = ?", CInt(pAlertDetailsID))
            End If
            For Each lAlert As DataRow In lAlerts.Rows
                Try
                    fp_RunAlert(lAlert)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "Agent Alert: " & lAlert("AlertName"), Application.OpenForms.Count > 0)
                End Try
            Next
        Finally
            If Not lbOpenAG Then gp_cnAGGlobal(False)
            If Not lbOpenBQ Then gp_cnGlobal(False)
        End Try
    End Sub

    Private Shared Sub fp_RunAlert(ByVal pAlert As DataRow)
        Dim liSent As Integer = CInt(Val(pAlert("SendCount") & ""))
        If IsDBNull(pAlert("LastAlertSentOn")) OrElse CDate(pAlert("LastAlertSentOn")).Date < Today Then liSent = 0
        If Not IsDBNull(pAlert("MaxMessages")) AndAlso liSent >= CInt(pAlert("MaxMessages")) Then Exit Sub

        Dim lTypes As DataTable = ff_Query(cnAGGlobal, "SELECT * FROM AlertBaseTable WHERE AlertID = ?", CInt(Val(pAlert("AlertID") & "")))
        If lTypes.Rows.Count = 0 Then Exit Sub
        Dim lType As DataRow = lTypes.Rows(0)

        Dim lsSQL As String = lType("AlertSQL") & ""
        Dim lParams As New List(Of Object)
        Dim lsDateField As String = lType("DateFieldName") & ""

        Dim ldValue As Double
        Dim lsOperator As String = (pAlert("CompFieldOperator") & "").Trim()
        If Val(lType("UsesCompField") & "") <> 0 AndAlso Array.IndexOf(New String() {"=", ">", "<", ">=", "<=", "<>"}, lsOperator) >= 0 _
           AndAlso Double.TryParse(pAlert("CompValue") & "", Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, ldValue) Then
            lsSQL &= " AND " & lType("CompFieldName") & " " & lsOperator & " ?"
            lParams.Add(ldValue)
        End If

        If Val(pAlert("IgnoreLastScanDate") & "") = 0 AndAlso lsDateField <> "" AndAlso Not IsDBNull(pAlert("LastAlertSentOn")) Then
            lsSQL &= " AND " & lsDateField & " >= ?"
            lParams.Add(CDate(pAlert("LastAlertSentOn")).Date)
        End If

        ' Date and filter ranges, each joined to the ones before it by its And / Or choice.
        Dim lsRanges As String = ""
        If Val(pAlert("DateOn") & "") <> 0 AndAlso lsDateField <> "" AndAlso Not IsDBNull(pAlert("DateFrom")) Then
            Dim ldTo As Date = CDate(If(IsDBNull(pAlert("DateTo")), pAlert("DateFrom"), pAlert("DateTo")))
            fp_AddRange(lsRanges, pAlert("DateAnd"), "(" & lsDateField & " >= ? AND " & lsDateField & " < ?)")
            lParams.Add(CDate(pAlert("DateFrom")).Date)
            lParams.Add(ldTo.Date.AddDays(1))
        End If
        Dim lbSupervisor As Boolean = False
        For liFilter As Integer = 1 To 4
            Dim lsField As String = lType("Filter" & liFilter & "FieldName") & ""
            Dim lsFrom As String = (pAlert("Filter" & liFilter & "a") & "").Trim()
            Dim lsTo As String = (pAlert("Filter" & liFilter & "b") & "").Trim()
            If Val(pAlert("FilterOn" & liFilter) & "") <> 0 AndAlso lsField <> "" AndAlso lsFrom <> "" Then
                If lsFrom = "Supervisor" Then
                    ' The "Supervisor" entry of filter 4 sends the alert to the supervisors of the
                    ' records' employees instead of narrowing the records.
                    lbSupervisor = True
                Else
                    If lsTo = "" Then lsTo = lsFrom
                    fp_AddRange(lsRanges, pAlert("FilterAnd" & liFilter), "(" & lsField & " >= ? AND " & lsField & " <= ?)")
                    lParams.Add(lsFrom)
                    lParams.Add(lsTo)
                End If
            End If
        Next
        If lsRanges <> "" Then lsSQL &= " AND (" & lsRanges & ")"
        If lsDateField <> "" Then lsSQL &= " ORDER BY " & lsDateField

        Dim lRecords As DataTable = ff_Query(cnGlobal, lsSQL, lParams.ToArray())
        If lRecords.Rows.Count = 0 Then Exit Sub

        Dim lsSubject As String = pAlert("EmailSubject") & ""
        If lsSubject.Trim() = "" Then lsSubject = pAlert("AlertName") & ""
        Dim lsBody As String = pAlert("EmailMessageBody") & "" & vbNewLine & vbNewLine & ff_RecordsText(lRecords)
        Dim lbDone As Boolean = False

        ' The window keeps HasEmailAddressAlert set exactly when a recipient box is checked, so
        ' the recipient boxes decide.
        Dim lRecipients As List(Of String) = ff_Recipients(pAlert, lRecords, lbSupervisor)
        If lRecipients.Count > 0 Then
            If pUseForEmail = "MAPI" Then
                fp_SendMapi(lRecipients, lsSubject, lsBody)
            Else
                fp_SendMail(lRecipients, lsSubject, lsBody)
            End If
            lbDone = True
        End If
        If Val(pAlert("HasOnScreenAlert") & "") <> 0 And Application.OpenForms.Count > 0 Then
            MessageBox.Show(lsBody, "Agent Alert - " & lsSubject, MessageBoxButtons.OK, MessageBoxIcon.Information)
            lbDone = True
        End If

        If lbDone Then
            fp_Execute(cnAGGlobal, "UPDATE AlertDetails SET SendCount = ?, LastAlertSentOn = ? WHERE AlertDetailsID = ?", _
                     liSent + 1, Today, pAlert("AlertDetailsID"))
        End If
    End Sub

    Private Shared Sub fp_AddRange(ByRef pRanges As String, ByVal pAnd As Object, ByVal pCondition As String)
        If pRanges = "" Then
            pRanges = pCondition
        ElseIf Val(pAnd & "") <> 0 Then
            pRanges &= " AND " & pCondition
        Else
            pRanges &= " OR " & pCondition
        End If
    End Sub

    ''' <summary>The records as text: a line of column names, then one line per record.</summary>
    Private Shared Function ff_RecordsText(ByVal pRecords As DataTable) As String
        Dim lText As New System.Text.StringBuilder
        Dim lsNames As New List(Of String)
        For Each lColumn As DataColumn In pRecords.Columns
            lsNames.Add(lColumn.ColumnName)
        Next
        lText.AppendLine(String.Join(vbTab, lsNames.ToArray()))
        For Each lRow As DataRow In pRecords.Rows
            Dim lsValues As New List(Of String)
            For Each lValue As Object In lRow.ItemArray
                If TypeOf lValue Is Date Then
                    lsValues.Add(CDate(lValue).ToShortDateString())
                Else
                    lsValues.Add(lValue & "")
                End If
            Next
            lText.AppendLine(String.Join(vbTab, lsValues.ToArray()))
        Next
        Return lText.ToString()
    End Function

    ''' <summary>
    ''' E-mail addresses the alert names: EmailAddresses, the members of its client, employee and
    ''' vendor groups, its other addresses (comma or semicolon separated) and, for the
    ''' "Supervisor" filter, the supervisors of the records' employees. Each address once.
    ''' </summary>
    Private Shared Function ff_Recipients(ByVal pAlert As DataRow, ByVal pRecords As DataTable, ByVal pSupervisor As Boolean) As List(Of String)
        Dim lAddresses As New List(Of String)
        fp_AddAddresses(lAddresses, pAlert("EmailAddresses") & "")
        If Val(pAlert("HasCGAlert") & "") <> 0 Then
            For Each lRow As DataRow In ff_Query(cnGlobal, "SELECT Client.ClientEmail FROM ClientGroupDetail INNER JOIN Client ON ClientGroupDetail.ClientID = Client.ClientID WHERE ClientGroupDetail.CGID = ?", pAlert("CGID") & "").Rows
                fp_AddAddresses(lAddresses, lRow(0) & "")
            Next
        End If
        For Each lsGroup As String In New String() {"EG", "VG"}
            If Val(pAlert("Has" & lsGroup & "Alert") & "") <> 0 Then
                For Each lRow As DataRow In ff_Query(cnGlobal, "SELECT Employee.EmpEmail FROM EmployeeGroupDetail INNER JOIN Employee ON EmployeeGroupDetail.EmployeeID = Employee.EmployeeID WHERE EmployeeGroupDetail.EGID = ?", pAlert(lsGroup & "ID") & "").Rows
                    fp_AddAddresses(lAddresses, lRow(0) & "")
                Next
            End If
        Next
        If Val(pAlert("HasOtherEmailAlert") & "") <> 0 Then
            fp_AddAddresses(lAddresses, pAlert("OtherEmailAddresses") & "")
        End If
        If pSupervisor And pRecords.Columns.Contains("EmployeeID") Then
            For Each lRecord As DataRow In pRecords.Rows
                For Each lRow As DataRow In ff_Query(cnGlobal, "SELECT Supervisor.EmpEmail FROM Employee INNER JOIN Employee AS Supervisor ON Employee.EmpManager = Supervisor.EmployeeID WHERE Employee.EmployeeID = ?", lRecord("EmployeeID") & "").Rows
                    fp_AddAddresses(lAddresses, lRow(0) & "")
                Next
            Next
        End If
        Return lAddresses
    End Function

    ''' <summary>Adds the addresses in a comma or semicolon separated list; text without "@" is no address.</summary>
    Private Shared Sub fp_AddAddresses(ByVal pAddresses As List(Of String), ByVal pList As String)
        For Each lsAddress As String In pList.Split(","c, ";"c)
            lsAddress = lsAddress.Trim()
            If lsAddress.Contains("@") And Not pAddresses.Contains(lsAddress) Then pAddresses.Add(lsAddress)
        Next
    End Sub

    ''' <summary>
    ''' Sends one message per recipient by SMTP. Server, port (default 25) and sender come from
    ''' pSMTPServer / pSMTPFromEmailAddress, else from the registry values SMTPServer, SMTPPort
    ''' and EmailFrom (AG2015 settings, then the frmEmailSettings section).
    ''' </summary>
    Private Shared Sub fp_SendMail(ByVal pRecipients As List(Of String), ByVal pSubject As String, ByVal pBody As String)
        Dim lsServer As String = pSMTPServer
        If lsServer = "" Then lsServer = ff_EmailSetting("SMTPServer")
        Dim lsFrom As String = pSMTPFromEmailAddress
        If lsFrom = "" Then lsFrom = ff_EmailSetting("EmailFrom")
        Dim liPort As Integer = CInt(Val(ff_EmailSetting("SMTPPort")))
        If liPort = 0 Then liPort = 25

        Using lClient As New SmtpClient(lsServer, liPort)
            If pSMTPNeedsLogin Then lClient.Credentials = New Net.NetworkCredential(pSMTPUserID, pSMTPPassword)
            For Each lsTo As String In pRecipients
                Using lMessage As New MailMessage(lsFrom, lsTo, pSubject, pBody)
                    lClient.Send(lMessage)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Sends one message per recipient through the MAPI mail client.</summary>
    Private Shared Sub fp_SendMapi(ByVal pRecipients As List(Of String), ByVal pSubject As String, ByVal pBody As String)
        Using lSession As New AxMSMAPI.AxMAPISession, lMessages As New AxMSMAPI.AxMAPIMessages
            lSession.CreateControl()
            lMessages.CreateControl()
            lSession.NewSession = True
            lSession.LogonUI = False
            lSession.SignOn()
            lMessages.SessionID = lSession.SessionID
            For Each lsTo As String In pRecipients
                lMessages.Compose()
                lMessages.MsgSubject = pSubject
                lMessages.MsgNoteText = pBody
                lMessages.RecipIndex = 0
                lMessages.RecipType = 1
                lMessages.RecipAddress = lsTo
                lMessages.ResolveName()
                lMessages.Send()
            Next
            lSession.SignOff()
        End Using
    End Sub

    Private Shared Function ff_EmailSetting(ByVal pName As String) As String
        Dim lsValue As String = gf_GetRegSetting(pName, "")
        If lsValue = "" Then lsValue = gf_GetRegSetting("AG2015", "frmEmailSettings", pName, "")
        Return lsValue
    End Function

    ''' <summary>A command with positional (?) parameters.</summary>
    Private Shared Function ff_Command(ByVal pConn As OleDbConnection, ByVal pSQL As String, ByVal pValues() As Object) As OleDbCommand
        Dim lCmd As New OleDbCommand(pSQL, pConn)
        For i As Integer = 0 To pValues.Length - 1
            lCmd.Parameters.AddWithValue("@p" & i, pValues(i))
        Next
        Return lCmd
    End Function

    ''' <summary>Runs a query with positional (?) parameters; returns its rows.</summary>
    Private Shared Function ff_Query(ByVal pConn As OleDbConnection, ByVal pSQL As String, ByVal ParamArray pValues() As Object) As DataTable
        Using lCmd As OleDbCommand = ff_Command(pConn, pSQL, pValues)
            Dim lTable As New DataTable
            Using lAdapter As New OleDbDataAdapter(lCmd)
                lAdapter.Fill(lTable)
            End Using
            Return lTable
        End Using
    End Function

    Private Shared Sub fp_Execute(ByVal pConn As OleDbConnection, ByVal pSQL As String, ByVal ParamArray pValues() As Object)
        Using lCmd As OleDbCommand = ff_Command(pConn, pSQL, pValues)
            lCmd.ExecuteNonQuery()
        End Using
    End Sub

End Class
