Option Strict Off
Option Explicit On

Imports BQInstrument2015
Imports AgentAlertDll2015
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AxMSMAPI
Imports System.ServiceProcess
Imports System.IO
Imports System.Math
Imports System.Globalization
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports BQTimeLock2015Net
Imports BQUserManagment2015
Imports Microsoft.Win32

Imports Infragistics.Win


Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form

#Region "Data Members"
#End Region

#Region "Declaration"

#Region "New Declaration - 2015"
#Region "Client Transfer"
	Private Function ff_ConvertDate(ByVal ls_Date As String) As String
		Try
			Dim l_TimePart() As String
			Dim ldt_BQInstalledDate As DateTime
			Dim ls_DTFormat As String
			ls_DTFormat = regDeclarations.gf_GetRegSetting("RegionName", CultureInfo.CurrentCulture.Name)
			' Day and month are swapped only when the stored region differs from the current one
			' and one of the two is en-US.
			If (ls_DTFormat <> CultureInfo.CurrentCulture.Name) Then
				If (ls_DTFormat = "en-US") Or (CultureInfo.CurrentCulture.Name = "en-US") Then
					l_TimePart = ls_Date.Split("/")
					' For "03/14/2015" this parses "14/03/2015"; a string without two slashes
					' throws and the catch runs.
					ldt_BQInstalledDate = CDate(l_TimePart(1) + "/" + l_TimePart(0) + "/" + l_TimePart(2))
					' Assigning the Date back gives a string in the current culture's short date
					' format.
					ls_Date = ldt_BQInstalledDate
				End If
			End If
			If IsDate(ls_Date) Then
				Return ls_Date
			Else
				' Second try for a string the current culture cannot read, again by swapping the
				' first two parts.
				l_TimePart = ls_Date.Split("/")
				ldt_BQInstalledDate = CDate(l_TimePart(1) + "/" + l_TimePart(0) + "/" + l_TimePart(2))
				ls_Date = ldt_BQInstalledDate
				If IsDate(ls_Date) Then
					Return ls_Date
				Else
					Return String.Empty
				End If
			End If
		Catch ex As Exception
			' On any exception the function ends without a Return, so the caller gets Nothing
			' rather than an empty string.
			ls_Date = ""
		End Try
	End Function
#End Region

