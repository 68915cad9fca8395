' Provides report helpers: phone number formatting, filling the shared formula-name and
' formula-value arrays with labels built from the custom label arrays, finding the current fiscal
' year start date and the default first day of the week, and opening a database connection
' described by a report record before passing it to gp_selStaticDate. The label loader writes
' module-level arrays and then sets gi_PrintFormulasLoaded, so the custom label arrays must
' already be filled when it runs. The connection wrapper reads its settings from the data reader
' when one is given, otherwise from the data row, and closes the connection once the static date
' call returns.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft
Imports System.Windows.Forms

Partial Module Repdeclarations
	
	''' <summary>
	''' Formats a string of bare digits. A 10-character value "5551234567" with prefix "Tel "
	''' becomes "Tel (555) 123-4567", and a 7-character value "1234567" becomes "Tel 123-4567". Any
	''' other length comes back unchanged and without the prefix.
	''' </summary>
	Friend Function FormatPhoneNumber(ByVal ls_PhoneNumber As String, ByVal PrefixText As String) As String
		FormatPhoneNumber = ""
		
		' If a step raises an error, execution moves on to the next line, so the input is returned
		' as it stood.
		On Error Resume Next
		' Empty input returns the empty string set just above.
		If ls_PhoneNumber = "" Then Exit Function
		
		' Len counts every character, so input that already holds spaces, dashes or brackets
		' matches neither case and passes through unformatted.
		Select Case Len(ls_PhoneNumber)
			Case 10
                ls_PhoneNumber = PrefixText & "(" & VB.Left(ls_PhoneNumber, 3) & ") " & Mid(ls_PhoneNumber, 4, 3) & "-" & VB.Right(ls_PhoneNumber, 4)
			Case 7
                ls_PhoneNumber = PrefixText & VB.Left(ls_PhoneNumber, 3) & "-" & VB.Right(ls_PhoneNumber, 4)
		End Select
		
		FormatPhoneNumber = ls_PhoneNumber
	End Function
	
	'********************************************************************************************
	'Description:  This function loads the custom labels for print formulas
	
	'Parameters: NA
	
	'Returns:    NA
	'********************************************************************************************
	Friend Sub fp_LoadCustomLabelArrays()
		
		' The same index is used for the name and the value, so gs_FormulaName(i) always pairs
		' with gs_FormulaValue(i). The 34 entries fill indices 0 to 33, so both arrays need at
		' least that many slots.
		Dim li_ar_index As Short
		
		li_ar_index = 0
		gs_FormulaName(li_ar_index) = "LABEL_ACTIVITY_ID"
		' Index 0 of each custom label array holds the base label. If gs_ActivityCode_CusLabels(0)
		' is "Task", the value is "Task ID".
		gs_FormulaValue(li_ar_index) = gs_ActivityCode_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(0)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_ID"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_BALANCE"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(0) & " " & "Balance"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_INFORMATION"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(0) & " " & "Information"
		li_ar_index = li_ar_index + 1
		
		' Gives the same text as LABEL_CLIENT_ID, so formulas spelled either way receive a value.
		gs_FormulaName(li_ar_index) = "LABEL_CLIENTID"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EXPID"
		gs_FormulaValue(li_ar_index) = gs_ExpenseCode_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_BALANCE"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " " & "Balance"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_INFORMATION"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " " & "Information"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECTID"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		' Same value as LABEL_PROJECTID; only the formula name differs.
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_ID_H"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_MANAGER"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " Manager"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_NAME"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " Name"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_NAME_AND_ADDRESS"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " Name and Address"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_NAME_H"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " " & "Name"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_PHASE"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " " & "Phase"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_CITY"
        gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(0) & " " & "City"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(0)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_NAME"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(0) & " " & "Name"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_NAME_ADDRESS"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(0) & " " & "Name and Address"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_TITLE"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(0) & " " & "Title"
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEEID"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(0) & " ID"
		li_ar_index = li_ar_index + 1
		
		' The company entries read indices 1 and 2, not index 0.
		gs_FormulaName(li_ar_index) = "LABEL_COMPANY_MST"
		gs_FormulaValue(li_ar_index) = gs_Company_CusLabels(1)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_COMPANY_MET"
		gs_FormulaValue(li_ar_index) = gs_Company_CusLabels(2)
		li_ar_index = li_ar_index + 1
		
		' The OTHER entries copy the project and client labels at indices 1 to 3 as they stand,
		' with no suffix added.
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_OTHER1"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(1)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_OTHER2"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(2)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_PROJECT_OTHER3"
		gs_FormulaValue(li_ar_index) = gs_Project_CusLabels(3)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_OTHER1"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(1)
		li_ar_index = li_ar_index + 1
		
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_OTHER2"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(2)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_CLIENT_OTHER3"
		gs_FormulaValue(li_ar_index) = gs_Client_CusLabels(3)
		li_ar_index = li_ar_index + 1
		
		' Employee OTHER labels come from indices 3 to 5, unlike the project and client ones,
		' which use 1 to 3.
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_OTHER1"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(3)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_OTHER2"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(4)
		li_ar_index = li_ar_index + 1
		
		gs_FormulaName(li_ar_index) = "LABEL_EMPLOYEE_OTHER3"
		gs_FormulaValue(li_ar_index) = gs_Employee_CusLabels(5)
		li_ar_index = li_ar_index + 1
		
		' Set only after every entry above is written, so it marks the arrays as complete.
		gi_PrintFormulasLoaded = True
		
	End Sub
	
	''' <summary>
	''' Moves the stored start date's month and day into the current year and steps back one year if
	''' that lands after today. With a stored Apr 1 and today Feb 15, 2024, Apr 1, 2024 is in the
	''' future, so Apr 1, 2023 is returned.
	''' </summary>
	Public Function gf_GetCurrentFiscalYearStartDate(ByVal pStoredStartDate As String) As String
		
		'This function returns the start date of Fiscal Year
		Dim lds_StartDate As String
		
		lds_StartDate = "01/01/" & VB.Year(VB.Today)
		' Any exception is swallowed. If it occurs after the stored value is copied in, the stored
		' string is returned exactly as given.
		Try
			
			If pStoredStartDate = "" Then
				lds_StartDate = "01/01/" & VB.Year(VB.Today)
			Else
				lds_StartDate = pStoredStartDate
				' These two culture patterns put the day first, so the string is built day first
				' for CDate to read back. Every other pattern is built as a date in the current culture's format.
				If System.Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern = "d/MM/yyyy" Then
	                ' The day-first string is rebuilt in the same pattern so that CDate below
	                ' reads it back in the current culture.
	                lds_StartDate = CDate(lds_StartDate).Day & "/" & CDate(lds_StartDate).Month & "/" & VB.Year(VB.Today)
				ElseIf System.Globalization.DateTimeFormatInfo.CurrentInfo.ShortDatePattern = "d.M.yyyy" Then 
	                lds_StartDate = CDate(lds_StartDate).Day & "." & CDate(lds_StartDate).Month & "." & VB.Year(VB.Today)
				Else
	                ' DateSerial returns a Date, which becomes a string in the current culture's
	                ' format on assignment. A stored Feb 29 in a non-leap year rolls over to Mar
	                ' 1.
	                lds_StartDate = DateSerial(VB.Year(VB.Today), CDate(lds_StartDate).Month, CDate(lds_StartDate).Day)
				End If
				
				'If FY start is in the future change it to last Year start
				If CDate(lds_StartDate) > VB.Today Then
					' The Date result is stored back as a string, so the returned value follows
					' the current culture's date format.
					lds_StartDate = DateAdd(Microsoft.VisualBasic.DateInterval.Year, -1, CDate(lds_StartDate))
				End If
			End If
			
		Catch ex As Exception
		End Try
		
		gf_GetCurrentFiscalYearStartDate = lds_StartDate
		
	End Function
	
	''' <summary>
	''' Maps the WEEK/WEEKBEGINDAY setting to "1" to "7" with Sunday as "1". For example, "Monday "
	''' is trimmed and lowercased to "monday", which gives "2". A blank or unrecognised value gives
	''' "1".
	''' </summary>
	Public Function gf_GetDefaultWeekBeginDay(ByRef conn As OleDbConnection) As String


        ' This Function returns 1 = Sunday 2= Monday .....
        Dim strTemp As String
        Dim lsWeekBeginDay As String

        ' Appending "" turns a Nothing result into an empty string, so the Trim below does not
        ' fail.
        strTemp = gf_GetSettings(conn, "WEEK", "WEEKBEGINDAY") & ""

        If strTemp.Trim.Length = 0 Then strTemp = "SUNDAY"

        lsWeekBeginDay = strTemp.Trim.ToLower

        ' WeekdayName returns names in the current culture, so the stored day name must be in that
        ' language to match.
        If lsWeekBeginDay = WeekdayName(1, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "1"
        ElseIf lsWeekBeginDay = WeekdayName(2, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "2"
        ElseIf lsWeekBeginDay = WeekdayName(3, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "3"
        ElseIf lsWeekBeginDay = WeekdayName(4, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "4"
        ElseIf lsWeekBeginDay = WeekdayName(5, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "5"
        ElseIf lsWeekBeginDay = WeekdayName(6, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "6"
        ElseIf lsWeekBeginDay = WeekdayName(7, False, FirstDayOfWeek.Sunday).ToLower Then
            gf_GetDefaultWeekBeginDay = "7"
        Else
            gf_GetDefaultWeekBeginDay = "1"
        End If


		
	End Function
	''' <summary>
	''' Builds a connection from the report record's database fields, opens it and passes it to
	''' gp_selStaticDate. That call may set the two ByRef date objects. If the call exits early, the
	''' dates are left as the caller passed them.
	''' </summary>
	Public Sub gp_selStaticDateWrapper(ByVal Ps_Freq As String, ByRef ld_StaticStartDate As Object, ByRef ld_StaticEndDate As Object, ByRef dReader As OleDbDataReader, ByRef dRow As DataRow)
		
		Dim l_conn As OleDbConnection
		Dim l_ConnString As String
		Dim lsDBPwd As String
		Dim lsDBPath As String
		
		Dim lsDBServer As Object
		Dim lsDBType As Object
		Dim lsDBSQLUserID As Object
		Dim lsDBUseWinAuth As Object
		
		Dim lbIsIQMSDB As Boolean
		Dim lsQueryReportFullName As String
		Dim lsTempString As String
		
		If Not dReader Is Nothing Then
			lsQueryReportFullName = Trim(dReader.Item("QueryReportPath")) & Trim(dReader.Item("QueryReportName")) & ""
			lsDBPath = dReader.Item("DBName") & ""
			' An empty DBName falls back to gs_DBDir and gs_DBpwd. Otherwise a stored password is
			' passed through DoDecrypt, and a null one gives an empty password.
			If lsDBPath <> "" Then
				If Not IsDBNull(dReader.Item("DBPwd")) Then
					lsTempString = dReader.Item("DBPwd") & ""
					lsDBPwd = DoDecrypt(lsTempString)
				Else
					lsDBPwd = ""
				End If
			Else
				lsDBPath = gs_DBDir
				lsDBPwd = gs_DBpwd
			End If
			
			If Not IsDBNull(dReader.Item("DBSQLServerName")) Then
				lsDBServer = dReader.Item("DBSQLServerName") & ""
			Else
				lsDBServer = ""
			End If
			
			' The presence of a server name alone decides between SQL Server and a Jet file.
			If lsDBServer = "" Then
				lsDBType = "JET"
			Else
				lsDBType = "SQL"
			End If
			
			If Not IsDBNull(dReader.Item("UsesWinAuth")) Then
				lsDBUseWinAuth = dReader.Item("UsesWinAuth")
			Else
				' A null UsesWinAuth defaults to "1", which selects integrated security below.
				lsDBUseWinAuth = "1"
			End If
			
			If Not IsDBNull(dReader.Item("DBSQLUserID")) Then
				lsDBSQLUserID = dReader.Item("DBSQLUserID") & ""
			Else
				lsDBSQLUserID = ""
			End If
			
			If Not IsDBNull(dReader.Item("IsBQDB")) Then
				lbIsIQMSDB = dReader.Item("IsBQDB")
			Else
				lbIsIQMSDB = False
			End If
		Else
			' Same reads as the reader branch. In this branch dRow must not be Nothing.
			lsQueryReportFullName = Trim(dRow.Item("QueryReportPath")) & Trim(dRow.Item("QueryReportName")) & ""
			lsDBPath = dRow.Item("DBName") & ""
			If lsDBPath <> "" Then
				If Not IsDBNull(dRow.Item("DBPwd")) Then
					lsTempString = dRow.Item("DBPwd") & ""
					lsDBPwd = DoDecrypt(lsTempString)
				Else
					lsDBPwd = ""
				End If
			Else
				lsDBPath = gs_DBDir
				lsDBPwd = gs_DBpwd
			End If
			
			If Not IsDBNull(dRow.Item("DBSQLServerName")) Then
				lsDBServer = dRow.Item("DBSQLServerName") & ""
			Else
				lsDBServer = ""
			End If
			
			If lsDBServer = "" Then
				lsDBType = "JET"
			Else
				lsDBType = "SQL"
			End If
			
			If Not IsDBNull(dRow.Item("UsesWinAuth")) Then
				lsDBUseWinAuth = dRow.Item("UsesWinAuth")
			Else
				lsDBUseWinAuth = "1"
			End If
			
			If Not IsDBNull(dRow.Item("DBSQLUserID")) Then
				lsDBSQLUserID = dRow.Item("DBSQLUserID") & ""
			Else
				lsDBSQLUserID = ""
			End If
			
			If Not IsDBNull(dRow.Item("IsBQDB")) Then
				lbIsIQMSDB = dRow.Item("IsBQDB")
			Else
				lbIsIQMSDB = False
			End If
		End If
		
		
		' Only reached when DBName is empty and gs_DBDir is also empty.
		If lsDBPath = "" Then Exit Sub
		
		l_conn = New OleDbConnection
		Select Case VB.UCase(lsDBType)
			Case "SQL"
				' Any UsesWinAuth value other than "0" selects integrated security, so no user ID
				' or password is needed.
				If lsDBUseWinAuth <> "0" Then
					If lsDBServer = "" Or lsDBPath = "" Then Exit Sub
					l_ConnString = "Provider=SQLOLEDB;Data Source=" & lsDBServer & ";Initial Catalog=" & lsDBPath & ";Integrated Security = SSPI;"
				Else
					' With SQL logins, a missing server, catalog, user ID or password returns
					' without opening anything.
					If lsDBServer = "" Or lsDBPath = "" Or lsDBSQLUserID = "" Or lsDBPwd = "" Then Exit Sub
					l_ConnString = "Provider=SQLOLEDB;Data Source=" & lsDBServer & ";Initial Catalog=" & lsDBPath & ";User ID=" & lsDBSQLUserID & ";Password=" & lsDBPwd
				End If
			Case Else
				' In the Jet case, lsDBPath is used as the database file path.
				l_ConnString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lsDBPath & ";Jet OLEDB:Database Password=" & lsDBPwd
		End Select
		
		l_conn.ConnectionString = l_ConnString
		' The connection was just created, so it is closed here. A failed Open throws to the
		' caller, because no handler is present.
		If l_conn.State <> ConnectionState.Open Then
			l_conn.Open()
		End If
		
		
		
		gp_selStaticDate(Ps_Freq, ld_StaticStartDate, ld_StaticEndDate, l_conn)
		
		' Only reached if gp_selStaticDate returns normally.
		l_conn.Close()
		
		
	End Sub
	
End Module
