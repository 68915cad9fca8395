' Runs one Crystal Reports file against the application's database and sends the result to a
' printer, a preview window, an e-mail or a PDF file. gp_PrintReportNET first resolves the report
' path and opens an OLE DB connection, to SQL Server or Jet. That connection serves the permission
' check, the ReportList lookups, the table-schema match and the settings reads. The routine then
' loads the report, points its tables and subreports at the database and fills formula fields from
' caller values and global company settings. It merges the caller's selection formula with the
' report's own and applies dataset filters and group selection. PRorPV chooses the output, and
' unhandled errors go to the L1 handler, which shows a message and closes the connection and
' report.
Partial Module Repdeclarations

    'Purpose: Prints a report

    'Modified 12/14/1999 For printing reports from archive
    Public Sub gp_PrintReportNET(ByVal userID As String, ByVal dataSrc As String, ByVal strUsesWinAuth As String, _
                                 ByVal dbName As String, ByVal rptProvider As String, ByVal conPwd As String, _
                                 ByRef PRorPV As String, ByRef ls_ReportFile As String, _
                                 ByRef ls_SelectionFormula As String, ByRef li_FormulaCount As Short, _
                                 ByRef ls_formulaName() As String, ByRef ls_formulaValue() As String, ByRef emailString As String, _
                                 ByRef lb_AppendFormula As Boolean, Optional ByVal fs_ArchiveConnectString As String = "", _
                                 Optional ByVal pShowGroupTree As Boolean = False, Optional ByVal isBQRpt As Boolean = True, _
                                 Optional ByVal DsFilters As DataSet = Nothing, Optional ByRef pGroupSelection As String = "", _
                                 Optional ByVal pPassParameter As Boolean = False, Optional ByVal pQueryID As String = "", Optional ByVal pPrinterName As String = "")

        Dim l_strSQL As String
        ' check if report file exists
        If Not ls_ReportFile.Contains("\") Then
            ' A bare name gains a leading backslash so that every later LastIndexOf("\") finds
            ' one. For example, "Inv.rpt" becomes "\Inv.rpt", and Substring(LastIndexOf("\")) then
            ' yields "\Inv.rpt" for the lookup in gs_ReportDir.
            ls_ReportFile = "\" & ls_ReportFile
        End If

        Dim ls_FullPath As String
        Dim cnReportTables As OleDb.OleDbConnection
        Dim cnString As String
        Dim ConnInfo As CrystalDecisions.Shared.ConnectionInfo
        Dim reportTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim TableLogOn As CrystalDecisions.Shared.TableLogOnInfo
        Dim TableLogOns As CrystalDecisions.Shared.TableLogOnInfos
        Dim Tables As CrystalDecisions.CrystalReports.Engine.Tables
        Dim info As System.IO.FileInfo

        info = New System.IO.FileInfo(ls_ReportFile)
        ' The report is refused only when the given path does not exist and gf_GetCorrectPath also
        ' finds no file of that name under gs_ReportDir. When the lookup succeeds, the path itself
        ' is swapped for the found one further down, just before loading.
        If Not info.Exists AndAlso gf_GetCorrectPath(gs_ReportDir, ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\"))) = "" Then
            gp_CheckUserInteractive()
            MsgBox("The report file or path is not correct.", MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If
        cnReportTables = New OleDb.OleDbConnection

        ' The provider match ignores case. "SQL" builds a SQLOLEDB string, and every other value
        ' is treated as Jet, with dbName taken as the database file path.
        Select Case UCase(rptProvider)
            Case "SQL" 'If SQL
                ' Any strUsesWinAuth other than "0" selects integrated Windows security, so only
                ' server and database are required. "0" requires user ID and password as well.
                If strUsesWinAuth <> "0" Then
                    If dataSrc = "" Or dbName = "" Then
                        gp_CheckUserInteractive()
                        System.Windows.Forms.MessageBox.Show("Please provide a SQL server and database name for the report.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    cnString = "Provider=SQLOLEDB;Data Source=" & dataSrc & ";Initial Catalog=" & dbName & _
                               ";Integrated Security = SSPI;"

                Else
                    If dataSrc = "" Or dbName = "" Or userID = "" Or conPwd = "" Then
                        gp_CheckUserInteractive()
                        System.Windows.Forms.MessageBox.Show("Please provide a SQL server, user id, password and database name for the report.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    cnString = "Provider=SQLOLEDB;Data Source=" & dataSrc & ";Initial Catalog=" & dbName & _
                               ";User ID=" & userID & ";Password=" & conPwd
                End If
            Case Else '"JET"
                If dbName = "" Then
                    gp_CheckUserInteractive()
                    System.Windows.Forms.MessageBox.Show("Please provide a database name and password for the report.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                cnString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & dbName & ";Jet OLEDB:Database Password=" & conPwd
        End Select
        cnReportTables.ConnectionString = cnString
        ' From here on, a runtime error jumps to L1 unless a later On Error statement overrides
        ' this.
        On Error GoTo L1
        If cnReportTables.State <> ConnectionState.Open Then cnReportTables.Open()
        ' check if report file exists
        If Not ls_ReportFile.Contains("\") Then
            ls_ReportFile = "\" & ls_ReportFile
        End If
        Call gp_SetDecFormat(cnReportTables)
        ls_FullPath = ls_ReportFile
        ' Reduces the path to the bare file name, e.g. "C:\R\Inv.rpt" becomes "Inv.rpt".
        ' ReportList.ReportFileName is matched against this name, not the full path.
        ls_FullPath = ls_FullPath.Substring(ls_FullPath.LastIndexOf("\") + 1)
        If isBQRpt Then
            Dim objSecurityPerms As String = isSecurityOnRepSel(cnString)
            ' isSecurityOnRepSel returns text, so the check compares against the string "True".
            ' The user ID SUPERVISOR skips the check in any letter case.
            If objSecurityPerms = "True" And gs_UserID.ToUpper <> "SUPERVISOR" Then
                Dim ls_SqlPerm As String
                ls_SqlPerm = "SELECT Count(ReportControl.EmployeeID) AS CountOfEmployeeID "
                ls_SqlPerm = ls_SqlPerm & "FROM ReportList INNER JOIN ReportControl ON ReportList.ReportID = ReportControl.ReportID "
                ls_SqlPerm = ls_SqlPerm & "WHERE (((ReportControl.EmployeeID)='" & gs_UserID.Replace("'", "''") & "') AND " _
                                 & "(ReportList.ReportFileName = '" & ls_FullPath.Replace("'", "''") & "'));"
                ' A count other than "0" or empty blocks the run: that means ReportControl rows
                ' link this employee to the report file. Embedded single quotes in the ID and file
                ' name were doubled above so the SQL literals stay intact.
                Dim lsPermission As String = gf_ExecuteQueryScalar(ls_SqlPerm, cnReportTables)
                If lsPermission <> "0" And lsPermission <> "" Then
                    '    You do not have permission
                    gp_CheckUserInteractive()
                    MsgBox("You do not have permission to run this report.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Security Message")
                    If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
                    Exit Sub
                End If
            End If
        End If
        Dim ls_SQL1 As String
        ls_SQL1 = "SELECT ReportName FROM ReportList WHERE ReportFileName = '" & ls_FullPath.Replace("'", "''") & "';"
        If cnReportTables.State <> ConnectionState.Open Then cnReportTables.Open()
        ' The display name from ReportList is empty when the file is not listed. It later titles
        ' the preview window and feeds the ReportList count query.
        Dim ls_Report_Name As String = gf_ExecuteQueryScalar(ls_SQL1, cnReportTables)

        ' Cleared so that the first formula name not handled by the Select Case below triggers
        ' fp_LoadCustomLabelArrays.
        gi_PrintFormulasLoaded = False
        TableLogOns = New CrystalDecisions.Shared.TableLogOnInfos
        TableLogOn = New CrystalDecisions.Shared.TableLogOnInfo
        ConnInfo = New CrystalDecisions.Shared.ConnectionInfo
        Dim Report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim ls_Msg As String
        On Error GoTo L1

        If Not System.IO.File.Exists(ls_ReportFile) Then
            ' Here the located path replaces ls_ReportFile, so Report.Load, the preview title and
            ' the PDF name all use the found location.
            Dim strFilePath As String = gf_GetCorrectPath(gs_ReportDir, ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\")))
            If strFilePath <> "" Then
                ls_ReportFile = strFilePath
            Else
                ls_Msg = " BillQuick Agent could not locate the following file" & vbLf & vbLf
                ls_Msg = ls_Msg & ls_ReportFile & vbLf & vbLf
                ls_Msg = ls_Msg & " Please make sure the Project or Global settings are pointing"

                ls_Msg = ls_Msg & vbLf & " to the correct file." & vbLf & vbLf

                gp_CheckUserInteractive()
                MsgBox(ls_Msg, MsgBoxStyle.Information, "File not found")
                If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
                Exit Sub
            End If
        End If

        Report.Load(ls_ReportFile)
        Dim i, i2, i4 As Short
        Dim rptSubObj As CrystalDecisions.CrystalReports.Engine.SubreportObject
        Dim rptSection As CrystalDecisions.CrystalReports.Engine.Section
        If isBQRpt Then
            If cnReportTables.State <> ConnectionState.Open Then cnReportTables.Open()
            'Check if this a BillQuick report
            Dim dtTables As DataTable
            ' The connection's schema lists the database tables. For OLE DB, column 2 of each row
            ' is TABLE_NAME, which is compared with each report table name.
            dtTables = cnReportTables.GetSchema("Tables")

            For a As Short = 0 To Report.Database.Tables.Count - 1
                For b As Short = 0 To dtTables.Rows.Count - 1
                    If Report.Database.Tables(a).Name = dtTables.Rows(b).Item(2) Then
                        i4 = 99
                        Exit For
                    End If
                Next b
                ' A report table with no match in the database schema stops the run with a
                ' compatibility message. The connection is closed before leaving.
                If i4 <> 99 Then
                    Dim strErr2 As String
                    strErr2 = "Not a BillQuick compatible Report file"
                    strErr2 = strErr2 & ".Please ask your system administrator to contact technical support immediately."
                    gp_CheckUserInteractive()
                    System.Windows.Forms.MessageBox.Show(strErr2, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
                    Exit Sub
                End If
            Next
        End If

        ' Unlike the Select Case above, this test is case-sensitive. Any provider value other than
        ' exactly "JET" is handed to Use_in_proc_RAS together with the archive connection string.
        If rptProvider <> "JET" Then
            'It is a SQL provider.
            Use_in_proc_RAS(dataSrc, dbName, strUsesWinAuth, userID, conPwd, Report, fs_ArchiveConnectString)
        Else
            With ConnInfo
                If fs_ArchiveConnectString = "" Then 'Ajout du test request #415633
                    .ServerName = dbName
                    .Password = vbLf & conPwd
                Else
                    ' Archive runs read the .ar8 file with the same base name, e.g. "Data.mdb"
                    ' becomes "Data.ar8". The match ignores case, so "Data.MDB" also becomes
                    ' "Data.ar8".
                    .ServerName = Replace(dbName, ".mdb", ".ar8", Compare:=CompareMethod.Text)
                    .Password = vbLf & conPwd
                End If
            End With

            ' Every main-report table gets the same Jet server name and password through its own
            ' LogOnInfo object.
            Tables = Report.Database.Tables
            For Each reportTable In Tables
                TableLogOn = reportTable.LogOnInfo
                TableLogOn.ConnectionInfo = ConnInfo
                reportTable.ApplyLogOnInfo(TableLogOn)
            Next

            Dim SubRepDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            For li_Section As Integer = 0 To Report.ReportDefinition.Sections.Count - 1
                For li_Object As Integer = 0 To Report.ReportDefinition.Sections(li_Section).ReportObjects.Count - 1
                    rptSection = Report.ReportDefinition.Sections(li_Section)
                    If rptSection.ReportObjects(li_Object).Kind = CrystalDecisions.Shared.ReportObjectKind.SubreportObject Then
                        rptSubObj = CType(rptSection.ReportObjects(li_Object), CrystalDecisions.CrystalReports.Engine.SubreportObject)
                        ' Subreports are opened by name and receive TableLogOn, which at this
                        ' point holds the last main table's logon carrying ConnInfo. A report with
                        ' no main tables would pass the empty TableLogOn created earlier.
                        SubRepDoc = rptSubObj.OpenSubreport(rptSubObj.SubreportName)
                        For li_Table As Integer = 0 To SubRepDoc.Database.Tables.Count - 1
                            SubRepDoc.Database.Tables(li_Table).ApplyLogOnInfo(TableLogOn)
                        Next
                    End If
                Next li_Object
            Next li_Section
        End If

        If gb_UserPrinter = True Then
            ' Printer selection errors are ignored. A printer name from the caller wins over the
            ' one chosen in the agent's print dialog, and the dialog's printer is used only when
            ' its settings are valid.
            On Error Resume Next
            ' added June 16th, 2004 for Workflow fix
            If pPrinterName <> String.Empty Then
                Report.PrintOptions.PrinterName = pPrinterName
            Else
                If frmAgent.PrtDialog.PrinterSettings.IsValid = True Then
                    Dim fs_SaveStatus As String = frmAgent.PrtDialog.PrinterSettings.PrinterName
                    Report.PrintOptions.PrinterName = fs_SaveStatus
                End If
            End If

            On Error GoTo L1
        End If

        If li_FormulaCount > 0 Then
            For i = 0 To li_FormulaCount - 1
                On Error Resume Next
                ' ls_formulaName and ls_formulaValue are parallel arrays read from index 0 to
                ' li_FormulaCount - 1. A name the report lacks raises an error that Resume Next
                ' skips, so unknown names are ignored.
                Report.DataDefinition.FormulaFields.Item(ls_formulaName(i)).Text = ls_formulaValue(i)
            Next
        End If

        'Add the string 'New Formula Fields' to the Emailstring

        On Error Resume Next
        ' The Resume Next above stays in force while formulas are filled. Errors while filling
        ' formulas and counting ReportList rows are skipped rather than reported. This also
        ' overwrites the caller's ByRef count with the report's own formula count.
        li_FormulaCount = Report.DataDefinition.FormulaFields.Count

        ' Each of the report's own formula fields is matched by upper-cased name. Text assigned in
        ' quotes becomes a Crystal string literal.
        For i = 0 To li_FormulaCount - 1
            Dim strFormulaName As String = Report.DataDefinition.FormulaFields(i).Name

            Select Case UCase(strFormulaName)
                Case "STANDARDFOOTER"
                    ' ApplicationYear comes from the resources, and the doubled quotes wrap the
                    ' whole footer as one Crystal string literal.
                    Report.DataDefinition.FormulaFields(i).Text = "" & """" & "BillQuick Standard Report Copyright © " & My.Resources.ApplicationYear & " BRINOMEX Software, Inc." & """" & ""
                Case "BRINOMEX_INVOICE_LABEL"
                    On Error Resume Next
                    Dim fs_SaveBQINVLABEL As String

                    gp_GetCompanyCustomLabel("")
                    ' Custom label slot 15 replaces the invoice label only when it is non-empty.
                    ' Otherwise the report keeps its own formula text.
                    If gs_Company_CusLabels(15) <> "" Then
                        fs_SaveBQINVLABEL = gs_Company_CusLabels(15)
                        Report.DataDefinition.FormulaFields(i).Text = """" & fs_SaveBQINVLABEL & """"
                    End If

                Case "PHONEFORMAT"
                    Dim fs_PhoneFormat As String
                    On Error Resume Next
                    gp_GetCompanyCustomLabel("")

                    If gs_Company_CusLabels(11) <> "" Then
                        ' Crystal's Picture function uses x as a digit placeholder. A stored mask
                        ' of "(999) 999-9999" therefore becomes "(xxx) xxx-xxxx", which is also
                        ' the default when slot 11 is empty.
                        fs_PhoneFormat = gs_Company_CusLabels(11).Replace("9", "x")
                    Else
                        fs_PhoneFormat = "(xxx) xxx-xxxx"
                    End If
                    Report.DataDefinition.FormulaFields(i).Text = """" & fs_PhoneFormat & """"

                Case "COMPANY_TEL_FAX"
                    On Error Resume Next
                    ' If the formula already refers to {@PhoneFormat}, it is rewritten to format
                    ' the database fields Company.CoPhone and Company.CoFax at print time, with
                    ' the fax part only when CoFax is not null. Otherwise fixed text is built from
                    ' the global phone and fax values.
                    If Report.DataDefinition.FormulaFields(i).Text.Contains("{@PhoneFormat}") Then
                        Dim strFormula As String
                        strFormula = "'Tel: '+Picture({Company.CoPhone},{@PhoneFormat})+ if not isnull({Company.CoFax}) then '  Fax: '+Picture({Company.CoFax},{@PhoneFormat})"
                        Report.DataDefinition.FormulaFields(i).Text = strFormula
                    Else

                        Dim fs_CoPhone, fs_CoFax As String
                        fs_CoPhone = gs_CoPhone
                        fs_CoPhone = FormatPhoneNumber(gs_CoPhone, "Tel: ")
                        fs_CoFax = gs_CoFax
                        fs_CoFax = FormatPhoneNumber(gs_CoFax, "  Fax: ")
                        Report.DataDefinition.FormulaFields(i).Text = """" & fs_CoPhone & fs_CoFax & """"
                    End If

                Case "GS_USERID"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_UserID & """"

                Case "GETFIRSTDAY"
                    Dim ls_Weekday As String
                    ' Reads setting WEEKBEGINDAY in section WEEK over the report connection. An
                    ' empty result falls back to SUNDAY.
                    ls_Weekday = gf_GetSettings(cnReportTables, "WEEK", "WEEKBEGINDAY")

                    If ls_Weekday = "" Then
                        ls_Weekday = "SUNDAY" ' default to Sunday
                    End If

                    Report.DataDefinition.FormulaFields(i).Text = """" & ls_Weekday & """"

                Case "NUMOFDECPLACES"
                    ' The decimal-place counts are assigned without quotes, so Crystal reads them
                    ' as numbers rather than strings.
                    Report.DataDefinition.FormulaFields(i).Text = DecimalPlaces

                Case "NUMOFDECPLACESRATE"
                    Report.DataDefinition.FormulaFields(i).Text = DecimalPlacesRate

                Case "NUMOFDECPLACESUNITS"
                    Report.DataDefinition.FormulaFields(i).Text = DecimalPlacesUnits

                Case "CUSTOM_GENCOMP"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_DefaultGENCOMP & """"

                Case "CUSTOM_GENHOL"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_DefaultGENHOL & """"

                Case "CUSTOM_GENSICK"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_DefaultGENSICK & """"

                Case "CUSTOM_GENVAC"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_DefaultGENVAC & """"

                Case "CONAME" 'And gs_CoName <> "" set with company address

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_CoName & """"

                Case "COADDRESS" 'And gs_CoAddress <> "" set with company address

                    ' The second address line is joined with a comma only when present, e.g. "1
                    ' Main St, Suite 2". Otherwise the formula shows the first line alone.
                    If gs_CoAddress2 <> "" Then
                        Report.DataDefinition.FormulaFields(i).Text = """" & gs_CoAddress & ", " & gs_CoAddress2 & """"
                    Else
                        Report.DataDefinition.FormulaFields(i).Text = """" & gs_CoAddress & """"
                    End If

                Case "COMPANY_STATE_ZIP"

                    Report.DataDefinition.FormulaFields(i).Text = """" & gs_CoCity & ", " & gs_CoState & " " & gs_CoZip & """"

                Case "LABEL_COOTHER4"
                    Dim fs_name As String
                    ' Slot 4 is used only when it is not blank and not the default text "Custom
                    ' 4", and a colon is added. Otherwise fs_name stays Nothing, which
                    ' concatenates as an empty string, so the formula becomes an empty literal.
                    If gs_Company_CusLabels(4).Trim <> "" And gs_Company_CusLabels(4).Trim <> "Custom 4" Then
                        fs_name = gs_Company_CusLabels(4) & ":"
                    End If
                    Report.DataDefinition.FormulaFields(i).Text = """" & fs_name & """"

                    'added for filters
                Case "BRINOMEX_FILTERS"
                    On Error Resume Next
                    Dim ls_FilterString As String
                    If ls_SelectionFormula.Trim <> "" Then
                        ' The filter description is built from the selection formula and DsFilters
                        ' and shown in the report. Tabs are turned into spaces before it is added
                        ' to the mail body.
                        ls_FilterString = fp_MakeFilterString(ls_SelectionFormula, DsFilters)
                    Else
                        ls_FilterString = ""
                    End If
                    ' In PDF mode emailString carries the target file path used at export, so the
                    ' filter text is added to it only for the other modes.
                    If UCase(Trim(PRorPV)) <> "PDF" Then
                        emailString = emailString & "Selection Formula:" & vbNewLine & ls_FilterString.Replace(vbTab, " ") & vbNewLine & vbNewLine
                        emailString = emailString & "******************************************" & vbNewLine & vbNewLine
                    End If
                    Report.DataDefinition.FormulaFields(i).Text = """" & ls_FilterString & """"
                Case "BRINOMEX_SHOW_BT_LABEL"
                    On Error Resume Next
                    Dim ls_showBT_label As String
                    ' The billing-through flag is read from setting BILLINGTHROUGH in section
                    ' FRMBILLREV and upper-cased. An empty result defaults to FALSE.
                    ls_showBT_label = gf_GetSettings(cnReportTables, "FRMBILLREV", "BILLINGTHROUGH").ToUpper
                    If ls_showBT_label = "" Then
                        ls_showBT_label = "FALSE" ' default to False
                    End If
                    Report.DataDefinition.FormulaFields(i).Text = """" & ls_showBT_label & """"

                Case Else

                    If Not gi_PrintFormulasLoaded Then fp_LoadCustomLabelArrays()
                    i2 = -5
                    ' Unmatched names are looked up in the gs_FormulaName table loaded by
                    ' fp_LoadCustomLabelArrays. IndexOf returns -1 when absent, which leaves the
                    ' report's formula unchanged.
                    i2 = System.Array.IndexOf(gs_FormulaName, UCase(strFormulaName), 0)
                    If i2 >= 0 Then
                        ' The value from the parallel gs_FormulaValue array is written as a quoted
                        ' string to the formula named by the table entry.
                        Report.DataDefinition.FormulaFields(gs_FormulaName(i2)).Text = """" & gs_FormulaValue(i2) & """"
                    End If
            End Select
        Next i
        On Error GoTo L1

        If ls_SelectionFormula <> "" Then
            ' A non-empty selection formula always forces lb_AppendFormula to True. Because it is
            ' ByRef, the caller sees True too, and a caller's False cannot stop the merge below.
            lb_AppendFormula = True
        End If

        If ls_SelectionFormula <> "" Then

            If lb_AppendFormula Then
                Dim ReportFilter As String = ""
                Dim defaultSelectionFormula As String = Report.DataDefinition.RecordSelectionFormula

                ''Checking for a Free Edit Filter..:::limited to a few reports in vb:::only two found which use this free filter. 
                If Report.ReportClientDocument.DataDefController.DataDefinition.RecordFilter.FreeEditingText IsNot Nothing Then
                    Dim strFreeEditingText As String = Report.ReportClientDocument.DataDefController.DataDefinition.RecordFilter.FreeEditingText
                    Dim strFreeEditingTextUS As String = strFreeEditingText.Replace(" ", "").ToUpper

                    'Free Edit Formula for Paid Checks Report.
                    If strFreeEditingTextUS.Contains("NOTISNULL") OrElse strFreeEditingTextUS.Contains("NOT(ISNULL") Then
                        'Over-ride the original record selection formula with the report's free edit formula.
                        defaultSelectionFormula = Report.ReportClientDocument.DataDefController.DataDefinition.RecordFilter.FreeEditingText
                    End If
                End If

                'Extract the filter from original selection formula.
                defaultSelectionFormula = Trim(defaultSelectionFormula) & ""

                If defaultSelectionFormula <> " " Then
                    ' Line feeds, carriage returns and null characters are removed so the report's
                    ' own filter joins the caller's formula as one line.
                    ReportFilter = defaultSelectionFormula & ""
                    ReportFilter = ReportFilter.Replace(vbLf, "")
                    ReportFilter = ReportFilter.Replace(vbCr, "")
                    ReportFilter = ReportFilter.Replace(vbNullChar, "")
                End If

                'Now add the New the filter and its selection formula.
                If Trim(ReportFilter) <> "" And Not Trim(ReportFilter) = vbNullChar Then
                    'Add the new filter if filter length is greater than 0.
                    If Len(ls_SelectionFormula) > 0 Then
                        ' The caller's formula leads and the report's filter is wrapped in
                        ' parentheses. For example, "{A}=1" with report filter "{B}>0" gives
                        ' "{A}=1 AND ({B}>0 )".
                        ls_SelectionFormula = ls_SelectionFormula & " AND (" & ReportFilter & " )"
                    Else : ls_SelectionFormula = ReportFilter
                    End If
                End If
            End If
            ' Replaces the report's record selection with the merged formula. This happens only
            ' when the caller passed a non-empty formula.
            Report.DataDefinition.RecordSelectionFormula = ls_SelectionFormula
        End If
        If DsFilters IsNot Nothing Then
            ' gp_SetParameters_RASAPI applies the filter dataset to the report. When it returns
            ' False, the run ends: the limit message is shown, the dataset and report are
            ' released, and the connection is closed.
            If Not gp_SetParameters_RASAPI(Report, DsFilters) Then
                Dim s1 As String = "BillQuick Agent enforces a limit of 250 discrete items for Reports filtering on a MS Access database." & vbNewLine
                s1 = s1 & "To view this report, either decrease the number of filters selected or upsize to a MS SQL Server database." & vbNewLine & vbNewLine
                s1 = s1 & "For further information on how to upsize to a MS SQL Server database, please call " & My.Resources.PhoneSupport & " or send an email to " & My.Resources.EmailSupport & vbNewLine & vbNewLine
                s1 = s1 & "Thanks."
                ' In a service the box would be refused, so it is skipped (gb_UserInteractive).
                If gb_UserInteractive Then
                    System.Windows.Forms.MessageBox.Show(s1, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                DsFilters.Dispose()
                Report.Dispose()
                Report.Close()
                If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
                Exit Sub
            End If
        End If
        If pGroupSelection <> "" Then
            If Report.DataDefinition.GroupSelectionFormula <> "" Then
                ' An existing group selection is kept and the caller's condition is joined with
                ' AND, e.g. "{G}>0" plus "{H}<5" gives "{G}>0 AND {H}<5".
                Report.DataDefinition.GroupSelectionFormula = Report.DataDefinition.GroupSelectionFormula & " AND " & pGroupSelection
            Else
                Report.DataDefinition.GroupSelectionFormula = pGroupSelection
            End If

        End If

        'Check if this report exists in the Report List.

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Errors from here through the output selection are skipped, except where a branch sets On
        ' Error GoTo L1 again before exporting.
        On Error Resume Next
        Dim ls_SQL As String
        ls_SQL = "SELECT Count(*) FROM ReportList WHERE ReportFileName='" & ls_FullPath.Trim.Replace("'", "''") & "' AND ReportName='" & ls_Report_Name.Trim.Replace("'", "''") & "';"
        Dim li_ReportListCount As Integer
        li_ReportListCount = CInt(gf_ExecuteQueryScalar(ls_SQL, Nothing))

        'Identify interim Finnish Invoices report with extension ".rpc" - adapt paper size to intl
        If Report.FileName.ToUpper.EndsWith(".RPC") Then
            If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                Call gp_AdaptFinnishInvoices(Report)
            End If
        End If

        'For QuickViews.
        If pPassParameter Then
            ' For QuickViews, Crystal parameters are sent for the query ID before output.
            Call fp_SendCrystalParam(Report, pQueryID, False)
        End If

        ' PR prints, PV previews, EMAIL mails a PDF, and PDF writes a file. Any other value
        ' produces no output and goes straight to cleanup.
        Select Case UCase(Trim(PRorPV$))

            Case "PR" 'New code for the use of Printer Dialog, removed UseFrx's setting for printer

                Dim i5 As Short
                Dim i6 As Short
                Dim fb_OldCOLLATE As Boolean
                Dim ps As Drawing.Printing.PrinterSettings
                Dim psd As Drawing.Printing.PageSettings


                ' Copies and collate are read from the dialog before its PrinterSettings is
                ' replaced by a fresh object below. Reading them afterwards would return the new
                ' object's defaults.
                i5 = frmAgent.PrtDialog.PrinterSettings.Copies
                fb_OldCOLLATE = frmAgent.PrtDialog.PrinterSettings.Collate
                If pPrinterName = String.Empty Then

                    Dim oldDefaultPrinter As New PrintDialog
                    ' Without a caller printer, the name comes from a new PrintDialog, which holds
                    ' the system's default printer.
                    pPrinterName = oldDefaultPrinter.PrinterSettings.PrinterName

                End If
                frmAgent.PrtDialog.PrinterSettings.PrinterName = pPrinterName

                ps = New Drawing.Printing.PrinterSettings
                ps.PrinterName = pPrinterName


                frmAgent.PrtDialog.PrinterSettings = ps


                i6 = frmAgent.PrtDialog.PrinterSettings.FromPage
                i2 = frmAgent.PrtDialog.PrinterSettings.ToPage

                ' For a Short, Nothing is 0, so a copy count of zero is raised to 1.
                If i5 = Nothing Then
                    i5 = 1
                End If

                ps.Copies = i5
                ps.Collate = fb_OldCOLLATE
                psd = frmAgent.PrtDialog.PrinterSettings.DefaultPageSettings
                ' Prints with the rebuilt printer settings and the dialog's default page settings.
                ' The final False keeps the report's own page settings.
                Report.PrintToPrinter(ps, psd, False)
                Report.Dispose()

            Case "PV"
                On Error Resume Next
                ' The preview form stays open after this method returns, so the report is not
                ' disposed in this branch. The viewer's background worker renders it.
                Dim frmReportViewer As New Child

                frmReportViewer.Show()
                frmReportViewer.WindowState = FormWindowState.Normal
                frmReportViewer.Text = ls_ReportFile
                frmReportViewer.ShowInTaskbar = True
                frmReportViewer.WindowState = FormWindowState.Normal

                If ls_Report_Name <> "" Then
                    ' The title set above is replaced by the ReportList name, or by the bare file
                    ' name when the report is not listed.
                    frmReportViewer.Text = ls_Report_Name
                Else
                    'Extract the report file name and assign it to form text.
                    frmReportViewer.Text = ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\") + 1)
                End If
                frmReportViewer.BackColor = Color.WhiteSmoke

                frmReportViewer.CrystalReportViewer1.ShowParameterPanelButton = False
                frmReportViewer.CrystalReportViewer1.ShowLogo = False
                If pShowGroupTree = False Then
                    ' Hiding the tool panel removes the group tree. When the tree is wanted, the
                    ' panel is narrowed to 100 pixels.
                    frmReportViewer.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                Else
                    frmReportViewer.CrystalReportViewer1.ToolPanelWidth = 100
                End If

                Dim li_zoom As Double
                ' Forms up to 1000 pixels wide zoom to a tenth of their width, e.g. an 800-pixel
                ' form gives zoom 80. Wider forms use 100.
                If frmReportViewer.Width <= 1000 Then
                    li_zoom = frmReportViewer.Width * 0.1
                Else
                    li_zoom = 100
                End If
                frmReportViewer.CrystalReportViewer1.Zoom(li_zoom)

                Dim excelType As Guid = New System.Guid("D3E15E5A-9A3E-43A2-8A81-ECA7D3BB78CB")

                ' ExcelExportFormatOptions (the class of this CLSID) sets per-page areas for Excel
                ' export from the viewer.
                Dim formatOptions As CrystalDecisions.ReportAppServer.ReportDefModel.ExcelExportFormatOptions = New CrystalDecisions.ReportAppServer.ReportDefModel.ExcelExportFormatOptions

                Dim clientDoc As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument = Report.ReportClientDocument
                ' Excel export from the viewer is set to use page areas for each page, and is
                ' registered on the report's client document for the MS Excel format.
                formatOptions.ExportPageAreaPairType = CrystalDecisions.ReportAppServer.ReportDefModel.CrExportPageAreaKindEnum.crExportPageAreaKindForEachPage

                clientDoc(CrystalDecisions.ReportAppServer.ReportDefModel.CrReportExportFormatEnum.crReportExportFormatMSExcel) = formatOptions

                frmReportViewer.g_oSelFormula = l_strSQL
                frmReportViewer.CrystalReportViewer1.ReuseParameterValuesOnRefresh = True

                frmReportViewer.Cursor = Cursors.WaitCursor
                ' The report object is passed as the worker's argument, so loading and display
                ' happen off the UI thread.
                frmReportViewer.BGReportProcess.RunWorkerAsync(Report)


                frmReportViewer.BringToFront()

                ' Export the report as a PDF file..
            Case "EMAIL"

                ' With MAPI the PDF is attached through the mail client directly. Any other
                ' setting writes a PDF beside the report and sends it by SMTP.
                If gs_EmailUsing = "MAPI" Then

                    Dim oDestOptions As New CrystalDecisions.Shared.MicrosoftMailDestinationOptions
                    Dim arrEmailParams() As String
                    ' emailString must hold four tab-separated fields in this order: recipients,
                    ' CC list, subject and message body.
                    arrEmailParams = Split(emailString, vbTab)

                    oDestOptions.MailToList = arrEmailParams(0) 'EmailTo
                    oDestOptions.MailCCList = arrEmailParams(1) 'EmailCC
                    oDestOptions.MailSubject = arrEmailParams(2) 'EmailSubject
                    oDestOptions.MailMessage = arrEmailParams(3) 'EmailMessage

                    Report.ExportOptions.DestinationOptions = oDestOptions
                    Report.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat
                    Report.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.MicrosoftMail

                    'Export PDF report as an attachment to e-mail.
                    On Error GoTo L1

                    Report.Export()

                    Report.Dispose()
                Else
                    'Export report to a PDF file.
                    Dim ls_pdfReportFile As String = ls_ReportFile
                    ' Example: "C:\R\Inv.rpt" becomes "C:\R\Inv.pdf". Any extension, such as
                    ' ".rpc" or ".RPT", is replaced.
                    ls_pdfReportFile = System.IO.Path.ChangeExtension(ls_pdfReportFile, ".pdf")

                    Dim oDiskDestOptions As CrystalDecisions.Shared.DiskFileDestinationOptions
                    oDiskDestOptions = New CrystalDecisions.Shared.DiskFileDestinationOptions()

                    oDiskDestOptions.DiskFileName = ls_pdfReportFile

                    Report.ExportOptions.DestinationOptions = oDiskDestOptions
                    Report.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat
                    Report.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.DiskFile
                    On Error GoTo L1

                    Report.Export()
                    ' The PDF written next to the report file is handed, with the same
                    ' emailString, to the SMTP sender.
                    gp_EmailReportBySMTP(ls_pdfReportFile, emailString)

                    Report.Dispose()
                End If

            Case "PDF"

                Dim oDestOptions As CrystalDecisions.Shared.DiskFileDestinationOptions
                oDestOptions = New CrystalDecisions.Shared.DiskFileDestinationOptions()

                ' In this mode emailString is the full output path of the PDF, not mail content.
                oDestOptions.DiskFileName = emailString

                Report.ExportOptions.DestinationOptions = oDestOptions
                Report.ExportOptions.ExportFormatType = CrystalDecisions.[Shared].ExportFormatType.PortableDocFormat
                Report.ExportOptions.ExportDestinationType = CrystalDecisions.[Shared].ExportDestinationType.DiskFile
                On Error GoTo L1
                Report.Export()
                Report.Dispose()

        End Select

        On Error Resume Next
        Dim j2 As Short
        Dim ls_reportName As String

        j2 = CShort(ls_ReportFile.LastIndexOf("\"))
        ls_reportName = ls_ReportFile.Substring(j2 + 1)
        ls_reportName = ls_reportName.Replace(".rpt", "")
        ls_reportName = ls_reportName.Replace(".rpc", "")
        ls_reportName = ls_reportName.Replace(".rpl", "")
        ls_reportName = ls_reportName.Replace("(SQL)", "")
        ' Normal completion closes the report connection. The report itself was disposed in the
        ' chosen output branch, or is kept by the preview form.
        If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
        Exit Sub

L1:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        ' ls_Msg is normally unset here, so the text is just the runtime error description plus
        ' the vendor note.
        ls_Msg = ls_Msg & ErrorToString() & ".  Please contact your software vendor. Source - gp_PrintReport"

        ' Login failures get a message that names the report file and points to the scheduler's
        ' database options. Errors whose text contains "Invalid" are not shown at all, and all
        ' others are shown as-is.
        If ls_Msg.IndexOf("Login failed for user") <> -1 Then
            gp_CheckUserInteractive()
            MessageBox.Show("Database credentials selected for the report" & Chr(13) & Chr(10) & "  (" & ls_ReportFile & ") are incorrect" & Chr(13) & Chr(10) & "Please make sure database credentials selected in " & Chr(34) & "Reports Scheduler-> Database Options Section" & Chr(34) & " for this report are valid.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf ls_Msg.IndexOf("Invalid") = -1 Then
            gp_CheckUserInteractive()
            MessageBox.Show(ls_Msg, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        ' Cleanup runs under Resume Next, so a failure while closing the report does not raise
        ' again from inside the handler.
        If cnReportTables.State <> ConnectionState.Closed Then cnReportTables.Close()
        On Error Resume Next
        If Not IsNothing(Report) Then
            Report.Close()
        End If
        Report = Nothing

    End Sub
End Module
