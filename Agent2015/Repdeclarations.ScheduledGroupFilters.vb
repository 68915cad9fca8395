Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Module Repdeclarations

    ' Number formats of the report database, set by gp_SetDecFormat and handed to the reports'
    ' formulas by gp_PrintReportNET.
    Public DecimalPlaces As Short
    Public DecimalPlacesUnits As Short
    Public DecimalPlacesRate As Short
    Public DecimalSeperator As String
    Public NumberFormat As String
    Public CurrencyFormat As String
    Public CurrencySymbol As String
    Public BQNumberFormatInfo As System.Globalization.NumberFormatInfo
    Public BQNumberFormatInfoUnits As System.Globalization.NumberFormatInfo
    Public BQNumberFormatInfoRate As System.Globalization.NumberFormatInfo

    ''' <summary>
    ''' Keeps a window's preference under the program's registry key, section pSection.
    ''' </summary>
    Public Sub gp_SetRegistryPrefs(ByVal pSection As String, ByVal pKey As String, ByVal pValue As String)
        gf_SaveRegSetting("AG2015", pSection, pKey, pValue)
    End Sub

    ''' <summary>
    ''' Points every table of a report, and of its subreports, at SQL Server pServer: with Windows
    ''' authentication (pUsesWinAuth other than "0" or "False") no password goes with it, otherwise
    ''' pPassword does. The tables keep the catalog and login of the report's own table locations
    ''' (pDatabase, pUserID and pArchiveConnectString are not applied).
    ''' </summary>
    Public Sub Use_in_proc_RAS(ByVal pServer As String, ByVal pDatabase As String, ByVal pUsesWinAuth As String, ByVal pUserID As String, ByVal pPassword As String, ByRef pRpt As ReportDocument, ByVal pArchiveConnectString As String)
        Dim lci As New ConnectionInfo
        lci.ServerName = pServer
        If pUsesWinAuth & "" = "0" Or UCase(pUsesWinAuth & "") = "FALSE" Then lci.Password = pPassword

        Dim llogon As TableLogOnInfo
        For Each ltbl As Table In pRpt.Database.Tables
            llogon = ltbl.LogOnInfo
            llogon.ConnectionInfo = lci
            ltbl.ApplyLogOnInfo(llogon)
        Next
        For li_Section As Integer = 0 To pRpt.ReportDefinition.Sections.Count - 1
            For Each lobj As ReportObject In pRpt.ReportDefinition.Sections(li_Section).ReportObjects
                If lobj.Kind = ReportObjectKind.SubreportObject Then
                    Dim lsub As ReportDocument = CType(lobj, SubreportObject).OpenSubreport(CType(lobj, SubreportObject).SubreportName)
                    For Each ltbl As Table In lsub.Database.Tables
                        llogon = ltbl.LogOnInfo
                        llogon.ConnectionInfo = lci
                        ltbl.ApplyLogOnInfo(llogon)
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Fills a period combo with the names gp_selStaticDate understands. "Select..." comes last:
    ''' a date typed by hand selects the last entry, which sets no dates.
    ''' </summary>
    Public Sub gp_FillDatePeriods(ByVal pCombo As ComboBox)
        pCombo.Items.Clear()
        pCombo.Items.AddRange(New Object() {"Today's Date", "This Week", "This Week to Date", "This Month", "This Month to Date", _
            "This Quarter", "This Quarter to Date", "This Year", "This Year to Date", "This Fiscal Quarter", "This Fiscal Year", _
            "This Fiscal Year to Date", "Last Week", "Last Month", "Last Quarter", "Last Year", "Last Fiscal Quarter", _
            "Last Fiscal Year", "As of Today", "As of Last Month", "As of Last Year", "Select..."})
    End Sub

    ''' <summary>
    ''' Makes the report chosen in the list the active row of the report file grid. A name
    ''' "group\file.rpt" is looked for in the group's rows, a plain name in the first column.
    ''' </summary>
    Public Sub gp_SearchFilterDropDown(ByVal pList As ListBox, ByVal pGrid As UltraGrid)
        Dim ls_Report As String = pList.SelectedItem & ""
        If ls_Report = "" Or pGrid.Rows.Count = 0 Then Exit Sub
        Dim ls_Group As String = ""
        Dim ls_File As String = ls_Report
        If ls_Report.Contains("\") Then
            ls_Group = ls_Report.Substring(0, ls_Report.LastIndexOf("\"))
            ls_File = ls_Report.Substring(ls_Report.LastIndexOf("\") + 1)
        End If
        Dim lcls_Grid As New clsCustomizeGridControl
        If ls_Group <> "" Then
            lcls_Grid.SearchInGrid(pGrid, ls_File, True, New String() {"File"})
        Else
            For Each lrow As UltraGridRow In pGrid.Rows
                If lrow.Cells(0).Text.Trim.ToUpper = ls_File.ToUpper Then
                    pGrid.ActiveRow = lrow
                    lrow.Selected = True
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Looks for a report file (pFile, with or without a leading backslash) in the reports folder
    ''' and its subfolders. Returns the full path, or "" when it is in none of them.
    ''' </summary>
    Public Function gf_GetCorrectPath(ByVal pReportDir As String, ByVal pFile As String) As String
        Dim ls_File As String = pFile.TrimStart("\"c)
        If ls_File = "" Or pReportDir = "" Then Return ""
        If Not Directory.Exists(pReportDir) Then Return ""
        For Each ls_Found As String In Directory.GetFiles(pReportDir, ls_File, SearchOption.AllDirectories)
            Return ls_Found
        Next
        Return ""
    End Function

    ''' <summary>
    ''' "True" when the report database has security turned on: the flag is the character after
    ''' the first "|" of the supervisor's module 0 settings, and "1" means on. Otherwise "False".
    ''' </summary>
    Public Function isSecurityOnRepSel(ByVal pConnectString As String) As String
        Dim lConn As New OleDbConnection(pConnectString)
        Try
            lConn.Open()
            Dim lCmd As New OleDbCommand("SELECT Settings FROM SecurityTable WHERE ModuleID=0 AND EmployeeID=?;", lConn)
            lCmd.Parameters.AddWithValue("?", "SUPERVISOR")
            Dim ls_Settings As String = lCmd.ExecuteScalar() & ""
            Dim li_Pos As Integer = ls_Settings.IndexOf("|")
            If li_Pos >= 0 AndAlso ls_Settings.Length > li_Pos + 1 AndAlso ls_Settings.Substring(li_Pos + 1, 1) = "1" Then
                Return "True"
            End If
            Return "False"
        Catch ex As Exception
            Return "False"
        Finally
            If lConn.State <> ConnectionState.Closed Then lConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Scheduled-run form of frmReports.fp_MakeGroupDiscreteDataTable: from a saved Report row it
    ''' fills the member IDs of the chosen groups of filter 7 (table _SelectItem10) or 8
    ''' (_SelectItem11) into ds_Filters, on the report database (ls_ConnectStringForReports). The
    ''' row's QnFrom holds "BRINOMEX_RANGE^from" (with QnTo) or "BRINOMEX_DISCRETE^id.|id...".
    ''' </summary>
    Public Sub fp_MakeGroupDiscreteDataTableTimer(ByVal pRow As DataRow, ByVal pFilterType As String, ByVal pFilterNum As Short)
        Dim ls_TableName As String = If(pFilterNum = 7, "_SelectItem10", "_SelectItem11")
        Dim ls_Field As String = gf_GetReportFieldEasyName(pRow("Q" & pFilterNum & "Field") & "", "") & ""
        Dim ls_Values() As String = ff_SavedFilterValues(pRow("Q" & pFilterNum & "From") & "")
        Dim ls_Detail As String = ""
        Dim ls_IDColumn As String = ""
        Dim ls_GroupColumn As String = ""

        Select Case ls_Field
            Case gs_Project_CusLabels(0) & " Group"
                ls_Detail = "ProjectGroupDetail" : ls_IDColumn = "ProjectID" : ls_GroupColumn = "PGID"
            Case gs_Client_CusLabels(0) & " Group"
                ls_Detail = "ClientGroupDetail" : ls_IDColumn = "ClientID" : ls_GroupColumn = "CGID"
            Case gs_ActivityCode_CusLabels(0) & " Group"
                ls_Detail = "ActivityGroupDetail" : ls_IDColumn = "ActivityID" : ls_GroupColumn = "AGID"
            Case gs_ExpenseCode_CusLabels(0) & " Group"
                ls_Detail = "ExpenseGroupDetail" : ls_IDColumn = "ExpID" : ls_GroupColumn = "XGID"
            Case gs_Employee_CusLabels(0) & " Group", gs_Vendor_CusLabels(0) & " Group"
                ls_Detail = "EmployeeGroupDetail" : ls_IDColumn = "EmployeeID" : ls_GroupColumn = "EGID"
            Case Else
                Exit Sub
        End Select

        Dim ls_SQL As String = "SELECT " & ls_IDColumn & ",-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM " & ls_Detail & " WHERE "
        Dim lCmd As New OleDbCommand
        If pFilterType = "Range" Then
            Dim ls_To As String = pRow("Q" & pFilterNum & "To") & ""
            If ls_Values.Length = 0 Or ls_To.Trim = "" Then Exit Sub
            ls_SQL = ls_SQL & ls_GroupColumn & " >= ? AND " & ls_GroupColumn & " <= ?;"
            lCmd.Parameters.AddWithValue("?", ls_Values(0))
            lCmd.Parameters.AddWithValue("?", ls_To.Trim)
        Else
            If ls_Values.Length = 0 Then Exit Sub
            Dim ls_Marks As String = ""
            For Each ls_Value As String In ls_Values
                ls_Marks = ls_Marks & If(ls_Marks = "", "?", ",?")
                lCmd.Parameters.AddWithValue("?", ls_Value)
            Next
            ls_SQL = ls_SQL & ls_GroupColumn & " IN (" & ls_Marks & ");"
        End If

        Dim lConn As New OleDbConnection(ls_ConnectStringForReports)
        Try
            lCmd.CommandText = ls_SQL
            lCmd.Connection = lConn
            Dim lTable As New DataTable(ls_TableName)
            Dim lAdapter As New OleDbDataAdapter(lCmd)
            lAdapter.Fill(lTable)
            If ds_Filters.Tables(ls_TableName) IsNot Nothing Then ds_Filters.Tables.Remove(ls_TableName)
            ds_Filters.Tables.Add(lTable)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "fp_MakeGroupDiscreteDataTableTimer", False)
        Finally
            If lConn.State <> ConnectionState.Closed Then lConn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Scheduled-run form of frmReports.ff_CheckFilterStringParam_GROUP: the selection-formula
    ''' piece "({Table.Field} IN {?PARAMn})" for group filter 7 or 8 of a saved Report row, with
    ''' " AND "/" OR " in front (QnAnd) when an earlier filter was filled (pFirstFilled = -1).
    ''' "" when the row has no field, no values, or the report lacks the field.
    ''' </summary>
    Public Function ff_CheckFilterStringTimer_GROUP(ByVal pRow As DataRow, ByVal pFilterNum As Short, ByVal pFirstFilled As Short, ByVal pFilterType As String, ByVal pReportFile As String) As String
        Try
            If pFilterNum <> 7 And pFilterNum <> 8 Then Return ""
            Dim ls_Field As String = gf_GetReportFieldEasyName(pRow("Q" & pFilterNum & "Field") & "", "") & ""
            Dim ls_Values() As String = ff_SavedFilterValues(pRow("Q" & pFilterNum & "From") & "")
            If ls_Field = "" Or ls_Values.Length = 0 Then Return ""
            If pFilterType = "Range" And (pRow("Q" & pFilterNum & "To") & "").Trim = "" Then Return ""

            Dim ls_Type As String = ""
            Dim ls_ReportType As String = ""
            Dim ls_Value As String = ""
            Dim ls_ReportField As String = gf_GetReportFieldName(ls_Field, ls_Type, ls_ReportType, ls_Value)
            Dim ls_Filter As String = "(" & ls_ReportField & " IN {?PARAM" & pFilterNum & "})"

            If Not ff_CheckFilterCrystalNET(pReportFile, ls_ReportField, ls_Field) Then Return ""
            If pFirstFilled = -1 Then
                If pRow("Q" & pFilterNum & "And") IsNot DBNull.Value AndAlso CBool(pRow("Q" & pFilterNum & "And")) Then
                    ls_Filter = " AND " & ls_Filter
                Else
                    ls_Filter = " OR " & ls_Filter
                End If
            End If
            Return ls_Filter
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "ff_CheckFilterStringTimer_GROUP", False)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The values of a saved filter "TAG^value" or "TAG^a.|b.|c": a range gives its from value, a
    ''' discrete list its items. An untagged value is taken as it is.
    ''' </summary>
    Private Function ff_SavedFilterValues(ByVal pSaved As String) As String()
        Dim ls_Value As String = pSaved
        If pSaved.Contains("^") Then ls_Value = pSaved.Substring(pSaved.IndexOf("^") + 1)
        Return ls_Value.Split(New String() {".|"}, StringSplitOptions.RemoveEmptyEntries)
    End Function

End Module
