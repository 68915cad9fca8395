' Runs one scheduled report from a timer: it reads the report's settings from the Agent database
' (ConAG), works out which database the report should read, and checks that database can be
' reached. It then turns up to eight stored criteria into one filter string, prepares filter
' selection tables, and prints, previews or does both through gp_PrintReportNET. Work passes from
' the Report row to form-level state (ls_ConnectStringForReports, lsTempConnectionString,
' ds_Filters, l_dtSet_Report, lb_RptErr), then to local strings and the lsParaInfo array, and
' finally to the print call. The selection tables must be built before the trimmed copy is made
' after the loop, and that copy must exist before printing.
Option Explicit On

Imports Agent2015.GenDeclerations
Imports Agent2015.Repdeclarations
Imports System.Data.OleDb
Imports System.IO
Imports System.Math


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' li_QueryID is used as the GroupID in the lookup and repName as the report name. ls_PRorPV
    ''' chooses print ("PR"), preview ("PV") or both ("PRPV"), and pPrinterName reaches only the
    ''' print calls. Any other mode value still builds the filter but outputs nothing. Exceptions go
    ''' to gp_ExceptionHandler, and the wait cursor is reset by the Finally block, including after
    ''' the early Returns.
    ''' </summary>
    Public Sub gp_PrintFromTimer(ByVal li_QueryID As String, ByVal ls_PRorPV As String, ByVal repName As String, ByVal pPrinterName As String)
        Try
            Dim ll_Index As Integer
            ' li_Cnt starts at 0 and is passed to every filter builder. Once any criterion yields
            ' non-empty text it is set to -1 and stays there. Example: criterion 1 is empty and
            ' criterion 2 gives text, so criteria 1 and 2 were called with 0 and criterion 3
            ' onward gets -1.
            Dim li_Cnt As Short
            Dim lCon As OleDb.OleDbConnection
            Dim lsFilterString As String
            Dim lsWorkString As String
            ' Slots filled from the report row and passed in this order to gp_PrintReportNET: 0
            ' SQL user ID, 1 SQL server name, 2 Windows-auth flag, 3 database name, 4 "JET" or
            ' "SQL", 5 decrypted password.
            Dim lsParaInfo(5) As String
            Dim lbDBisSQL As Boolean = False
            Dim lsFieldName As String
            ' Stays False for the whole run and is passed as-is to every gp_PrintReportNET call.
            Dim lb_Licensed As Boolean = False
            Dim lsSQLSelect As String
            Dim lsQueryString As String
            Dim lxRepName As String
            Dim larrSelection1() As String
            Dim lsParName() As String
            Dim lsParLabels() As String
            Dim lsTempFilterDataBase As String
            Dim lsTempFiltersDir As String
            Dim lsReportNameWithExtension As String
            Dim lsQueryID As String
            Dim lsDBType As String
            Dim lsDBPassword As String
            Dim lsDBUserID As String = Nothing
            ' Stays Nothing unless ds_Filters exists when the loop ends. The blank-name jump to
            ' StartPrint also skips its creation.
            Dim dsReportsWithOnlyFilterSelections As DataSet = Nothing
            Dim origFilterString As String
            Dim lsMappingStr As String

            ' ds_Filters is form-level and reused by every timer run, so its tables are cleared
            ' first. This keeps a previous report's selection tables out of this one.
            If ds_Filters IsNot Nothing Then
                ds_Filters.Tables.Clear()
            End If

            lsWorkString = ""
            lsFilterString = ""
            lb_Licensed = False

            Cursor.Current = Cursors.WaitCursor

            ' The group ID is concatenated into the SQL text, while the report name is bound to
            ' the "?" placeholder. OleDb binds parameters by position, so "@QueryReportName" is
            ' only a label, and the single AddWithValue must stay matched to the single "?".
            lsSQLSelect = "SELECT * FROM Report WHERE GroupID=" & li_QueryID & " AND QueryReportName=?"

            dAdapter_Report = New OleDb.OleDbDataAdapter(lsSQLSelect, ConAG)
            dAdapter_Report.SelectCommand.Parameters.AddWithValue("@QueryReportName", repName)

            ' Fill appends rows to an existing table, so the shared data set is emptied first.
            ' Otherwise rows loaded by an earlier run would be looped over again.
            If l_dtSet_Report IsNot Nothing Then
                l_dtSet_Report.Clear()
            End If


            dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")

            With l_dtSet_Report.Tables("Tab_Report")

                ' Usually one row matches the name. If several match, each adds its criteria to
                ' the same lsWorkString, and the last row's connection details and lsParaInfo are
                ' the ones used. With no rows the loop is skipped and printing still runs with an
                ' empty filter.
                For ll_Index = 0 To (.Rows.Count - 1)
                    lxRepName = Trim(.Rows(ll_Index).Item("QueryReportName")) & ""
                    ' A blank name jumps straight to StartPrint. That skips the remaining rows and
                    ' the selection-table trimming after the loop.
                    If lxRepName = "" Then
                        GoTo StartPrint
                    Else

                        ' Path and name are joined with no separator, so the stored path must
                        ' already end with one. Example: path "Reports\" and name "Daily" give
                        ' "Reports\Daily".
                        lsReportNameWithExtension = .Rows(ll_Index).Item("QueryReportpath") & lxRepName
                        lsQueryID = .Rows(ll_Index).Item("QueryID") & ""

                        ' IsBQDB sets lbDBisSQL: 1 and 2 give True, 0 and 3 give False, and any
                        ' other value leaves the False it was declared with. Case 2 reads no
                        ' password in this block.
                        Select Case .Rows(ll_Index).Item("IsBQDB")
                            Case 0
                                lsDBPassword = .Rows(ll_Index).Item("DBPwd") & ""
                                If lsDBPassword <> "" Then
                                    lsDBPassword = DoDecrypt(lsDBPassword)
                                    ' DoEvents lets the form handle pending window messages
                                    ' between steps, because this run happens on the UI thread.
                                    System.Windows.Forms.Application.DoEvents()
                                Else
                                    lsDBPassword = ""
                                    Application.DoEvents()
                                End If
                                lbDBisSQL = False
                            Case 1   ' BillQuick
                                lsDBPassword = .Rows(ll_Index).Item("DBPwd") & ""
                                If lsDBPassword <> "" Then
                                    lsDBPassword = DoDecrypt(lsDBPassword)
                                    System.Windows.Forms.Application.DoEvents()
                                Else
                                    lsDBPassword = ""
                                    Application.DoEvents()
                                End If
                                lbDBisSQL = True
                            Case 2   ' BQTime on Jet - using SQL2000 database
                                lbDBisSQL = True
                            Case 3  ' SQL - using SQL2000 database
                                lsDBPassword = .Rows(ll_Index).Item("DBPwd") & ""
                                If lsDBPassword <> "" Then
                                    lsDBPassword = DoDecrypt(lsDBPassword)
                                    System.Windows.Forms.Application.DoEvents()
                                Else
                                    lsDBPassword = ""
                                    Application.DoEvents()
                                End If
                                lbDBisSQL = False
                        End Select

                        ' DBPwd is read and decrypted again for every row, whatever the case above
                        ' chose. The connection strings below therefore always get the decrypted
                        ' value, IsBQDB 2 included.
                        lsDBPassword = .Rows(ll_Index).Item("DBPwd") & ""
                        If lsDBPassword <> "" Then
                            lsDBPassword = DoDecrypt(lsDBPassword)
                        Else
                            lsDBPassword = ""
                        End If

                        ' An empty DBName means the report uses the Agent's own database, so
                        ' gs_DBDir and gs_ConnectString are taken as they are. A non-empty DBName
                        ' builds ls_ConnectStringForReports from this row instead.
                        lsTempFilterDataBase = .Rows(ll_Index).Item("DBName") & ""
                        If lsTempFilterDataBase = "" Then
                            lsTempFiltersDir = gs_DBDir
                            ls_ConnectStringForReports = gs_ConnectString
                        Else  'If using a DIFFERENT company than the one the Agent was set up for.
                            Select Case .Rows(ll_Index).Item("IsBQDB")
                                ' For IsBQDB 0 and 1, DBName holds a database file path and the
                                ' password goes into the Jet OLE DB database password property.
                                Case 0, 1 'Jet DBtype (BQ6_6/BQ2005 DB / BQ7_0 DB)
                                    ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                        "Data Source=" & .Rows(ll_Index).Item("DBName") & "" & _
                                        ";Jet OLEDB:Database Password=" & lsDBPassword

                                Case 2, 3 ' SQL DBtype (BQ2008Q4a DB / BQ?? DB)
                                    ' UsesWinAuth is read into lsDBUserID only as a flag. Any
                                    ' value other than "" or "0" selects integrated security and
                                    ' ignores the stored user and password. Example: "1" gives
                                    ' SSPI, while "0" or a null field gives User ID and Password
                                    ' from the row. An IsBQDB outside 0 to 3 leaves the field
                                    ' ls_ConnectStringForReports as an earlier call left it.
                                    lsDBUserID = .Rows(ll_Index).Item("UsesWinAuth") & ""
                                    If (lsDBUserID <> "" And lsDBUserID <> "0") Then
                                        ls_ConnectStringForReports = "Provider=SQLOLEDB;" & _
                                        "Data Source=" & .Rows(ll_Index).Item("DBSQLServerName") & _
                                        ";Initial Catalog=" & .Rows(ll_Index).Item("DBName") & _
                                        ";Integrated Security = SSPI;"
                                    Else
                                        ls_ConnectStringForReports = "Provider=SQLOLEDB;" & _
                                        "Data Source=" & .Rows(ll_Index).Item("DBSQLServerName") & "" & _
                                        ";Initial Catalog=" & .Rows(ll_Index).Item("DBName") & "" & _
                                        ";User ID=" & .Rows(ll_Index).Item("DBSQLUserID") & "" & _
                                        ";Password=" & lsDBPassword

                                    End If
                            End Select
                        End If

                        ' Only file-based databases (IsBQDB 0 or 1) with a DBName are checked on
                        ' disk. A missing file shows a message and returns before anything prints.
                        ' SQL databases are tested by the connection attempt below.
                        If lsTempFilterDataBase <> "" AndAlso Not System.IO.File.Exists(lsTempFilterDataBase) And (.Rows(ll_Index).Item("IsBQDB") = 0 Or .Rows(ll_Index).Item("IsBQDB") = 1) Then
                            MessageBox.Show("Agent can not find the database: (" & .Rows(ll_Index).Item("DBName") & ")" & vbCrLf & " selected for the report: (" & lxRepName & vbCrLf & "Please make sure database selected in ""Reports Scheduler-> Database Options Section"" for this report is still valid.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Return
                        End If

                        ' When lbDBisSQL is True, labels are loaded through the report's
                        ' connection string and lb_RptErr is read immediately after that call. A
                        ' True value stops the run with a message, so the call must stay ahead of
                        ' the check.
                        If lbDBisSQL = True Then  ' <== lb_DBisSQL only tells us which file to read for reports (JET or SQL) it does not tell gs_Connection string or lb_SQLInstance

                            Call gp_FillCustomLabelsArrays("ALL", "REPORTS", True, ls_ConnectStringForReports)

                            If lb_RptErr = True Then
                                System.Windows.Forms.MessageBox.Show("Agent was unable to connect to the database selected for the Report: (" & lxRepName & ")" & vbCrLf & "Please make sure all database credentials are correct in ""Reports Scheduler-> Database Options Section"" for this report", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Return
                            Else
                                ' We are going to check connection, since we will be using different connection string with diff database for reports..
                                If ls_ConnectStringForReports <> lsTempConnectionString Then
                                    ' lsTempConnectionString is a field holding the last
                                    ' connection string whose company info and activity defaults
                                    ' were loaded. A connection is opened only when the string
                                    ' changes, so repeated runs against the same database skip
                                    ' this step.
                                    lCon = New OleDbConnection
                                    Try
                                        lCon.ConnectionString = ls_ConnectStringForReports
                                        ' The cache is updated before Open and cleared again in
                                        ' the Catch. Only a string that fully succeeded stays
                                        ' cached.
                                        lsTempConnectionString = ls_ConnectStringForReports
                                        If lCon.State <> ConnectionState.Open Then
                                            lCon.Open()
                                        End If

                                        Call gp_GetCompanyInfo(lCon)
                                        Call gp_GetActivityDefaults(lCon)
                                    Catch ex As Exception
                                        ' Clearing the cache makes the next run with this string
                                        ' try again. Only messages containing "Server does not
                                        ' exist" reach the user; other failures are absorbed here
                                        ' and the report still goes on to filtering and printing.
                                        lsTempConnectionString = ""
                                        'Because we already checked is the DataBase reachable, if we go here dBRINOMEX_Options_ the table could not be reachable.
                                        If ex.Message.Contains("Server does not exist") Then
                                            System.Windows.Forms.MessageBox.Show("The scheduled report [" & lxRepName & "] is not able to connect to the [ " & .Rows(ll_Index).Item("DBName") & " ] database." & vbCrLf & "Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler-> Database Options Section"". ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If

                                    Finally
                                        ' Runs whether or not the info calls succeeded, so no
                                        ' connection from this check stays open.
                                        lCon.Dispose()
                                        lCon = Nothing
                                    End Try

                                End If
                            End If
                        Else
                            'for Jet reports you do not need a connection to run the report
                            ' in Jet all the data is in the database file itself
                            Call gp_FillCustomLabelsArrays("ALL", "REPORTS", False, ls_ConnectStringForReports)
                        End If

                        'criteria #1 - passed as parameter
                        If .Rows(ll_Index).Item("Q1On") = True Then
                            ' Criteria 1 and 2 go straight to gf_CheckFilterStringTimer with their
                            ' position number. Pieces are joined with one space and no AND/OR
                            ' added here, e.g. "A" then "B" gives "A B". Q1On is compared with
                            ' True and Q2On with -1; in VB a stored True matches both.
                            lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 1, li_Cnt)
                            If lsFilterString <> "" Then
                                If lsWorkString <> "" Then
                                    lsWorkString = lsWorkString & " " & lsFilterString
                                Else
                                    lsWorkString = lsFilterString
                                End If
                                li_Cnt = -1
                            End If
                        End If

                        'criteria #2
                        If .Rows(ll_Index).Item("Q2On") = -1 Then
                            lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 2, li_Cnt)
                            If lsFilterString <> "" Then
                                If lsWorkString <> "" Then
                                    lsWorkString = lsWorkString & " " & lsFilterString
                                Else
                                    lsWorkString = lsFilterString
                                End If
                                li_Cnt = -1
                            End If
                        End If

                        ' This engine name is handed to fp_SetDiscreteFiltersTimer: "0" and "1"
                        ' become "JET", and "2" and "3" become "SQL". Any other value passes
                        ' through as its digit text, and a null field becomes "".
                        lsDBType = (.Rows(ll_Index).Item("IsBQDB")) & ""

                        Select Case lsDBType
                            Case "0", "1"
                                lsDBType = "JET"
                            Case "2", "3"
                                lsDBType = "SQL"
                        End Select

                        'criteria #3
                        If .Rows(ll_Index).Item("Q3On") = -1 Then
                            'Field 3
                            lsMappingStr = .Rows(ll_Index).Item("Q3From") & ""
                            ' Criteria 3 to 6 each own one selection table, _SelectItem1 to
                            ' _SelectItem4 in order. A mapping containing BRINOMEX_RANGE, matched
                            ' in any case because it is upper-cased first, is handled as a range:
                            ' its selection table is not used, and the text comes from
                            ' gf_CheckFilterStringTimer as for criteria 1 and 2.
                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                If ds_Filters.Tables("_SelectItem1") IsNot Nothing Then
                                    ds_Filters.Tables("_SelectItem1").Dispose()
                                End If

                                lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 3, li_Cnt)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    li_Cnt = -1
                                End If

                            Else
                                ' Otherwise the mapping is a discrete list, and splitting on "^"
                                ' decides whether it carries parameters. Example: "X^Y" gives two
                                ' pieces and calls gf_CheckFilterStringTimerParam, while "X" gives
                                ' one piece and an empty filter string.
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                If larrSelection1.Length > 1 Then ' if there is ^ then there are parameters
                                    lsFilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 3, li_Cnt)
                                Else
                                    lsFilterString = "" 'no params
                                End If

                                ' The selection table is built even when no filter text results.
                                ' An empty filter string then calls fp_ResetDataTable for this
                                ' criterion, so a discrete criterion without "^" always ends with
                                ' that reset.
                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q3Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem1", lsFieldName, "3", lsDBType)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                Else
                                    fp_ResetDataTable("3")
                                End If
                            End If
                        End If

                        'criteria #4
                        If .Rows(ll_Index).Item("Q4On") = -1 Then
                            'Field #4
                            lsMappingStr = .Rows(ll_Index).Item("Q4From") & ""

                            ' Same steps as criterion 3, with position 4 and table _SelectItem2.
                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                If ds_Filters.Tables("_SelectItem2") IsNot Nothing Then
                                    ds_Filters.Tables("_SelectItem2").Dispose()
                                End If

                                lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 4, li_Cnt)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If

                            Else
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                If larrSelection1.Length > 1 Then
                                    'if there is ^ then there are parameters
                                    lsFilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 4, li_Cnt)
                                Else
                                    'no params
                                    lsFilterString = ""
                                End If

                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q4Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem2", lsFieldName, "4", lsDBType)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                Else
                                    fp_ResetDataTable("4")
                                End If
                            End If
                        End If

                        'criteria #5
                        If .Rows(ll_Index).Item("Q5On") = -1 Then
                            'field #5
                            lsMappingStr = .Rows(ll_Index).Item("Q5From") & ""

                            ' Same steps as criterion 3, with position 5 and table _SelectItem3.
                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                If ds_Filters.Tables("_SelectItem3") IsNot Nothing Then
                                    ds_Filters.Tables("_SelectItem3").Dispose()
                                End If

                                lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 5, li_Cnt)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            Else
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                If larrSelection1.Length > 1 Then '  if there is ^ then there are parameters
                                    lsFilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 5, li_Cnt)
                                Else
                                    'no params
                                    lsFilterString = ""
                                End If

                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q5Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem3", lsFieldName, "5", lsDBType)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                Else
                                    fp_ResetDataTable("5")
                                End If
                            End If
                        End If


                        ' Criteria 3 to 6 call no reset when switched off, unlike criteria 7 and
                        ' 8, so nothing is built or reset for them here. This one uses position 6
                        ' and table _SelectItem4.
                        If .Rows(ll_Index).Item("Q6On") = -1 Then
                            'field #6
                            lsMappingStr = .Rows(ll_Index).Item("Q6From") & ""

                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                If ds_Filters.Tables("_SelectItem4") IsNot Nothing Then
                                    ds_Filters.Tables("_SelectItem4").Dispose()
                                End If

                                lsFilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 6, li_Cnt)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            Else
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                If larrSelection1.Length > 1 Then '  if there is ^ then there are parameters
                                    lsFilterString = gf_CheckFilterStringTimerParam(l_dtSet_Report, 6, li_Cnt)
                                Else
                                    'no params
                                    lsFilterString = ""
                                End If

                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q6Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem4", lsFieldName, "6", lsDBType)
                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                Else
                                    fp_ResetDataTable("6")
                                End If
                            End If
                        End If

                        'criteria #7
                        If (Not IsDBNull(.Rows(ll_Index).Item("Q7On"))) AndAlso .Rows(ll_Index).Item("Q7On") = -1 Then
                            'field #7
                            lsMappingStr = .Rows(ll_Index).Item("Q7From") & ""

                            ' Criteria 7 and 8 treat a null on-flag as off and use the group-query
                            ' helpers. fp_MakeGroupDiscreteDataTableTimer builds from the whole
                            ' row in "Range" or "Discrete" mode, and
                            ' ff_CheckFilterStringTimer_GROUP also receives the full report path.
                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                'Remember, now only Group Query have choice of Discrete filter
                                Call fp_MakeGroupDiscreteDataTableTimer(.Rows(ll_Index), "Range", 7)

                                'For Group Query
                                lsFilterString = ff_CheckFilterStringTimer_GROUP(.Rows(ll_Index), 7, li_Cnt, "Range", lsReportNameWithExtension)

                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            Else
                                ' In discrete mode, criterion 7 first fills _SelectItem5 through
                                ' fp_SetDiscreteFiltersTimer and then builds the group table.
                                ' There is no "^" parameter check here; the split pieces are only
                                ' passed along.
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q7Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem5", lsFieldName, "7", lsDBType)

                                'Remember, now only Group Query have choice of Discrete filter
                                Call fp_MakeGroupDiscreteDataTableTimer(.Rows(ll_Index), "Discrete", 7)

                                'For Group Query
                                lsFilterString = ff_CheckFilterStringTimer_GROUP(.Rows(ll_Index), 7, li_Cnt, "Discrete", lsReportNameWithExtension)

                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            End If
                        Else
                            'If criteria line is off
                            fp_ResetDataTable("7")
                        End If

                        'criteria 8 - Group report can have up to 8 criterias
                        If (Not IsDBNull(.Rows(ll_Index).Item("Q8On"))) AndAlso .Rows(ll_Index).Item("Q8On") = -1 Then
                            'field #8 Group Query only
                            lsMappingStr = .Rows(ll_Index).Item("Q8From") & ""

                            ' Same range and discrete handling as criterion 7, with position 8 and
                            ' table _SelectItem6.
                            If lsMappingStr.ToUpper().Contains("BRINOMEX_RANGE") Then
                                'Remember, now only Group Query have choice of Discrete filter
                                Call fp_MakeGroupDiscreteDataTableTimer(.Rows(ll_Index), "Range", 8)

                                'For Group Query
                                lsFilterString = ff_CheckFilterStringTimer_GROUP(.Rows(ll_Index), 8, li_Cnt, "Range", lsReportNameWithExtension)

                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            Else
                                'Group Query Criteria gf_SetDiscreteFilters Choice #8
                                larrSelection1 = lsMappingStr.Split(New Char() {"^"c})
                                lsFieldName = gf_GetReportFieldEasyName(.Rows(ll_Index).Item("Q8Field"), "") & ""
                                fp_SetDiscreteFiltersTimer(larrSelection1, lsMappingStr, "_SelectItem6", lsFieldName, "8", lsDBType)

                                'Remember, now only Group Query have choice of Discrete filter
                                Call fp_MakeGroupDiscreteDataTableTimer(.Rows(ll_Index), "Discrete", 8)

                                'For Group Query
                                lsFilterString = ff_CheckFilterStringTimer_GROUP(.Rows(ll_Index), 8, li_Cnt, "Discrete", lsReportNameWithExtension)

                                If lsFilterString <> "" Then
                                    If lsWorkString <> "" Then
                                        lsWorkString = lsWorkString & " " & lsFilterString
                                    Else
                                        lsWorkString = lsFilterString
                                    End If
                                    'change li_Cnt to -1 after first filter id picked up and udpated above
                                    li_Cnt = -1
                                End If
                            End If
                        Else
                            'If criteria line is off
                            fp_ResetDataTable("8")
                        End If

                        ' QueryAppend is compared with TriState.True (-1). Doubled single quotes
                        ' in the stored text are collapsed, e.g. "Name = ''A''" becomes "Name =
                        ' 'A'".
                        If .Rows(ll_Index).Item("QueryAppend") = TriState.True Then
                            If (Not IsDBNull(.Rows(ll_Index).Item("QueryString"))) Then
                                lsQueryString = Trim(.Rows(ll_Index).Item("QueryString")) & ""
                                lsQueryString = lsQueryString.Replace("''", "'")
                            Else
                                lsQueryString = ""
                            End If
                        Else
                            lsQueryString = ""
                        End If

                        ' The custom query is wrapped in parentheses and joined according to
                        ' QSAnd. With filter "F" and query "Q", True gives "F AND (Q)" and False
                        ' gives "F OR (Q)"; with no filter the result is just "(Q)".
                        If lsQueryString <> "" Then
                            If Len(Trim(lsWorkString)) > 0 Then
                                Select Case .Rows(ll_Index).Item("QSAnd")
                                    Case True
                                        lsWorkString = lsWorkString & " AND (" & lsQueryString & ")"
                                    Case False
                                        lsWorkString = lsWorkString & " OR (" & lsQueryString & ")"
                                End Select
                            Else
                                lsWorkString = "(" & lsQueryString & ")"
                            End If
                        End If

                        ' Connection details are copied from the row for the report engine. Null
                        ' fields become "" rather than DBNull.
                        If (Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBSQLUserID"))) Then
                            lsParaInfo(0) = l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBSQLUserID") & ""
                        Else
                            lsParaInfo(0) = ""
                        End If

                        If (Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBSQLServerName"))) Then
                            lsParaInfo(1) = l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBSQLServerName") & ""
                        Else
                            lsParaInfo(1) = ""
                        End If

                        If (Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("UsesWinAuth"))) Then
                            lsParaInfo(2) = l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("UsesWinAuth") & ""
                        Else
                            lsParaInfo(2) = ""
                        End If

                        If (Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBName"))) Then
                            lsParaInfo(3) = l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBName") & ""
                        Else
                            lsParaInfo(3) = ""
                        End If

                        ' The engine tag depends only on whether a server name is present, not on
                        ' IsBQDB. Example: a row with IsBQDB 3 but no server name is tagged "JET".
                        If IsDBNull(lsParaInfo(1)) Or lsParaInfo(1) = "" Then
                            lsParaInfo(4) = "JET"
                        Else
                            lsParaInfo(4) = "SQL"
                        End If

                        'Pass the decrypted DB Password
                        If (Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBPwd"))) Then
                            ' Slot 5 is decrypted on its own from the row, apart from
                            ' lsDBPassword; a null DBPwd gives "".
                            lsParaInfo(5) = DoDecrypt(l_dtSet_Report.Tables("Tab_Report").Rows(ll_Index).Item("DBPwd") & "")
                        Else
                            lsParaInfo(5) = ""
                        End If
                    End If  ' passed the name check
                Next
            End With


            ' The printer gets a copy of ds_Filters, not the original. Each of _SelectItem1 to
            ' _SelectItem4 that exists is replaced in the copy by a table holding only rows whose
            ' Sel is not 0. Example: five rows with Sel 0, -1, 0, 1, 0 leave two. Remove then Add
            ' keeps the same table name, and ds_Filters itself is untouched.
            If ds_Filters IsNot Nothing Then
                dsReportsWithOnlyFilterSelections = ds_Filters.Copy
                If ds_Filters.Tables("_SelectItem1") IsNot Nothing Then
                    Dim dv1 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem1").DefaultView
                    dv1.RowFilter = "Sel <> 0"
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem1")
                    dsReportsWithOnlyFilterSelections.Tables.Add(dv1.ToTable("_SelectItem1"))
                End If
                If ds_Filters.Tables("_SelectItem2") IsNot Nothing Then
                    Dim dv2 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem2").DefaultView
                    dv2.RowFilter = "Sel <> 0"
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem2")
                    dsReportsWithOnlyFilterSelections.Tables.Add(dv2.ToTable("_SelectItem2"))
                End If

                If ds_Filters.Tables("_SelectItem3") IsNot Nothing Then
                    Dim dv3 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem3").DefaultView
                    dv3.RowFilter = "Sel <> 0"
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem3")
                    dsReportsWithOnlyFilterSelections.Tables.Add(dv3.ToTable("_SelectItem3"))
                End If

                If ds_Filters.Tables("_SelectItem4") IsNot Nothing Then
                    Dim dv4 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem4").DefaultView
                    dv4.RowFilter = "Sel <> 0"
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem4")
                    dsReportsWithOnlyFilterSelections.Tables.Add(dv4.ToTable("_SelectItem4"))
                End If

            End If

            ' _SelectItem10 is trimmed the same way. When it exists, _SelectItem5 is dropped from
            ' the copy, so the printer sees only the trimmed _SelectItem10 selections for this
            ' pair.
            If ds_Filters.Tables("_SelectItem10") IsNot Nothing Then
                Dim dv1 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem10").DefaultView
                dv1.RowFilter = "Sel <> 0"
                dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem10")
                dsReportsWithOnlyFilterSelections.Tables.Add(dv1.ToTable("_SelectItem10"))
                'We should remove _SelectItem5 because it might have different selection from the Archived batch
                If ds_Filters.Tables("_SelectItem5") IsNot Nothing Then
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem5")
                End If
            End If

            ' Same handling for _SelectItem11, which drops _SelectItem6 from the copy.
            If ds_Filters.Tables("_SelectItem11") IsNot Nothing Then
                Dim dv1 As DataView = dsReportsWithOnlyFilterSelections.Tables("_SelectItem11").DefaultView
                dv1.RowFilter = "Sel <> 0"
                dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem11")
                dsReportsWithOnlyFilterSelections.Tables.Add(dv1.ToTable("_SelectItem11"))
                'We should remove _SelectItem6 because it might have different selection from the Archived batch
                If ds_Filters.Tables("_SelectItem6") IsNot Nothing Then
                    dsReportsWithOnlyFilterSelections.Tables.Remove("_SelectItem6")
                End If
            End If

StartPrint:
            ' ReDim (0) makes one-element arrays holding Nothing, so no parameter names or labels
            ' are supplied from this method.
            ReDim lsParName(0)
            ReDim lsParLabels(0)
            ' The filter text is saved here so the "PRPV" preview receives the same text that was
            ' handed to the print call.
            origFilterString = lsWorkString

            Cursor.Current = Cursors.WaitCursor

            '--------------------------- PRINT REPORT -------------------
            Select Case ls_PRorPV
                Case "PR"
                    ' The print call runs only when the VB Err object does not hold number 48. In
                    ' "PRPV" mode the preview below still runs either way.
                    If Err.Number <> 48 Then
                        ' Arguments are the six lsParaInfo slots, the mode, the report path, the
                        ' filter, 0, the two parameter arrays, lb_Licensed, lbDBisSQL, the trimmed
                        ' filter copy, True, lsQueryID and the printer. Previews pass "" as the
                        ' printer.
                        gp_PrintReportNET(lsParaInfo(0), lsParaInfo(1), lsParaInfo(2), lsParaInfo(3), lsParaInfo(4), lsParaInfo(5), "PR", lsReportNameWithExtension, lsWorkString, 0, lsParName, lsParLabels, "", lb_Licensed, "", False, lbDBisSQL, dsReportsWithOnlyFilterSelections, "", True, lsQueryID, pPrinterName)
                    End If
                Case "PV"
                    gp_PrintReportNET(lsParaInfo(0), lsParaInfo(1), lsParaInfo(2), lsParaInfo(3), lsParaInfo(4), lsParaInfo(5), "PV", lsReportNameWithExtension, lsWorkString, 0, lsParName, lsParLabels, "", lb_Licensed, "", False, lbDBisSQL, dsReportsWithOnlyFilterSelections, "", True, lsQueryID, "")
                Case "PRPV"
                    If Err.Number <> 48 Then
                        gp_PrintReportNET(lsParaInfo(0), lsParaInfo(1), lsParaInfo(2), lsParaInfo(3), lsParaInfo(4), lsParaInfo(5), "PR", lsReportNameWithExtension, lsWorkString, 0, lsParName, lsParLabels, "", lb_Licensed, "", False, lbDBisSQL, dsReportsWithOnlyFilterSelections, "", True, lsQueryID, pPrinterName)
                        lsWorkString = origFilterString
                    End If
                    gp_PrintReportNET(lsParaInfo(0), lsParaInfo(1), lsParaInfo(2), lsParaInfo(3), lsParaInfo(4), lsParaInfo(5), "PV", lsReportNameWithExtension, lsWorkString, 0, lsParName, lsParLabels, "", lb_Licensed, "", False, lbDBisSQL, dsReportsWithOnlyFilterSelections, "", True, lsQueryID, "")
            End Select

        Catch ex As Exception
            ' Any exception from lookup, filtering or printing ends the run here and goes to
            ' gp_ExceptionHandler; the Finally block below then restores the default cursor.
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
