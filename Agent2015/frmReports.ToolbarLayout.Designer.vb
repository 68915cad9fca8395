Partial Class frmReports
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReports))
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim ButtonTool_kSearch1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim ButtonTool_kHelp_1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim ButtonTool_kPrint1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kPrint", "")
        Dim ButtonTool_kTools1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kTools")
        Dim ButtonTool_kDelete1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim ButtonTool_kSaveAs3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim ButtonTool_kSave1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim ButtonTool_kPreview1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPreview")
        Dim ButtonTool_kNew2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kNew")
        Dim ButtonTool_kClose8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim ButtonTool_kHelp_2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kNew4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kNew")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kDelete3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kClear2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClear")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kPrint2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kPrint", "")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kClose6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kSave2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kSaveAs4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kPreview2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPreview")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool_PopupMenuAdd1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuAdd")
        Dim ButtonTool_kAddReport1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAddReport")
        Dim ButtonTool_kAddReport2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAddReport")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool_kPopupMenuDelete1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kPopupMenuDelete")
        Dim ButtonTool_kRemoveReport1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRemoveReport")
        Dim ButtonTool_kRemoveReport2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRemoveReport")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim TextBoxTool_kSearch2 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim PopupMenuTool_kTools1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("kTools")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool_kClear5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClear")
        Dim StateButtonTool_kScheduledReportsOff1 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kScheduledReportsOff", "")
        Dim StateButtonTool_kScheduledReportsOff2 As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kScheduledReportsOff", "")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.OleDbInsertCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("GroupID", System.Data.OleDb.OleDbType.[Integer], 0, "GroupID"), New System.Data.OleDb.OleDbParameter("QueryName", System.Data.OleDb.OleDbType.WChar, 50, "QueryName"), New System.Data.OleDb.OleDbParameter("QueryString", System.Data.OleDb.OleDbType.WChar, 1024, "QueryString"), New System.Data.OleDb.OleDbParameter("QueryAppend", System.Data.OleDb.OleDbType.[Boolean], 2, "QueryAppend"), New System.Data.OleDb.OleDbParameter("QueryAutomate", System.Data.OleDb.OleDbType.[Boolean], 2, "QueryAutomate"), New System.Data.OleDb.OleDbParameter("Q1On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q1On"), New System.Data.OleDb.OleDbParameter("Q1And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q1And"), New System.Data.OleDb.OleDbParameter("Q1Field", System.Data.OleDb.OleDbType.WChar, 50, "Q1Field"), New System.Data.OleDb.OleDbParameter("Q1From", System.Data.OleDb.OleDbType.WChar, 50, "Q1From"), New System.Data.OleDb.OleDbParameter("Q1To", System.Data.OleDb.OleDbType.WChar, 50, "Q1To"), New System.Data.OleDb.OleDbParameter("Q1RangeOn", System.Data.OleDb.OleDbType.WChar, 50, "Q1RangeOn"), New System.Data.OleDb.OleDbParameter("Q1RangeType", System.Data.OleDb.OleDbType.WChar, 50, "Q1RangeType"), New System.Data.OleDb.OleDbParameter("Q2On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q2On"), New System.Data.OleDb.OleDbParameter("Q2And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q2And"), New System.Data.OleDb.OleDbParameter("Q2Field", System.Data.OleDb.OleDbType.WChar, 50, "Q2Field"), New System.Data.OleDb.OleDbParameter("Q2From", System.Data.OleDb.OleDbType.WChar, 50, "Q2From"), New System.Data.OleDb.OleDbParameter("Q2To", System.Data.OleDb.OleDbType.WChar, 50, "Q2To"), New System.Data.OleDb.OleDbParameter("Q2RangeOn", System.Data.OleDb.OleDbType.WChar, 50, "Q2RangeOn"), New System.Data.OleDb.OleDbParameter("Q2RangeType", System.Data.OleDb.OleDbType.WChar, 50, "Q2RangeType"), New System.Data.OleDb.OleDbParameter("Q3On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q3On"), New System.Data.OleDb.OleDbParameter("Q4On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q4On"), New System.Data.OleDb.OleDbParameter("Q5On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q5On"), New System.Data.OleDb.OleDbParameter("Q6On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q6On"), New System.Data.OleDb.OleDbParameter("Q3And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q3And"), New System.Data.OleDb.OleDbParameter("Q4And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q4And"), New System.Data.OleDb.OleDbParameter("Q5And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q5And"), New System.Data.OleDb.OleDbParameter("Q6And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q6And"), New System.Data.OleDb.OleDbParameter("Q3Field", System.Data.OleDb.OleDbType.WChar, 50, "Q3Field"), New System.Data.OleDb.OleDbParameter("Q4Field", System.Data.OleDb.OleDbType.WChar, 50, "Q4Field"), New System.Data.OleDb.OleDbParameter("Q5Field", System.Data.OleDb.OleDbType.WChar, 50, "Q5Field"), New System.Data.OleDb.OleDbParameter("Q6Field", System.Data.OleDb.OleDbType.WChar, 50, "Q6Field"), New System.Data.OleDb.OleDbParameter("Q3From", System.Data.OleDb.OleDbType.WChar, 1024, "Q3From"), New System.Data.OleDb.OleDbParameter("Q4From", System.Data.OleDb.OleDbType.WChar, 1024, "Q4From"), New System.Data.OleDb.OleDbParameter("Q5From", System.Data.OleDb.OleDbType.WChar, 1024, "Q5From"), New System.Data.OleDb.OleDbParameter("Q6From", System.Data.OleDb.OleDbType.WChar, 1024, "Q6From"), New System.Data.OleDb.OleDbParameter("Q3To", System.Data.OleDb.OleDbType.WChar, 50, "Q3To"), New System.Data.OleDb.OleDbParameter("Q4To", System.Data.OleDb.OleDbType.WChar, 50, "Q4To"), New System.Data.OleDb.OleDbParameter("Q5To", System.Data.OleDb.OleDbType.WChar, 50, "Q5To"), New System.Data.OleDb.OleDbParameter("Q6To", System.Data.OleDb.OleDbType.WChar, 50, "Q6To"), New System.Data.OleDb.OleDbParameter("QueryReportName", System.Data.OleDb.OleDbType.WChar, 100, "QueryReportName"), New System.Data.OleDb.OleDbParameter("QueryReportpath", System.Data.OleDb.OleDbType.WChar, 100, "QueryReportpath"), New System.Data.OleDb.OleDbParameter("QSAnd", System.Data.OleDb.OleDbType.[Boolean], 2, "QSAnd"), New System.Data.OleDb.OleDbParameter("QSon", System.Data.OleDb.OleDbType.[Boolean], 2, "QSon"), New System.Data.OleDb.OleDbParameter("DBName", System.Data.OleDb.OleDbType.WChar, 195, "DBName"), New System.Data.OleDb.OleDbParameter("IsBQDB", System.Data.OleDb.OleDbType.SmallInt, 0, "IsBQDB"), New System.Data.OleDb.OleDbParameter("DBPwd", System.Data.OleDb.OleDbType.WChar, 95, "DBPwd"), New System.Data.OleDb.OleDbParameter("DBSQLServerName", System.Data.OleDb.OleDbType.WChar, 50, "DBSQLServerName"), New System.Data.OleDb.OleDbParameter("DBSQLUserID", System.Data.OleDb.OleDbType.WChar, 50, "DBSQLUserID"), New System.Data.OleDb.OleDbParameter("UsesWinAuth", System.Data.OleDb.OleDbType.WChar, 50, "UsesWinAuth"), New System.Data.OleDb.OleDbParameter("Isinactive", System.Data.OleDb.OleDbType.SmallInt, 0, "Isinactive"), New System.Data.OleDb.OleDbParameter("Q7On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q7On"), New System.Data.OleDb.OleDbParameter("Q8On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q8On"), New System.Data.OleDb.OleDbParameter("Q7And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q7And"), New System.Data.OleDb.OleDbParameter("Q8And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q8And"), New System.Data.OleDb.OleDbParameter("Q7Field", System.Data.OleDb.OleDbType.WChar, 50, "Q7Field"), New System.Data.OleDb.OleDbParameter("Q8Field", System.Data.OleDb.OleDbType.WChar, 50, "Q8Field"), New System.Data.OleDb.OleDbParameter("Q7From", System.Data.OleDb.OleDbType.WChar, 1024, "Q7From"), New System.Data.OleDb.OleDbParameter("Q8From", System.Data.OleDb.OleDbType.WChar, 1024, "Q8From"), New System.Data.OleDb.OleDbParameter("Q7To", System.Data.OleDb.OleDbType.WChar, 50, "Q7To"), New System.Data.OleDb.OleDbParameter("Q8To", System.Data.OleDb.OleDbType.WChar, 50, "Q8To"), New System.Data.OleDb.OleDbParameter("Q7FieldWanted", System.Data.OleDb.OleDbType.WChar, 100, "Q7FieldWanted"), New System.Data.OleDb.OleDbParameter("Q8FieldWanted", System.Data.OleDb.OleDbType.WChar, 100, "Q8FieldWanted")})
        Me.OleDbSelectCommand1.CommandText = "SELECT * FROM Report"
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.CommandText = resources.GetString("OleDbUpdateCommand1.CommandText")
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("GroupID", System.Data.OleDb.OleDbType.[Integer], 0, "GroupID"), New System.Data.OleDb.OleDbParameter("QueryName", System.Data.OleDb.OleDbType.WChar, 50, "QueryName"), New System.Data.OleDb.OleDbParameter("QueryString", System.Data.OleDb.OleDbType.WChar, 1024, "QueryString"), New System.Data.OleDb.OleDbParameter("QueryAppend", System.Data.OleDb.OleDbType.[Boolean], 2, "QueryAppend"), New System.Data.OleDb.OleDbParameter("QueryAutomate", System.Data.OleDb.OleDbType.[Boolean], 2, "QueryAutomate"), New System.Data.OleDb.OleDbParameter("Q1On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q1On"), New System.Data.OleDb.OleDbParameter("Q1And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q1And"), New System.Data.OleDb.OleDbParameter("Q1Field", System.Data.OleDb.OleDbType.WChar, 50, "Q1Field"), New System.Data.OleDb.OleDbParameter("Q1From", System.Data.OleDb.OleDbType.WChar, 50, "Q1From"), New System.Data.OleDb.OleDbParameter("Q1To", System.Data.OleDb.OleDbType.WChar, 50, "Q1To"), New System.Data.OleDb.OleDbParameter("Q1RangeOn", System.Data.OleDb.OleDbType.WChar, 50, "Q1RangeOn"), New System.Data.OleDb.OleDbParameter("Q1RangeType", System.Data.OleDb.OleDbType.WChar, 50, "Q1RangeType"), New System.Data.OleDb.OleDbParameter("Q2On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q2On"), New System.Data.OleDb.OleDbParameter("Q2And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q2And"), New System.Data.OleDb.OleDbParameter("Q2Field", System.Data.OleDb.OleDbType.WChar, 50, "Q2Field"), New System.Data.OleDb.OleDbParameter("Q2From", System.Data.OleDb.OleDbType.WChar, 50, "Q2From"), New System.Data.OleDb.OleDbParameter("Q2To", System.Data.OleDb.OleDbType.WChar, 50, "Q2To"), New System.Data.OleDb.OleDbParameter("Q2RangeOn", System.Data.OleDb.OleDbType.WChar, 50, "Q2RangeOn"), New System.Data.OleDb.OleDbParameter("Q2RangeType", System.Data.OleDb.OleDbType.WChar, 50, "Q2RangeType"), New System.Data.OleDb.OleDbParameter("Q3On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q3On"), New System.Data.OleDb.OleDbParameter("Q4On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q4On"), New System.Data.OleDb.OleDbParameter("Q5On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q5On"), New System.Data.OleDb.OleDbParameter("Q6On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q6On"), New System.Data.OleDb.OleDbParameter("Q3And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q3And"), New System.Data.OleDb.OleDbParameter("Q4And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q4And"), New System.Data.OleDb.OleDbParameter("Q5And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q5And"), New System.Data.OleDb.OleDbParameter("Q6And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q6And"), New System.Data.OleDb.OleDbParameter("Q3Field", System.Data.OleDb.OleDbType.WChar, 50, "Q3Field"), New System.Data.OleDb.OleDbParameter("Q4Field", System.Data.OleDb.OleDbType.WChar, 50, "Q4Field"), New System.Data.OleDb.OleDbParameter("Q5Field", System.Data.OleDb.OleDbType.WChar, 50, "Q5Field"), New System.Data.OleDb.OleDbParameter("Q6Field", System.Data.OleDb.OleDbType.WChar, 50, "Q6Field"), New System.Data.OleDb.OleDbParameter("Q3From", System.Data.OleDb.OleDbType.WChar, 1024, "Q3From"), New System.Data.OleDb.OleDbParameter("Q4From", System.Data.OleDb.OleDbType.WChar, 1024, "Q4From"), New System.Data.OleDb.OleDbParameter("Q5From", System.Data.OleDb.OleDbType.WChar, 1024, "Q5From"), New System.Data.OleDb.OleDbParameter("Q6From", System.Data.OleDb.OleDbType.WChar, 1024, "Q6From"), New System.Data.OleDb.OleDbParameter("Q3To", System.Data.OleDb.OleDbType.WChar, 50, "Q3To"), New System.Data.OleDb.OleDbParameter("Q4To", System.Data.OleDb.OleDbType.WChar, 50, "Q4To"), New System.Data.OleDb.OleDbParameter("Q5To", System.Data.OleDb.OleDbType.WChar, 50, "Q5To"), New System.Data.OleDb.OleDbParameter("Q6To", System.Data.OleDb.OleDbType.WChar, 50, "Q6To"), New System.Data.OleDb.OleDbParameter("QueryReportName", System.Data.OleDb.OleDbType.WChar, 100, "QueryReportName"), New System.Data.OleDb.OleDbParameter("QueryReportpath", System.Data.OleDb.OleDbType.WChar, 100, "QueryReportpath"), New System.Data.OleDb.OleDbParameter("QSAnd", System.Data.OleDb.OleDbType.[Boolean], 2, "QSAnd"), New System.Data.OleDb.OleDbParameter("QSon", System.Data.OleDb.OleDbType.[Boolean], 2, "QSon"), New System.Data.OleDb.OleDbParameter("DBName", System.Data.OleDb.OleDbType.WChar, 195, "DBName"), New System.Data.OleDb.OleDbParameter("IsBQDB", System.Data.OleDb.OleDbType.SmallInt, 0, "IsBQDB"), New System.Data.OleDb.OleDbParameter("DBPwd", System.Data.OleDb.OleDbType.WChar, 95, "DBPwd"), New System.Data.OleDb.OleDbParameter("DBSQLServerName", System.Data.OleDb.OleDbType.WChar, 50, "DBSQLServerName"), New System.Data.OleDb.OleDbParameter("DBSQLUserID", System.Data.OleDb.OleDbType.WChar, 50, "DBSQLUserID"), New System.Data.OleDb.OleDbParameter("UsesWinAuth", System.Data.OleDb.OleDbType.WChar, 50, "UsesWinAuth"), New System.Data.OleDb.OleDbParameter("Isinactive", System.Data.OleDb.OleDbType.SmallInt, 0, "Isinactive"), New System.Data.OleDb.OleDbParameter("Q7On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q7On"), New System.Data.OleDb.OleDbParameter("Q8On", System.Data.OleDb.OleDbType.[Boolean], 2, "Q8On"), New System.Data.OleDb.OleDbParameter("Q7And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q7And"), New System.Data.OleDb.OleDbParameter("Q8And", System.Data.OleDb.OleDbType.[Boolean], 2, "Q8And"), New System.Data.OleDb.OleDbParameter("Q7Field", System.Data.OleDb.OleDbType.WChar, 50, "Q7Field"), New System.Data.OleDb.OleDbParameter("Q8Field", System.Data.OleDb.OleDbType.WChar, 50, "Q8Field"), New System.Data.OleDb.OleDbParameter("Q7From", System.Data.OleDb.OleDbType.WChar, 1024, "Q7From"), New System.Data.OleDb.OleDbParameter("Q8From", System.Data.OleDb.OleDbType.WChar, 1024, "Q8From"), New System.Data.OleDb.OleDbParameter("Q7To", System.Data.OleDb.OleDbType.WChar, 50, "Q7To"), New System.Data.OleDb.OleDbParameter("Q8To", System.Data.OleDb.OleDbType.WChar, 50, "Q8To"), New System.Data.OleDb.OleDbParameter("Q7FieldWanted", System.Data.OleDb.OleDbType.WChar, 100, "Q7FieldWanted"), New System.Data.OleDb.OleDbParameter("Q8FieldWanted", System.Data.OleDb.OleDbType.WChar, 100, "Q8FieldWanted"), New System.Data.OleDb.OleDbParameter("Original_QueryID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "QueryID", System.Data.DataRowVersion.Original, Nothing)})
        Me.TB.SetContextMenuUltra(Me.gridFileList, "PopupMenuAdd")
        Me.gridFileList.Cursor = System.Windows.Forms.Cursors.Default
        Appearance9.BackColor = System.Drawing.Color.White
        Me.gridFileList.DisplayLayout.Appearance = Appearance9
        Me.gridFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridFileList.Location = New System.Drawing.Point(0, 0)
        Me.gridFileList.Name = "gridFileList"
        Me.gridFileList.Size = New System.Drawing.Size(256, 386)
        Me.gridFileList.TabIndex = 170
        Me.ssTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssTab.BackColorInternal = System.Drawing.SystemColors.Control
        Me.ssTab.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.ssTab.Controls.Add(Me.UltraTabPageControl1)
        Me.ssTab.Controls.Add(Me.UltraTabPageControl2)
        Me.ssTab.Controls.Add(Me.UltraTabPageControl3)
        Me.ssTab.Location = New System.Drawing.Point(269, 47)
        Me.ssTab.Name = "ssTab"
        Me.ssTab.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.ssTab.Size = New System.Drawing.Size(636, 529)
        Me.ssTab.TabIndex = 180
        Me.ssTab.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.TopLeft
        UltraTab1.Key = "Reports Selection and Filters"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Report Filters"
        UltraTab2.Key = "Report Scheduling and Auto Run Settings"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Scheduling and Auto Run Settings"
        UltraTab3.Key = "Database Options"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "Database Options"
        Me.ssTab.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.ssTab.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ssTab.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(634, 506)
        Me.GroupBox1.Controls.Add(Me.cmbQueryName)
        Me.GroupBox1.Controls.Add(Me.chkQueryAutomate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(905, 41)
        Me.GroupBox1.TabIndex = 187
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Memorized Reports"
        Me.frmReports_Fill_Panel.BackColor = System.Drawing.SystemColors.Control
        Me.frmReports_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmReports_Fill_Panel.Controls.Add(Me.Grid1)
        Me.frmReports_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmReports_Fill_Panel.Controls.Add(Me.ssTab)
        Me.frmReports_Fill_Panel.Controls.Add(Me.cmdBrowse)
        Me.frmReports_Fill_Panel.Controls.Add(Me.lblClearAutoRunSetting)
        Me.frmReports_Fill_Panel.Controls.Add(Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmReports_Fill_Panel.Controls.Add(Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmReports_Fill_Panel.Controls.Add(Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmReports_Fill_Panel.Controls.Add(Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmReports_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReports_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReports_Fill_Panel.Location = New System.Drawing.Point(0, 55)
        Me.frmReports_Fill_Panel.Name = "frmReports_Fill_Panel"
        Me.frmReports_Fill_Panel.Size = New System.Drawing.Size(905, 604)
        Me.frmReports_Fill_Panel.TabIndex = 0
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(7, 47)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstRepName)
        Me.SplitContainer1.Panel2.Controls.Add(Me.gridFileList)
        Me.SplitContainer1.Size = New System.Drawing.Size(256, 495)
        Me.SplitContainer1.SplitterDistance = 105
        Me.SplitContainer1.TabIndex = 189
        Me.TB.SetContextMenuUltra(Me.lstRepName, "kPopupMenuDelete")
        Me.lstRepName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstRepName.FormattingEnabled = True
        Me.lstRepName.Location = New System.Drawing.Point(0, 0)
        Me.lstRepName.Name = "lstRepName"
        Me.lstRepName.Size = New System.Drawing.Size(256, 105)
        Me.lstRepName.TabIndex = 188
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmReports_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 604)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.PopReports
        Me.PopReports.DesignerFlags = 1
        Me.PopReports.DockWithinContainer = Me.frmReports_Fill_Panel
        Me.PopReports.ShowFullMenusDelay = 500
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(905, 0)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmReports_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 604)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.PopReports
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 604)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(905, 0)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.PopReports
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmReports_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(905, 0)
        Me._frmReports_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.PopReports
        Me._frmReports_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReports_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReports_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 55)
        Me._frmReports_Toolbars_Dock_Area_Left.Name = "_frmReports_Toolbars_Dock_Area_Left"
        Me._frmReports_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 604)
        Me._frmReports_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        Me.TB.DesignerFlags = 1
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingSize = New System.Drawing.Size(948, 32)
        ButtonTool_kSearch1.InstanceProps.IsFirstInGroup = True
        ButtonTool_kSearch1.InstanceProps.Width = 197
        ButtonTool_kHelp_1.InstanceProps.IsFirstInGroup = True
        ButtonTool_kTools1.InstanceProps.IsFirstInGroup = True
        ButtonTool_kSaveAs3.InstanceProps.IsFirstInGroup = True
        ButtonTool_kPreview1.InstanceProps.IsFirstInGroup = True
        ButtonTool_kNew2.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool_kSearch1, ButtonTool_kHelp_1, ButtonTool_kPrint1, ButtonTool_kTools1, ButtonTool_kDelete1, ButtonTool_kSaveAs3, ButtonTool_kSave1, ButtonTool_kPreview1, ButtonTool_kNew2, ButtonTool_kClose8})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.RightOfImage
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance8.Image = Global.Agent2015.My.Resources.Resources.Help
        ButtonTool_kHelp_2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool_kHelp_2.SharedPropsInternal.Caption = "&Help"
        ButtonTool_kHelp_2.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kHelp_2.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool_kHelp_2.SharedPropsInternal.ToolTipText = "Help"
        Appearance10.Image = Global.Agent2015.My.Resources.Resources.AddNew
        ButtonTool_kNew4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool_kNew4.SharedPropsInternal.Caption = "&New"
        ButtonTool_kNew4.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kNew4.SharedPropsInternal.ToolTipText = "Create New Memorized Report"
        Appearance13.Image = Global.Agent2015.My.Resources.Resources.Delete
        ButtonTool_kDelete3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        Appearance14.Image = Global.Agent2015.My.Resources.Resources.Delete
        ButtonTool_kDelete3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool_kDelete3.SharedPropsInternal.Caption = "&Delete"
        ButtonTool_kDelete3.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kDelete3.SharedPropsInternal.ToolTipText = "Delete Selected Memorized Report"
        Appearance11.Image = Global.Agent2015.My.Resources.Resources.Clear
        ButtonTool_kClear2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Appearance12.Image = Global.Agent2015.My.Resources.Resources.Clear
        ButtonTool_kClear2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance12
        ButtonTool_kClear2.SharedPropsInternal.Caption = "&Clear"
        ButtonTool_kClear2.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kClear2.SharedPropsInternal.ToolTipText = "Clear Current Settings"
        Appearance16.Image = Global.Agent2015.My.Resources.Resources.PrintReport
        ButtonTool_kPrint2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool_kPrint2.SharedPropsInternal.Caption = "&Print"
        ButtonTool_kPrint2.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kPrint2.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool_kPrint2.SharedPropsInternal.ToolTipText = "Print Select Report"
        Appearance17.Image = Global.Agent2015.My.Resources.Resources.Close
        ButtonTool_kClose6.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool_kClose6.SharedPropsInternal.Caption = "&Close"
        ButtonTool_kClose6.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kClose6.SharedPropsInternal.ToolTipText = "Close Reports Scheduler Screen"
        Appearance18.Image = Global.Agent2015.My.Resources.Resources.Save
        ButtonTool_kSave2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool_kSave2.SharedPropsInternal.Caption = "&Save"
        ButtonTool_kSave2.SharedPropsInternal.ToolTipText = "Save Memorized Report"
        Appearance19.Image = Global.Agent2015.My.Resources.Resources.SaveAs
        ButtonTool_kSaveAs4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool_kSaveAs4.SharedPropsInternal.Caption = "Sa&ve As"
        ButtonTool_kSaveAs4.SharedPropsInternal.Category = "Buttons"
        ButtonTool_kSaveAs4.SharedPropsInternal.ToolTipText = "Save Selected Report as"
        Appearance20.Image = Global.Agent2015.My.Resources.Resources.Preview
        ButtonTool_kPreview2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool_kPreview2.SharedPropsInternal.Caption = "Pre&view"
        ButtonTool_kPreview2.SharedPropsInternal.ToolTipText = "Preview Selected Report"
        PopupMenuTool_PopupMenuAdd1.SharedPropsInternal.Caption = "PopupMenuAdd"
        PopupMenuTool_PopupMenuAdd1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool_kAddReport1})
        Appearance21.Image = Global.Agent2015.My.Resources.Resources.MoveUp
        ButtonTool_kAddReport2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool_kAddReport2.SharedPropsInternal.Caption = "Add Report"
        PopupMenuTool_kPopupMenuDelete1.SharedPropsInternal.Caption = "Delete Report"
        PopupMenuTool_kPopupMenuDelete1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool_kRemoveReport1})
        Appearance22.Image = Global.Agent2015.My.Resources.Resources.MoveDown
        ButtonTool_kRemoveReport2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        ButtonTool_kRemoveReport2.SharedPropsInternal.Caption = "Remove Report"
        TextBoxTool_kSearch2.Text = "Search Item..."
        Appearance24.Image = Global.Agent2015.My.Resources.Resources.Tools
        PopupMenuTool_kTools1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        PopupMenuTool_kTools1.SharedPropsInternal.Caption = "Tools"
        PopupMenuTool_kTools1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool_kClear5, StateButtonTool_kScheduledReportsOff1})
        Appearance26.Image = Global.Agent2015.My.Resources.Resources.Turnoff
        StateButtonTool_kScheduledReportsOff2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance26
        StateButtonTool_kScheduledReportsOff2.SharedPropsInternal.Caption = "Turn off Scheduled Reports"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool_kHelp_2, ButtonTool_kNew4, ButtonTool_kDelete3, ButtonTool_kClear2, ButtonTool_kPrint2, ButtonTool_kClose6, ButtonTool_kSave2, ButtonTool_kSaveAs4, ButtonTool_kPreview2, PopupMenuTool_PopupMenuAdd1, ButtonTool_kAddReport2, PopupMenuTool_kPopupMenuDelete1, ButtonTool_kRemoveReport2, TextBoxTool_kSearch2, PopupMenuTool_kTools1, StateButtonTool_kScheduledReportsOff2})
        Me._frmReports_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReports_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReports_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(905, 55)
        Me._frmReports_Toolbars_Dock_Area_Right.Name = "_frmReports_Toolbars_Dock_Area_Right"
        Me._frmReports_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 604)
        Me._frmReports_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        Me._frmReports_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReports_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReports_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReports_Toolbars_Dock_Area_Top.Name = "_frmReports_Toolbars_Dock_Area_Top"
        Me._frmReports_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(905, 55)
        Me._frmReports_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        Me._frmReports_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReports_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReports_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReports_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReports_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 659)
        Me._frmReports_Toolbars_Dock_Area_Bottom.Name = "_frmReports_Toolbars_Dock_Area_Bottom"
        Me._frmReports_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(905, 0)
        Me._frmReports_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(905, 659)
        Me.PopReports.SetContextMenuUltra(Me, "PopUpReports")
        Me.Controls.Add(Me.frmReports_Fill_Panel)
        Me.Controls.Add(Me._frmReports_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReports_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReports_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReports_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(921, 697)
        Me.Name = "frmReports"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Reports Scheduler"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel_Fill_Panel.PerformLayout()
        CType(Me.UltraExpandableGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraExpandableGroupBox1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.ResumeLayout(False)
        Me.UltraExpandableGroupBoxPanel1.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        CType(Me.cmbField8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscrete6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        CType(Me.cmbField7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscrete5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.cmbField6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscrete4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.cmbField5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscrete3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.cmbField4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscrete2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.txtDiscrete1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbField3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFrom3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbField2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.cmbField1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.cmbFreq, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPrinterName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.cmbEmpTitles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbClientGps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEmpGps, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.FrameSelectSQLDB.ResumeLayout(False)
        Me.FrameSelectSQLDB.PerformLayout()
        Me.FrameSelectACCDB.ResumeLayout(False)
        Me.FrameSelectACCDB.PerformLayout()
        Me.gpSelectDBType.ResumeLayout(False)
        Me.gpSelectDBType.PerformLayout()
        CType(Me.cmbQueryName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridFileList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssTab.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.frmReports_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.PopReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