#Region "PrintReports"
	Public Function gf_CheckFilterStringTimerParam(ByVal l_dtSet_Report As DataSet, ByVal FilterNum As Short, ByVal FirstFilled As Short) As String
		Dim ls_FilterString As String
		Dim ls_EasyName As String
		Dim lb_And As Boolean
		Dim ls_Type As String
		Dim li_CountChar As Short
		Dim l_B_True As Boolean = True
		Dim i As Short
		Dim l_AllofArray() As String
		Dim li_Array_Counter As Short
		Dim l_FieldWantedExpression As String
		Dim l_FieldName_EasyName As String
		Dim l_FieldWantedType As String
		Dim l_FieldWanted As String
		Dim l_QueryPath As String
		Dim l_TableName As String
		Dim l_FieldName As String
		Dim l_ParamField As String
		Dim ls_ParamFieldString As String
		Dim l_fileinfo As FileInfo

		Try
			ReDim l_AllofArray(39)
			l_AllofArray(0) = "Payment Method"
			l_AllofArray(1) = "Activity Billable"
			l_AllofArray(2) = "Exp Log Billable"
			l_AllofArray(3) = "Exp Log Billed"
			l_AllofArray(4) = "Time Entry Bill Status"
			l_AllofArray(5) = "Time Entry Extra Work"
			l_AllofArray(6) = "Time Entry Bill"
			l_AllofArray(7) = "Time Entry OT"
			l_AllofArray(8) = "Time Entry Approved"

			l_AllofArray(9) = "Time Expense Overtime"
			l_AllofArray(10) = "Time Expense Billable"
			l_AllofArray(11) = "Time Expense is Vendor"
			l_AllofArray(12) = "Time Expense Extra"
			l_AllofArray(13) = "Time Expense Flag 1"
			l_AllofArray(14) = "Time Expense Flag 2"
			l_AllofArray(15) = "Time Expense Flag 3"
			l_AllofArray(16) = "Time Expense Memo Exists"
			l_AllofArray(17) = "Time Expense Reimbursable"
			l_AllofArray(18) = "Expense Paid to Employee"
			l_AllofArray(19) = "Expense is Product"
			l_AllofArray(20) = "Time Expense Approved"
			l_AllofArray(21) = "Time Expense Billable"
			l_AllofArray(22) = "Time Expense Bill Status"
			l_AllofArray(23) = "Time Expense Approved"
			l_AllofArray(24) = "Time Expense Overtime"
			l_AllofArray(25) = "Time Expense is Vendor"
			l_AllofArray(26) = "Time Expense Extra"
			l_AllofArray(27) = "Time Expense Flag 1"
			l_AllofArray(28) = "Time Expense Flag 2"
			l_AllofArray(29) = "Time Expense Flag 3"
			l_AllofArray(30) = "Time Expense Approval Status"
			l_AllofArray(31) = "Time Expense Memo Exists"
			l_AllofArray(32) = "Time Expense Reimbursable"
			l_AllofArray(33) = "Expense Paid to Employee"
			l_AllofArray(34) = "Expense is Product"
			l_AllofArray(35) = "Activity Is Inactive"
			l_AllofArray(36) = "Expense Billable"
			l_AllofArray(37) = "Expense Is Inactive"
			l_AllofArray(38) = "Time Expense Item"
			l_AllofArray(39) = "Exp Log Posted"
			Array.Sort(l_AllofArray)
			li_Array_Counter = 0

			Dim t_Table As DataTable
			Dim r_Row As DataRow


			i = 0
			t_Table = l_dtSet_Report.Tables("Tab_Report")
			For Each r_Row In t_Table.Rows
				l_QueryPath = r_Row("QueryReportpath") & r_Row("QueryReportName")
				l_fileinfo = New FileInfo(l_QueryPath)
				' A missing report file ends the whole call with no filter, even if later rows
				' point at existing files.
				If l_fileinfo.Exists = False Then
					If lb_ShwMsg Then
						MessageBox.Show("The scheduled report [" & l_QueryPath & "] path could not be found." & vbNewLine & _
							"Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler"". ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
					End If
					' After one miss the message stays silent until a later call finds a report
					' file and sets the flag again.
					lb_ShwMsg = False
					GoTo Exit_Function
				End If

				lb_ShwMsg = True
				ls_FilterString = ""
				ls_ParamFieldString = ""
				Select Case FilterNum
					Case 3
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q3Field")), "") & ""
						lb_And = Trim(r_Row("Q3And"))
						' The first row whose field resolves to an easy name ends the loop, so
						' later rows are never read for this filter number.
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 4
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q4Field")), "") & ""
						lb_And = Trim(r_Row("Q4And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 5
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q5Field")), "") & ""
						lb_And = Trim(r_Row("Q5And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 6
						ls_EasyName = Repdeclarations.gf_GetReportFieldEasyName(Trim(r_Row("Q6Field")), "") & ""
						lb_And = Trim(r_Row("Q6And"))
						If ls_EasyName <> "" Then GoTo Next_Loop
					Case 7
						l_FieldWantedExpression = r_Row("Q7FieldWanted") & ""
						lb_And = Trim(r_Row("Q7And"))
						If l_FieldWantedExpression <> "" Then
							l_FieldWanted = gf_GetReportFieldName(l_FieldWantedExpression, l_FieldName_EasyName, l_TableName, l_FieldWantedType)
							' Jumping past the easy-name lookup leaves ls_Type unset, so the
							' Boolean and Integer checks below never match for filters 7 and 8.
							GoTo Continue_Loop
						End If
					Case 8
						l_FieldWantedExpression = r_Row("Q8FieldWanted") & ""
						lb_And = Trim(r_Row("Q8And"))
						If l_FieldWantedExpression <> "" Then
							l_FieldWanted = gf_GetReportFieldName(l_FieldWantedExpression, l_FieldWantedType, l_TableName, l_FieldName_EasyName)
							GoTo Continue_Loop
						End If
				End Select
			Next

			' No row had a field set for this filter number, so nothing is built.
			t_Table = Nothing
			GoTo Exit_Function
Next_Loop:
			ls_Type = ""
			'          Get the physical fieldname from the easyname'
			l_FieldWanted = gf_GetReportFieldName(ls_EasyName, ls_Type, l_TableName, l_FieldName)

			'Create the On <fieldname> in syntax for crystal
Continue_Loop:

			l_ParamField = "{?PARAM" & FilterNum.ToString & "}"
			If ls_Type = "Boolean" Then
				li_Array_Counter = True
			End If

			If ls_Type = "Integer" Then
				i = True
			End If

			' With FilterNum 3 and field F this gives "(F IN {?PARAM3})".
			ls_ParamFieldString = "(" & l_FieldWanted & " IN " & l_ParamField & ")"

			' Only a -1 result keeps the clause; any other value makes the function return an
			' empty string.
			li_CountChar = ff_CheckFilterCrystalNET(l_QueryPath, l_FieldWanted, ls_EasyName)
			If li_CountChar = -1 Then
				' FirstFilled is a Short, so it equals True only when it holds -1; only then does
				' the clause get an OR or AND joiner from the row's And flag, otherwise it is
				' returned bare.
				If FirstFilled = True And ls_ParamFieldString <> "" Then
					If lb_And = False Then
						ls_ParamFieldString = " OR " & ls_ParamFieldString
					ElseIf lb_And = l_B_True Then
						ls_ParamFieldString = " AND " & ls_ParamFieldString
					End If

				End If
			Else
				ls_ParamFieldString = ""
			End If
			ls_FilterString = ls_ParamFieldString

Exit_Function:
			gf_CheckFilterStringTimerParam = ls_FilterString
			Exit Function

		Catch ex As Exception
			gp_ExceptionHandler(ex, False, "BillQuick Agent", True)

		End Try
		gf_CheckFilterStringTimerParam = ls_FilterString
	End Function

	Public Sub gp_EmailInvoices(ByVal l_dtSet_Report As DataSet, ByVal ls_EmailAddresses As String, ByVal skipEmailFlagCheck As Boolean, ByVal Emailbody As String)
		Dim lb_Append As Boolean
		Dim ls_ReportPath As String
		Dim li_Formula_count As Short
		Dim ls_FilterString As String
		Dim lv_ParameterFieldName(0) As String
		Dim lv_ParameterFieldValue(0) As String
		Dim ls_QueryID As String
		Dim ls_ReportName As String
		Dim l_TempDBDir As String
		Dim l_TempDBPwd As String
		Dim li_DBOption As Object
		Dim lb_UsesWinAuth As String
		Dim ls_TmpPwd As String
		Dim ls_UserID As String
		Dim ls_SQLServerName As String
		Dim l_QueryUpdateBQ As Boolean
		Dim ls_CustomFilterString As String
		Dim l_dtSet_ReportCopy As DataSet
		Dim ls_TempEmailAddress As String
		Dim ls_TempEmailBody As String
		Dim ls_EmailBody As String
		Dim skipMsgAndGridCheck As Boolean
		Dim tempView As DataView
		Dim tempView1 As DataView
		Dim tempView2 As DataView
		Dim tempView5 As DataView
		Dim tempView6 As DataView
		Dim tempView7 As DataView

		Try
			' Selection tables left from an earlier call are dropped, so the copy taken per report
			' only holds tables added to ds_Filters during this call.
			If ds_Filters IsNot Nothing Then
				ds_Filters.Tables.Clear()
			End If
			Dim ls_EmailList() As String
			ls_EmailList = Split(ls_EmailAddresses, ",")
			skipMsgAndGridCheck = False
			Dim t_Table As DataTable
			Dim r_Row As DataRow

			t_Table = l_dtSet_Report.Tables("Tab_Report")
			For Each r_Row In t_Table.Rows
				ls_QueryID = Trim(r_Row("QueryID")) & ""
				ls_ReportName = Trim(r_Row("QueryReportName")) & ""
				ls_ReportPath = Trim(r_Row("QueryReportPath")) & ls_ReportName

				l_TempDBDir = r_Row("DBName") & ""
				' A report with its own database decrypts its stored password; without one it
				' falls back to the global database and password.
				If l_TempDBDir <> "" Then
					If Not (IsDBNull(r_Row("DBPwd"))) Then
						l_TempDBPwd = r_Row("DBPwd") & ""
						ls_TmpPwd = DoDecrypt(l_TempDBPwd)
					Else
						ls_TmpPwd = ""
					End If
				Else
					l_TempDBDir = gs_DBDir
					ls_TmpPwd = gs_DBpwd
				End If

				If Not (IsDBNull(r_Row("DBSQLServerName"))) Then
					ls_SQLServerName = r_Row("DBSQLServerName") & ""
				Else
					ls_SQLServerName = ""
				End If
				' An empty server name means a JET database, any other value SQL Server.
				If ls_SQLServerName = "" Then
					li_DBOption = "JET"
				Else
					li_DBOption = "SQL"
				End If

				If Not (IsDBNull(r_Row("UsesWinAuth"))) Then
					lb_UsesWinAuth = r_Row("UsesWinAuth")
				Else
					lb_UsesWinAuth = "1" 'Default to using windows based authentication'
				End If

				If Not (IsDBNull(r_Row("DBSQLUserID"))) Then
					ls_UserID = r_Row("DBSQLUserID") & ""
				Else
					ls_UserID = ""
				End If

				If Not (IsDBNull(r_Row("IsBQDB"))) Then
					l_QueryUpdateBQ = r_Row("IsBQDB")
				Else
					l_QueryUpdateBQ = False
				End If

				lb_Append = False
				' A stored Boolean True comes back as -1.
				If r_Row("QueryAppend") = -1 Then lb_Append = True

				ls_FilterString = ff_FilterString(l_dtSet_Report, ls_ReportPath)

				ls_CustomFilterString = r_Row("QueryString") & ""
				' The saved filter keeps single quotes doubled; they are collapsed back before
				' use.
				ls_CustomFilterString = ls_CustomFilterString.Replace("''", "'")
				If ls_CustomFilterString <> "" Then
					If Len(Trim(ls_FilterString)) > 0 Then
						' QSand picks the joiner: True gives "F AND (custom)", False "F OR
						' (custom)". With no built filter the custom one is used alone in
						' parentheses.
						Select Case r_Row("QSand")
							Case True
								ls_FilterString = ls_FilterString & " AND (" & ls_CustomFilterString & ")"
							Case False
								ls_FilterString = ls_FilterString & " OR (" & ls_CustomFilterString & ")"
						End Select
					Else
						ls_FilterString = "(" & ls_CustomFilterString & ")"
					End If
				End If

				If Not (ds_Filters Is Nothing) Then
					' Work on a copy so ds_Filters keeps all rows for later reports.
					l_dtSet_ReportCopy = ds_Filters.Copy

					If Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
						tempView = l_dtSet_ReportCopy.Tables("_SelectItem1").DefaultView
						' Only rows with Sel not zero reach the report; ToTable keeps the original
						' table name so lookups by name still find it.
						tempView.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem1")
						l_dtSet_ReportCopy.Tables.Add(tempView.ToTable("_SelectItem1"))
					End If

					If Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
						tempView1 = l_dtSet_ReportCopy.Tables("_SelectItem2").DefaultView
						tempView1.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem2")
						l_dtSet_ReportCopy.Tables.Add(tempView1.ToTable("_SelectItem2"))
					End If

					If Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
						tempView2 = l_dtSet_ReportCopy.Tables("_SelectItem3").DefaultView
						tempView2.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem3")
						l_dtSet_ReportCopy.Tables.Add(tempView2.ToTable("_SelectItem3"))
					End If

					If Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
						tempView5 = l_dtSet_ReportCopy.Tables("_SelectItem4").DefaultView
						tempView5.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem4")
						l_dtSet_ReportCopy.Tables.Add(tempView5.ToTable("_SelectItem4"))
					End If

					If Not ds_Filters.Tables("_SelectItem10") Is Nothing Then
						tempView6 = l_dtSet_ReportCopy.Tables("_SelectItem10").DefaultView
						tempView6.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem10")
						l_dtSet_ReportCopy.Tables.Add(tempView6.ToTable("_SelectItem10"))

						' When _SelectItem10 is present, _SelectItem5 is dropped from the copy;
						' _SelectItem11 does the same for _SelectItem6.
						If Not ds_Filters.Tables("_SelectItem5") Is Nothing Then
							l_dtSet_ReportCopy.Tables.Remove("_SelectItem5")
						End If
					End If

					If Not ds_Filters.Tables("_SelectItem11") Is Nothing Then
						tempView7 = l_dtSet_ReportCopy.Tables("_SelectItem11").DefaultView
						tempView7.RowFilter = "Sel <> 0"
						l_dtSet_ReportCopy.Tables.Remove("_SelectItem11")
						l_dtSet_ReportCopy.Tables.Add(tempView7.ToTable("_SelectItem11"))
						If Not ds_Filters.Tables("_SelectItem6") Is Nothing Then
							l_dtSet_ReportCopy.Tables.Remove("_SelectItem6")
						End If
					End If
				End If

				' The filter is saved once per report and put back before each recipient, so every
				' send starts from the same text.
				ls_TempEmailBody = ls_FilterString

				' One report run per recipient: two reports and three addresses make six sends.
				For li_Formula_count = 0 To UBound(ls_EmailList) Step 1
					ls_TempEmailAddress = ""

					ls_TempEmailAddress = ls_EmailList(li_Formula_count)
					If ls_TempEmailAddress = "" Then Continue For

					' The first body line is the address, two tabs, the report name, a tab, then
					' the caller's text.
					ls_EmailBody = ls_TempEmailAddress + vbTab + vbTab
					ls_EmailBody = ls_EmailBody + ls_ReportName + vbTab
					ls_EmailBody = ls_EmailBody + Emailbody + vbNewLine
					ls_EmailBody = ls_EmailBody & "******************************************" & vbNewLine & vbNewLine
					ls_EmailBody = ls_EmailBody & "Report Name:" & ls_ReportName & vbNewLine
					ls_EmailBody = ls_EmailBody & "Date and Time:" & Now & vbNewLine & vbNewLine

					Cursor.Current = Cursors.WaitCursor

					ls_FilterString = ls_TempEmailBody


					Call gp_PrintReportNET(ls_UserID, ls_SQLServerName, lb_UsesWinAuth, l_TempDBDir, li_DBOption, ls_TmpPwd, "Email", ls_ReportPath, ls_FilterString, 0, lv_ParameterFieldName, lv_ParameterFieldValue, ls_EmailBody, lb_Append, "", False, l_QueryUpdateBQ, l_dtSet_ReportCopy, "", True, ls_QueryID, "")
					Cursor.Current = Cursors.Default
				Next
			Next
			t_Table = Nothing

		Catch ex As Exception
			gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
		End Try
	End Sub
#End Region

#End Region

#End Region

End Class
