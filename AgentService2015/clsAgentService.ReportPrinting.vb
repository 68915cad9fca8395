' Prints or previews one scheduled report from a timer. It looks up the report's rows in the
' Report table by group id and report name, builds a connection string for each row's database (a
' Jet file, or SQL Server with Windows or SQL login), and loads labels and company data for that
' database. It then joins the filter fragments from up to eight filter containers, plus an
' optional stored query, into one selection string. The shared ds_Filters tables are copied and
' cut down to their selected rows, and everything goes to gp_PrintReportNET. Module-level state
' carries data between the helpers: the report adapter and l_dtSet_Report, ds_Filters,
' ls_ConnectStringForReports and the cached lsTempConnectionString. Errors are written to the
' event log and never raised to the caller.
Partial Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

#Region "Timer related Report functions"
    '************************************************************************************************
    'Routine:   gp_PrintFromTimer
    'Description:   Used by the timer to create reports
    '************************************************************************************************
    Public Sub gp_PrintFromTimer(ByVal li_QueryID As String, ByVal ls_PRorPV As String, ByVal repName As String, ByVal pPrinterName As String)
        ' li_QueryID is matched to GroupID and repName to QueryReportName. ls_PRorPV must be "PR"
        ' (print) or "PV" (preview); any other value builds the filters and then prints nothing.
        ' pPrinterName is used only on the PR path.
        Dim ls_ReportPath As String
        Dim ls_ReportName As String
        Dim lrow_ReportPath As DataTable
        Dim li_Cnt As Integer
        Dim ls_Value() As String
        Dim lb_IsBQDB As Boolean
        Dim ls_Where As String
        Dim ls_Where2 As String
        Dim ls_MsgBoxStr As String
        Dim lb_ShowSelectionFormulas As Boolean
        Dim li_ShowSelectionFormulas As Short
        Dim lsSQL As String
        Dim ls_Temp As String
        Dim ls_DBPassword As String
        Dim ls_DBDir As String
        Dim l_dvTmp1 As DataView
        Dim l_dvTmp2 As DataView
        Dim l_dvTmp3 As DataView
        Dim l_dvTmp4 As DataView
        Dim l_dvTmp10 As DataView
        Dim l_dvTmp11 As DataView
        Dim ds_FiltersF As DataSet
        Try
            ' ls_Value gets six slots (0 to 5): SQL user id, server name, Windows-auth flag,
            ' database name, "JET" or "SQL", and the decrypted password. They are passed by
            ' position as the first six arguments of gp_PrintReportNET.
            ReDim ls_Value(5)
            lb_IsBQDB = False

            If Not (mdlRepDeclarations.ds_Filters Is Nothing) Then
                ' The filter tables of the previous scheduled run are dropped first. The container
                ' helpers below refill ds_Filters, and the copy near the end reads it.
                mdlRepDeclarations.ds_Filters.Tables.Clear()
            End If
            ls_Where = ""
            ls_Where2 = ""
            lb_ShowSelectionFormulas = False
            Dim ssql11111 As String
            ' OleDb binds "?" placeholders by position, not by name. GroupID must therefore be
            ' added before QueryReportName; the "@" names are only labels.
            ssql11111 = "SELECT * FROM Report WHERE GroupID=? AND QueryReportName=?"
            mdlGenDeclarations.dAdapter_Report = New OleDb.OleDbDataAdapter(ssql11111, mdlGenDeclarations.conAG)
            mdlGenDeclarations.dAdapter_Report.SelectCommand.Parameters.AddWithValue("@GroupID", li_QueryID)
            mdlGenDeclarations.dAdapter_Report.SelectCommand.Parameters.AddWithValue("@QueryReportName", repName)
            If Not mdlGenDeclarations.l_dtSet_Report Is Nothing Then
                ' Fill appends to an existing Tab_Report table, so the rows of an earlier call are
                ' cleared first and are not processed again.
                mdlGenDeclarations.l_dtSet_Report.Clear()
            End If
            mdlGenDeclarations.dAdapter_Report.Fill(mdlGenDeclarations.l_dtSet_Report, "Tab_Report")


            ' Each matching row is processed in turn. ls_Where keeps growing across rows, while
            ' ls_MsgBoxStr, ls_ReportPath, ls_Value and the connection string are overwritten, so
            ' the last row processed decides them.
            lrow_ReportPath = mdlGenDeclarations.l_dtSet_Report.Tables("Tab_Report")
            'If there is no entry in the Report.mdb to specify the location, use the
            'default BD Reports directory
            For li_Cnt = 0 To lrow_ReportPath.Rows.Count - 1
                ' A row with an empty name jumps straight to PrintReport. That skips the later
                ' rows and the filter copy, so ds_FiltersF stays Nothing and ls_Where holds only
                ' what earlier rows built.
                ls_ReportName = Trim(lrow_ReportPath.Rows(li_Cnt).Item("QueryReportName")) & ""
                If ls_ReportName = "" Then
                    GoTo PrintReport
                End If
                ' The report file path is the folder column joined directly to the name, with no
                ' separator added. For example, "C:\Reports\" & "Aging.rpt" gives
                ' "C:\Reports\Aging.rpt". This path goes to the group filter helpers and to the
                ' printer.
                ls_MsgBoxStr = lrow_ReportPath.Rows(li_Cnt).Item("QueryReportpath") & ls_ReportName
                ' Despite its name, ls_ReportPath holds the QueryID column. It is passed as the
                ' next-to-last argument of gp_PrintReportNET.
                ls_ReportPath = lrow_ReportPath.Rows(li_Cnt).Item("QueryID") & ""

                ' The IsBQDB code drives the rest of the loop. Codes 0 and 1 are Jet files and
                ' codes 2 and 3 are SQL Server, as the connection-string switch below shows. Codes
                ' 1 and 2 set lb_IsBQDB, which decides whether company data is loaded from the
                ' report's own database.
                Select Case lrow_ReportPath.Rows(li_Cnt).Item("IsBQDB")
                    Case 0
                        ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("DBPwd") & ""
                        If ls_Temp <> "" Then
                            ls_DBPassword = mdlGenDeclarations.DoDecrypt(ls_Temp)
                        Else
                            ls_DBPassword = ""
                        End If
                        lb_IsBQDB = False
                    Case 1
                        ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("DBPwd") & ""
                        If ls_Temp <> "" Then
                            ls_DBPassword = mdlGenDeclarations.DoDecrypt(ls_Temp)
                        Else
                            ls_DBPassword = ""
                        End If
                        lb_IsBQDB = True
                    Case 2
                        lb_IsBQDB = True
                    Case 3
                        ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("DBPwd") & ""
                        If ls_Temp <> "" Then
                            ls_DBPassword = mdlGenDeclarations.DoDecrypt(ls_Temp)
                        Else
                            ls_DBPassword = ""
                        End If
                        lb_IsBQDB = False
                End Select

                ' The password is decrypted again here for every code, including 2, so
                ' ls_DBPassword always ends up from DBPwd, or empty when DBPwd is empty or null.
                ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("DBPwd") & ""
                If ls_Temp <> "" Then
                    ls_DBPassword = mdlGenDeclarations.DoDecrypt(ls_Temp)
                Else
                    ls_DBPassword = ""
                End If


                ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("DBName") & ""
                ' A blank DBName falls back to the service's global database directory and
                ' connection string, whatever the IsBQDB code.
                If ls_Temp = "" Then
                    ls_DBDir = mdlGenDeclarations.gs_DBDir
                    mdlRepDeclarations.ls_ConnectStringForReports = mdlGenDeclarations.gs_ConnectString

                Else
                    Select Case lrow_ReportPath.Rows(li_Cnt).Item("IsBQDB")
                        Case 0, 1
                            ' For Jet, DBName is the file path. For example, DBName
                            ' "D:\Data\Co.mdb" gives "Provider=Microsoft.Jet.OLEDB.4.0;Data
                            ' Source=D:\Data\Co.mdb;Jet OLEDB:Database Password=" followed by the
                            ' decrypted password.
                            mdlRepDeclarations.ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & "" & _
                            ";Jet OLEDB:Database Password=" & ls_DBPassword
                        Case 2, 3
                            ls_Temp = lrow_ReportPath.Rows(li_Cnt).Item("UsesWinAuth") & ""
                            ' Any UsesWinAuth text other than empty or "0" (for example "-1" or
                            ' "True") selects integrated security. Otherwise a SQL login is built
                            ' from DBSQLUserID and the decrypted password.
                            If Not ls_Temp = "" And Not ls_Temp = "0" Then
                                mdlRepDeclarations.ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & lrow_ReportPath.Rows(li_Cnt).Item("DBSQLServerName") & ";Initial Catalog=" & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & ";Integrated Security = SSPI;"
                            Else
                                mdlRepDeclarations.ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & lrow_ReportPath.Rows(li_Cnt).Item("DBSQLServerName") & "" & _
                                    ";Initial Catalog=" & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & "" & ";User ID=" & lrow_ReportPath.Rows(li_Cnt).Item("DBSQLUserID") & "" & _
                                    ";Password=" & ls_DBPassword
                            End If
                    End Select
                End If

                ' Only Jet codes 0 and 1 are checked for a missing file. A missing file is logged
                ' and ends the whole call, so nothing is printed and no later rows are read.
                If (Not IO.File.Exists(lrow_ReportPath.Rows(li_Cnt).Item("DBName")) And (lrow_ReportPath.Rows(li_Cnt).Item("IsBQDB") = 0 Or lrow_ReportPath.Rows(li_Cnt).Item("IsBQDB") = 1)) Then
                    mdlGenDeclarations.WriteToEventLog("Agent can not find the database: (" & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & ")" & ControlChars.NewLine & " selected for the report: (" & ls_ReportName & ").", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                    Exit Sub
                End If
                If lb_IsBQDB Then
                    ' For flagged sources, custom labels are loaded through the report's own
                    ' connection string. lb_RptErr is read right after that load, and when it is
                    ' set the run is logged and abandoned.
                    mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "REPORTS", True, mdlRepDeclarations.ls_ConnectStringForReports)
                    If lb_RptErr = True Then
                        mdlGenDeclarations.WriteToEventLog("Agent was unable to connect to the database selected for the Report: (" & ls_ReportName & ")", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                        Exit Sub
                    End If

                    ' lsTempConnectionString remembers the database whose company data was loaded
                    ' last. Two runs in a row against the same catalog therefore open a connection
                    ' only once.
                    If ls_ConnectStringForReports <> lsTempConnectionString Then
                        Dim ConnectXyz As New OleDb.OleDbConnection
                        Try
                            ConnectXyz.ConnectionString = mdlRepDeclarations.ls_ConnectStringForReports
                            ' The cache is updated before Open and is cleared again in the Catch
                            ' below if anything here throws.
                            lsTempConnectionString = mdlRepDeclarations.ls_ConnectStringForReports
                            If ConnectXyz.State <> ConnectionState.Open Then
                                ConnectXyz.Open()
                            End If
                            ' Company info is read before the activity defaults. Both helpers get
                            ' the already open connection.
                            mdlGenDeclarations.gp_GetCompanyInfo(ConnectXyz)
                            ConnectXyz.ConnectionString = mdlRepDeclarations.ls_ConnectStringForReports

                            gp_GetActivityDefaults(ConnectXyz)

                        Catch ex As Exception
                            ' Any error here is logged and the cached string is cleared so the next
                            ' run loads the database again. The report still goes on to build
                            ' filters and print.
                            mdlRepDeclarations.lsTempConnectionString = ""
                            ' A missing server is logged as information and any other failure as
                            ' an error. Both cases continue on to filter building and printing.
                            If (ex.Message.Contains("Server does not exist")) Then
                                mdlGenDeclarations.WriteToEventLog("The scheduled report [" + ls_ReportName + "] is not able to connect to the [ " & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & " ] database.", "Agent Service 2015", EventLogEntryType.Information, "BillQuick")
                            Else
                                mdlGenDeclarations.WriteToEventLog("The scheduled report [" + ls_ReportName + "] could not load data from the [ " & lrow_ReportPath.Rows(li_Cnt).Item("DBName") & " ] database: " & ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
                            End If
                        Finally
                            ' The connection is disposed whether or not loading worked, so it
                            ' never stays open across timer ticks.
                            ConnectXyz.Dispose()
                            ConnectXyz = Nothing
                        End Try
                    End If
                Else
                    ' Unflagged sources (codes 0 and 3) load labels through the cached connection
                    ' string of the last flagged load, not through this report's string.
                    mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "REPORTS", False, mdlRepDeclarations.lsTempConnectionString)
                End If

                ' Containers 1 and 2 always take the plain filter path with the loaded report
                ' dataset and their container number. Access Yes/No columns store -1, and VB
                ' treats True as -1 in this comparison, so the "= True" and "= -1" tests read the
                ' same flag.
                If lrow_ReportPath.Rows(li_Cnt).Item("Q1On") = True Then
                    ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 1, li_ShowSelectionFormulas)
                    If ls_Where2 <> "" Then
                        ' Fragments are joined with a single space and no connector, so any AND or
                        ' OR between conditions must already be in the helper's output. The same
                        ' joining pattern repeats for every container below.
                        If ls_Where <> "" Then
                            ls_Where = ls_Where & " " & ls_Where2
                        Else
                            ls_Where = ls_Where2
                        End If
                        ' li_ShowSelectionFormulas is a Short, so True stores -1, and every later
                        ' helper call receives that value. The printer call uses
                        ' lb_ShowSelectionFormulas instead, which this method never changes from
                        ' False.
                        li_ShowSelectionFormulas = True
                    End If
                End If
                If lrow_ReportPath.Rows(li_Cnt).Item("Q2On") = -1 Then
                    ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 2, li_ShowSelectionFormulas)
                    If ls_Where2 <> "" Then
                        If ls_Where <> "" Then
                            ls_Where = ls_Where & " " & ls_Where2
                        Else
                            ls_Where = ls_Where2
                        End If
                        li_ShowSelectionFormulas = True
                    End If
                End If
                '''''''''Q3
                Dim ls_IsBQDS As String
                Dim cs_TempQReport As String
                Dim l_aryTempReport() As String
                Dim sFieldName As String
                ' The numeric code becomes "JET" or "SQL" for fp_SetDiscreteFiltersTimer. A code
                ' outside 0 to 3 keeps its digit text.
                ls_IsBQDS = lrow_ReportPath.Rows(li_Cnt).Item("IsBQDB") & ""
                Select Case ls_IsBQDS
                    'Jet
                    Case "0", "1"
                        ls_IsBQDS = "JET"
                        'Sql DB
                    Case "2", "3"
                        ls_IsBQDS = "SQL"
                End Select

                ' Containers 3 to 6 each run in range mode or discrete mode, chosen by the
                ' BRINOMEX_RANGE marker in their From text. Container 3 pairs with table
                ' _SelectItem1, 4 with _SelectItem2, 5 with _SelectItem3 and 6 with _SelectItem4.
                If (lrow_ReportPath.Rows(li_Cnt).Item("Q3On") = -1) Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q3From") & ""
                    ' The BRINOMEX_RANGE marker selects the range path, which discards the
                    ' discrete table for this container before building its fragment.
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        ' In range mode the container's discrete table is disposed before its
                        ' range fragment is built.
                        If (Not ds_Filters.Tables("_SelectItem1") Is Nothing) Then
                            ds_Filters.Tables("_SelectItem1").Dispose()
                        End If
                        ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 3, li_ShowSelectionFormulas)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        ' In discrete mode the From text is split on "^". For example, "a^b" gives
                        ' two pieces and takes the parameter path, while "abc" gives one piece and
                        ' no fragment.
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        ' CR will parse long ^...|...^ as NEXT columns rather then filters.
                        If (l_aryTempReport.Length > 1) Then
                            '' Container 3 fill in filter table for BDIT filters 3 to 8
                            ls_Where2 = gf_CheckFilterStringTimerParam(l_dtSet_Report, 3, li_ShowSelectionFormulas)
                        Else
                            ls_Where2 = ""
                        End If
                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q3Field"), "") & ""
                        ' The discrete table is filled under the field's display name even when no
                        ' fragment was produced. In that case fp_ResetDataTable runs right after
                        ' the fill.
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem1", sFieldName, "3", ls_IsBQDS)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        Else
                            Call fp_ResetDataTable("3")
                        End If
                    End If
                End If
                ' Container 4 repeats the container 3 logic with table _SelectItem2 and helper
                ' number 4.
                If lrow_ReportPath.Rows(li_Cnt).Item("Q4On") = -1 Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q4From") & ""
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        If (Not mdlRepDeclarations.ds_Filters.Tables("_SelectItem2") Is Nothing) Then
                            mdlRepDeclarations.ds_Filters.Tables("_SelectItem2").Dispose()
                        End If
                        ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 4, li_ShowSelectionFormulas)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        ' CR will parse long ^...|...^ as NEXT columns rather then filters.
                        If (l_aryTempReport.Length > 1) Then
                            ls_Where2 = gf_CheckFilterStringTimerParam(l_dtSet_Report, 4, li_ShowSelectionFormulas)
                        Else
                            ls_Where2 = ""
                        End If
                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q4Field"), "") & ""
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem2", sFieldName, "4", ls_IsBQDS)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        Else
                            Call fp_ResetDataTable("4")
                        End If
                    End If
                End If
                ' Container 5 repeats the same logic with table _SelectItem3 and helper number 5.
                If lrow_ReportPath.Rows(li_Cnt).Item("Q5On") = -1 Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q5From") & ""
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        If (Not mdlRepDeclarations.ds_Filters.Tables("_SelectItem3") Is Nothing) Then
                            mdlRepDeclarations.ds_Filters.Tables("_SelectItem3").Dispose()
                        End If
                        ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 5, li_ShowSelectionFormulas)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        ' CR will parse long ^...|...^ as NEXT columns rather then filters.
                        If (l_aryTempReport.Length > 1) Then
                            ls_Where2 = gf_CheckFilterStringTimerParam(l_dtSet_Report, 5, li_ShowSelectionFormulas)
                        Else
                            ls_Where2 = ""
                        End If
                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q5Field"), "") & ""
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem3", sFieldName, "5", ls_IsBQDS)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        Else
                            Call fp_ResetDataTable("5")
                        End If
                    End If
                End If
                ' Container 6 repeats the same logic with table _SelectItem4 and helper number 6.
                If lrow_ReportPath.Rows(li_Cnt).Item("Q6On") = -1 Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q6From") & ""
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        If Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                            ds_Filters.Tables("_SelectItem4").Dispose()
                        End If
                        ls_Where2 = gf_CheckFilterStringTimer(mdlGenDeclarations.l_dtSet_Report, 6, li_ShowSelectionFormulas)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        ' CR will parse long ^...|...^ as NEXT columns rather then filters.
                        If (l_aryTempReport.Length > 1) Then
                            ls_Where2 = gf_CheckFilterStringTimerParam(l_dtSet_Report, 6, li_ShowSelectionFormulas)
                        Else
                            ls_Where2 = ""
                        End If
                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q6Field"), "") & ""
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem4", sFieldName, "6", ls_IsBQDS)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        Else
                            Call fp_ResetDataTable("6")
                        End If
                    End If
                End If

                ' Containers 7 and 8 test for DBNull first. AndAlso stops a null flag from
                ' reaching the -1 comparison. These containers build group tables and take their
                ' fragment from ff_CheckFilterStringTimer_GROUP, which also receives the report
                ' file path.
                If Not IsDBNull(lrow_ReportPath.Rows(li_Cnt).Item("Q7On")) AndAlso lrow_ReportPath.Rows(li_Cnt).Item("Q7On") = -1 Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q7From") & ""
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        Call fp_MakeGroupDiscreteDataTableTimer(lrow_ReportPath.Rows(li_Cnt), "Range", 7)

                        ls_Where2 = ff_CheckFilterStringTimer_GROUP(lrow_ReportPath.Rows(li_Cnt), 7, li_ShowSelectionFormulas, "Range", ls_MsgBoxStr)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        ' CR will parse long ^...|...^ as NEXT columns rather then filters.

                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q7Field"), "") & ""
                        ' In discrete mode the selection table (_SelectItem5 here, _SelectItem6
                        ' for container 8) is filled before the group table is made and the
                        ' fragment is read. Unlike containers 3 to 6, there is no piece-count
                        ' check.
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem5", sFieldName, "7", ls_IsBQDS)
                        Call fp_MakeGroupDiscreteDataTableTimer(lrow_ReportPath.Rows(li_Cnt), "Discrete", 7)
                        ls_Where2 = ff_CheckFilterStringTimer_GROUP(lrow_ReportPath.Rows(li_Cnt), 7, li_ShowSelectionFormulas, "Discrete", ls_MsgBoxStr)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    End If
                Else
                    ' A disabled container 7 or 8 has its table reset. Disabled containers 3 to 6
                    ' are left as they are.
                    Call fp_ResetDataTable("7")
                End If
                ' Container 8 follows container 7 exactly, with index 8 and table _SelectItem6.
                If Not IsDBNull(lrow_ReportPath.Rows(li_Cnt).Item("Q8On")) AndAlso lrow_ReportPath.Rows(li_Cnt).Item("Q8On") = -1 Then
                    cs_TempQReport = lrow_ReportPath.Rows(li_Cnt).Item("Q8From") & ""
                    If (cs_TempQReport.ToUpper.Contains("BRINOMEX_RANGE")) Then
                        Call fp_MakeGroupDiscreteDataTableTimer(lrow_ReportPath.Rows(li_Cnt), "Range", 8)
                        ls_Where2 = ff_CheckFilterStringTimer_GROUP(lrow_ReportPath.Rows(li_Cnt), 8, li_ShowSelectionFormulas, "Range", ls_MsgBoxStr)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    Else
                        l_aryTempReport = cs_TempQReport.Split(New [Char]() {"^"c})
                        sFieldName = gf_GetReportFieldEasyName(lrow_ReportPath.Rows(li_Cnt).Item("Q8Field"), "") & ""
                        Call fp_SetDiscreteFiltersTimer(l_aryTempReport, cs_TempQReport, "_SelectItem6", sFieldName, "8", ls_IsBQDS)
                        Call fp_MakeGroupDiscreteDataTableTimer(lrow_ReportPath.Rows(li_Cnt), "Discrete", 8)
                        ls_Where2 = ff_CheckFilterStringTimer_GROUP(lrow_ReportPath.Rows(li_Cnt), 8, li_ShowSelectionFormulas, "Discrete", ls_MsgBoxStr)
                        If ls_Where2 <> "" Then
                            If ls_Where <> "" Then
                                ls_Where = ls_Where & " " & ls_Where2
                            Else
                                ls_Where = ls_Where2
                            End If
                            li_ShowSelectionFormulas = True
                        End If
                    End If
                Else
                    Call fp_ResetDataTable("8")
                End If

                'report design(queryappend) issue
                If lrow_ReportPath.Rows(li_Cnt).Item("QueryAppend") = vbTrue Then
                    If Not IsDBNull(lrow_ReportPath.Rows(li_Cnt).Item("QueryString")) Then
                        lsSQL = Trim(lrow_ReportPath.Rows(li_Cnt).Item("QueryString")) & ""
                        lsSQL = lsSQL.Replace("''", "'")
                    Else
                        lsSQL = ""
                    End If
                Else
                    lsSQL = ""
                End If

                ' QSAnd picks how the stored query joins the filters. For example, "{A}=1" plus
                ' query "B=2" with QSAnd False gives "{A}=1 OR (B=2)". With no filters the query
                ' alone becomes "(B=2)".
                If lsSQL <> "" Then
                    If Len(Trim(ls_Where)) > 0 Then
                        Select Case lrow_ReportPath.Rows(li_Cnt).Item("QSAnd")
                            Case True
                                ls_Where = ls_Where & " AND (" & lsSQL & ")"
                            Case False
                                ls_Where = ls_Where & " OR (" & lsSQL & ")"
                        End Select
                    Else
                        ls_Where = "(" & lsSQL & ")"
                    End If
                End If

                ' The connection values are read from the current row on every pass, so after the
                ' loop they belong to the last row processed.
                If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBSQLUserID")) Then
                    ls_Value(0) = l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBSQLUserID")
                Else
                    ls_Value(0) = ""
                End If
                If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBSQLServerName")) Then
                    ls_Value(1) = l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBSQLServerName")
                Else
                    ls_Value(1) = ""
                End If
                If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("UsesWinAuth")) Then
                    ls_Value(2) = l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("UsesWinAuth")
                Else
                    ls_Value(2) = ""
                End If
                If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBName")) Then
                    ls_Value(3) = l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBName")
                Else
                    ls_Value(3) = ""
                End If
                ' The JET or SQL kind comes from the server name, not from IsBQDB. A row with a
                ' blank server name is sent as JET whatever its code.
                If IsDBNull(ls_Value(1)) Or ls_Value(1) = "" Then
                    ls_Value(4) = "JET"
                Else
                    ls_Value(4) = "SQL"
                End If
                If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBPwd")) Then
                    ' The raw DBPwd column is decrypted straight into slot 5. Unlike the earlier
                    ' decryption, there is no check for an empty string here.
                    ls_Value(5) = mdlGenDeclarations.DoDecrypt(l_dtSet_Report.Tables("Tab_Report").Rows(li_Cnt).Item("DBPwd"))
                Else
                    ls_Value(5) = ""
                End If

            Next
            lrow_ReportPath = Nothing

            If Not (mdlRepDeclarations.ds_Filters Is Nothing) Then
                ' Trimming works on a copy so that ds_Filters keeps every row. Each of
                ' _SelectItem1 to _SelectItem4 is replaced by a table holding only rows whose Sel
                ' is not 0. Remove must come before Add because table names in a DataSet must be
                ' unique.
                ds_FiltersF = mdlRepDeclarations.ds_Filters.Copy()


                If Not (mdlRepDeclarations.ds_Filters.Tables("_SelectItem1") Is Nothing) Then
                    l_dvTmp1 = ds_FiltersF.Tables("_SelectItem1").DefaultView
                    l_dvTmp1.RowFilter = "Sel <> 0"
                    ds_FiltersF.Tables.Remove("_SelectItem1")
                    ds_FiltersF.Tables.Add(l_dvTmp1.ToTable("_SelectItem1"))
                End If

                If Not (mdlRepDeclarations.ds_Filters.Tables("_SelectItem2") Is Nothing) Then
                    l_dvTmp2 = ds_FiltersF.Tables("_SelectItem2").DefaultView
                    l_dvTmp2.RowFilter = "Sel <> 0"
                    ds_FiltersF.Tables.Remove("_SelectItem2")
                    ds_FiltersF.Tables.Add(l_dvTmp2.ToTable("_SelectItem2"))
                End If

                If Not (mdlRepDeclarations.ds_Filters.Tables("_SelectItem3") Is Nothing) Then
                    l_dvTmp3 = ds_FiltersF.Tables("_SelectItem3").DefaultView
                    l_dvTmp3.RowFilter = "Sel <> 0"
                    ds_FiltersF.Tables.Remove("_SelectItem3")
                    ds_FiltersF.Tables.Add(l_dvTmp3.ToTable("_SelectItem3"))
                End If

                If Not (mdlRepDeclarations.ds_Filters.Tables("_SelectItem4") Is Nothing) Then
                    l_dvTmp4 = ds_FiltersF.Tables("_SelectItem4").DefaultView
                    l_dvTmp4.RowFilter = "Sel <> 0"
                    ds_FiltersF.Tables.Remove("_SelectItem4")
                    ds_FiltersF.Tables.Add(l_dvTmp4.ToTable("_SelectItem4"))
                End If
            End If

            ' When _SelectItem10 exists, its selected rows replace it in the copy and _SelectItem5
            ' is dropped, so the printer gets only one of the pair. This block and the next sit
            ' outside the Nothing check of ds_Filters above.
            If Not (mdlRepDeclarations.ds_Filters.Tables("_SelectItem10") Is Nothing) Then
                l_dvTmp10 = ds_FiltersF.Tables("_SelectItem10").DefaultView
                l_dvTmp10.RowFilter = "Sel <> 0"
                ds_FiltersF.Tables.Remove("_SelectItem10")
                ds_FiltersF.Tables.Add(l_dvTmp10.ToTable("_SelectItem10"))
                If Not (ds_Filters.Tables("_SelectItem5") Is Nothing) Then
                    ds_FiltersF.Tables.Remove("_SelectItem5")
                End If
            End If

            ' _SelectItem11 is handled the same way and, when present, drops _SelectItem6 from the
            ' copy.
            If Not (ds_Filters.Tables("_SelectItem11") Is Nothing) Then
                l_dvTmp11 = ds_FiltersF.Tables("_SelectItem11").DefaultView
                l_dvTmp11.RowFilter = "Sel <> 0"
                ds_FiltersF.Tables.Remove("_SelectItem11")
                ds_FiltersF.Tables.Add(l_dvTmp11.ToTable("_SelectItem11"))
                If Not (ds_Filters.Tables("_SelectItem6") Is Nothing) Then
                    ds_FiltersF.Tables.Remove("_SelectItem6")
                End If
            End If

' Reached after the loop finishes normally, and also directly from the empty-name jump inside the
' loop.
PrintReport:
            ' Single-element arrays are passed, with a count of 0 in the call, so no multi-company
            ' data is sent.
            Dim ls_MultiCompany(0) As String
            Dim ls_MultiCompanyOps(0) As String

            Select Case ls_PRorPV
                Case "PR"
                    ' Printing is refused when the service account name contains "NT AUTHORITY",
                    ' as built-in accounts do. The refusal is only logged; preview is not
                    ' affected.
                    If gs_ServiceAcc.Contains("NT AUTHORITY") Then
                        ' Report not printed. Log it and move on.
                        mdlGenDeclarations.WriteToEventLog("gp_PrintFromTimer - Report cannot be printed. To print the reports, service needs to run under an administrative account.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
                    Else
                        Select Case pPrinterName
                            ' This printer name is logged as unsupported and nothing is printed.
                            Case "Microsoft XPS Document Writer"
                                ' Report not printed. Log it and move on.
                                mdlGenDeclarations.WriteToEventLog("gp_PrintFromTimer - Report cannot be printed. " + pPrinterName + " is not supported.", "Agent Service 2015", EventLogEntryType.Error, "BillQuick")
                            Case Else
                                ' The print call runs only when the legacy Err object does not
                                ' hold 48.
                                If (Err.Number <> 48) Then
                                    ' Arguments go by position: the six connection values, the
                                    ' mode, the report file path, the selection string, the
                                    ' multi-company arrays, the flags, the trimmed filter copy,
                                    ' the QueryID value and the printer name.
                                    mdlRepDeclarations.gp_PrintReportNET(ls_Value(0), ls_Value(1), ls_Value(2), ls_Value(3), ls_Value(4), ls_Value(5), "PR", ls_MsgBoxStr, ls_Where, 0, ls_MultiCompany, ls_MultiCompanyOps, "", lb_ShowSelectionFormulas, "", False, lb_IsBQDB, ds_FiltersF, "", True, ls_ReportPath, pPrinterName)
                                End If
                        End Select
                    End If
                Case "PV"
                    ' Preview skips the account and printer checks and passes an empty printer
                    ' name.
                    mdlRepDeclarations.gp_PrintReportNET(ls_Value(0), ls_Value(1), ls_Value(2), ls_Value(3), ls_Value(4), ls_Value(5), "PV", ls_MsgBoxStr, ls_Where, 0, ls_MultiCompany, ls_MultiCompanyOps, "", lb_ShowSelectionFormulas, "", False, lb_IsBQDB, ds_FiltersF, "", True, ls_ReportPath, "")
            End Select
        Catch ex As Exception
            ' Any exception from lookup, filtering or printing is logged with the method name and
            ' not rethrown, so the timer that called this method keeps running.
            mdlGenDeclarations.WriteToEventLog("gp_PrintFromTimer - " + ex.Message, "Agent Service 2015", EventLogEntryType.Error, "BillQuick")

        Finally

        End Try
    End Sub

#End Region
End Class
