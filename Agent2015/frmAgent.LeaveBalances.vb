' Fills the agent form's leave-balance fields for the employee typed or picked in cmbEmp, and
' guards opening of the employee-rules copy dialog. fp_GetVacSicBill first loads the employee's
' stored vacation, sick and holiday allowances and hire date, then runs seven SUM queries over
' TimeEntry. Three of them subtract their totals from those allowances, so the allowance read must
' come first. Each query is built from the same pattern, with two choices: gs_DataProvider picks
' the date-literal style, and chkDateFilter decides whether a TEDate range is added. Every query
' swallows its own exceptions, so a failed step leaves its field unchanged and the later steps
' still run.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports ADODB
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the allowances, then computes available vacation, sick and holiday hours plus
    ''' comp-time earned, comp-time used, overtime and extra-work totals into the form's text
    ''' fields. gp_GetActivityDefaults runs before any query that embeds gs_DefaultGENVAC,
    ''' gs_DefaultGENSICK, gs_DefaultGENHOL or gs_DefaultGENCOMP.
    ''' </summary>
    Private Sub fp_GetVacSicBill()

        Dim iRs As OleDbDataReader
        Dim iSQL As String
        Dim DateHired As Date
        ' Untyped, so these hold Object. They start as date strings, but xdate2 may later hold a
        ' Date value.
        Dim xdate1, xdate2

        Call gp_GetActivityDefaults(cnGlobal)
        xdate1 = Trim(CStr(datefrom.Value.Date))
        xdate2 = Trim(CStr(dateto.Value.Date))

        ' The first query concatenates this ID after gf_CleanString. Every later query passes it
        ' as an OleDb parameter instead.
        Dim sEmpID As String = Trim(cmbEmp.Text)

        'Get the Default Sick & Vac Time
        iSQL = "SELECT EmpSick, EmpVac,EmpHol, EmpDateHired FROM Employee WHERE EmployeeID = '" & gf_CleanString(sEmpID) & "'"

        ' Any exception is caught and dropped here. The Finally still closes whichever reader was
        ' opened.
        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            iRs = cmd.ExecuteReader()

            ' If no employee row matches, the loop never runs and the allowance labels stay at the
            ' "0" and today's date set here. The balance steps below then subtract from zero.
            txtVAC.Text = "0"
            txtSic.Text = "0"
            txtHol.Text = "0"
            txtHireDate.Text = FormatDateTime(Now, DateFormat.ShortDate)
            ' EmployeeID is expected to match at most one row. If several match, the values from
            ' the last row read remain.
            While iRs.Read

                If IsDBNull(iRs("EmpVac")) = True Then
                    txtVAC.Text = "0"
                Else
                    ' Concatenating with "" turns the field value into text before CStr. The
                    ' number is kept as text, and later steps read it back with Val.
                    txtVAC.Text = CStr(iRs("EmpVac") & "")
                End If

                If IsDBNull(iRs("EmpSick")) = True Then
                    txtSic.Text = "0"
                Else
                    txtSic.Text = CStr(iRs("EmpSick") & "")
                End If

                If IsDBNull(iRs("EmpHol")) = True Then
                    txtHol.Text = "0"
                Else
                    txtHol.Text = CStr(iRs("EmpHol") & "")
                End If

                ' A hire date that is NULL or not parseable as a date shows today's date instead.
                If IsDBNull(iRs("EmpDateHired")) = False And IsDate(iRs("EmpDateHired")) = True Then
                    If Not IsDBNull(iRs("EmpDateHired")) Then
                        DateHired = CDate(iRs("EmpDateHired") & "")
                    Else
                        DateHired = DateAdd(DateInterval.DayOfYear, (-1 * DatePart(DateInterval.DayOfYear, Now) + 1), Now)
                    End If
                    txtHireDate.Text = FormatDateTime(DateHired, DateFormat.ShortDate)
                Else
                    txtHireDate.Text = FormatDateTime(Now, DateFormat.ShortDate)
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs IsNot Nothing Then iRs.Close()
            iRs = Nothing
        End Try


        ' With the filter off, the end date is forced to today and dateto is reset to match. The
        ' unfiltered queries below use no dates, so this only changes what the form shows.
        If chkDateFilter.CheckState = CheckState.Checked Then
            xdate2 = Trim(CStr(dateto.Value.Date))
        Else
            xdate2 = Now.Date
            dateto.Value = Now.Date
        End If

        'Now Calculate Employee's Vacation time Available

        Dim iRs2 As OleDbDataReader

        ' UCase makes the provider test case-insensitive. "SQL" selects quoted date literals. Any
        ' other value is treated as Access and gets #-delimited dates. The two unfiltered
        ' statements are identical.
        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS VacTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENVAC & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS VacTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENVAC & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                ' BETWEEN includes both ends, so entries dated exactly xdate1 or xdate2 are
                ' counted. Both ends pass through MakeUSDATE before being embedded as literals.
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else     ' Access Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS VacTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENVAC & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS VacTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENVAC & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                ' Same range as the SQL branch, but Access needs date literals wrapped in #
                ' instead of quotes.
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            ' OleDb binds parameters by position to each ?, not by name. Each statement has
            ' exactly one ?, which this value fills.
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs2 = cmd.ExecuteReader()

            ' SUM with no GROUP BY yields one row, and its value is NULL when no entries match. In
            ' that case the full allowance is shown as available.
            While iRs2.Read
                If IsDBNull(iRs2("VacTime")) = True Then
                    txtAVac.Text = txtVAC.Text
                Else
                    ' Val reads the allowance text as a number, and non-numeric text becomes 0.
                    ' For example, an allowance of "80" minus 24 summed vacation hours gives 56,
                    ' which is stored as the text "56".
                    txtAVac.Text = CStr(Val(txtVAC.Text) - iRs2("VacTime")) & ""
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs2 IsNot Nothing Then iRs2.Close()
            iRs2 = Nothing
        End Try



        'Now Calculate Employee's Sick time Available
        Dim iRs3 As OleDbDataReader

        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database

            ' Same structure as the vacation step, but it filters on gs_DefaultGENSICK and is
            ' reduced against txtSic.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS SicTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENSICK & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS SicTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENSICK & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else   ' Access Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS SicTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENSICK & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS SicTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENSICK & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If
        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs3 = cmd.ExecuteReader()

            While iRs3.Read
                If IsDBNull(iRs3("SicTime")) = True Then
                    txtASic.Text = txtSic.Text
                Else
                    txtASic.Text = CStr(Val(txtSic.Text) - iRs3("SicTime")) & ""
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs3 IsNot Nothing Then iRs3.Close()
            iRs3 = Nothing
        End Try

        'Now Calculate Employee's Holiday time Available
        Dim iRs4 As OleDbDataReader

        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database

            ' Holiday follows the same pattern against gs_DefaultGENHOL and txtHol.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS HolTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENHOL & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS HolTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENHOL & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else   '  Access Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS HolTime " & _
                        " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENHOL & "'" & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS HolTime " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENHOL & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs4 = cmd.ExecuteReader()

            While iRs4.Read
                If IsDBNull(iRs4("HolTime")) = True Then
                    txtAHol.Text = txtHol.Text
                Else
                    ' Available holiday is the allowance minus the summed holiday hours. A result
                    ' below zero is shown as is.
                    txtAHol.Text = CStr(Val(txtHol.Text) - iRs4("HolTime")) & ""
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs4 IsNot Nothing Then iRs4.Close()
            iRs4 = Nothing
        End Try

        'Now Get Comp Time Avail        
        Dim iRs5 As OleDbDataReader

        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database

            ' Comp time earned is chosen by a flag column, not an ActivityID. CStr(-1) embeds -1,
            ' the value VB and Access use for True. The result is a plain total and is not
            ' subtracted from any allowance.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS CompTimeA " & _
                        " FROM TimeEntry WHERE TECompTime=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS CompTimeA " & _
                        " FROM TimeEntry WHERE TECompTime=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else  'Access Database
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS CompTimeA " & _
                        " FROM TimeEntry WHERE TECompTime=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS CompTimeA " & _
                        " FROM TimeEntry WHERE TECompTime=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs5 = cmd.ExecuteReader()

            While iRs5.Read
                If IsDBNull(iRs5("CompTimeA")) = True Then
                    ' No matching entries gives NULL from SUM, which is shown as "0" rather than
                    ' kept from a previous employee.
                    txtComAvail.Text = "0"
                Else
                    txtComAvail.Text = CStr(iRs5("CompTimeA"))
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs5 IsNot Nothing Then iRs5.Close()
            iRs5 = Nothing
        End Try

        'Now Calculate Employee's Comp time Used	
        Dim iRs6 As OleDbDataReader

        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database

            ' Comp time used is chosen by the gs_DefaultGENCOMP activity. It is shown next to comp
            ' time earned, and the two are not netted against each other here.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS CompTimeU " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS CompTimeU " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else  ' Access Database
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS CompTimeU " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS CompTimeU " & _
                        " FROM TimeEntry "
                iSQL = iSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'"
                iSQL = iSQL & " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs6 = cmd.ExecuteReader()

            While iRs6.Read
                If IsDBNull(iRs6("CompTimeU")) = True Then
                    txtComUsed.Text = "0"
                Else
                    ' CStr on the summed value gives its default text form. No rounding or number
                    ' format is applied.
                    txtComUsed.Text = CStr(iRs6("CompTimeU"))
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs6 IsNot Nothing Then iRs6.Close()
            iRs6 = Nothing
        End Try

        'Now Calculate Over Time
        Dim iRs7 As OleDbDataReader
        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database
            ' Overtime sums entries whose TEOT flag equals -1, with the same date-range rule as
            ' the other steps.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS OverTime " & _
                        " FROM TimeEntry WHERE TEOT=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS OverTime " & _
                        " FROM TimeEntry WHERE TEOT=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else ' Access Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS OverTime " & _
                        " FROM TimeEntry WHERE TEOT=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS OverTime " & _
                        " FROM TimeEntry WHERE TEOT=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs7 = cmd.ExecuteReader()

            While iRs7.Read
                If IsDBNull(iRs7("OverTime")) = True Then
                    txtOTime.Text = "0"
                Else
                    txtOTime.Text = CStr(iRs7("OverTime"))
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs7 IsNot Nothing Then iRs7.Close()
            iRs7 = Nothing
        End Try

        'Now Calculate Extra Work
        Dim iRs8 As OleDbDataReader

        If UCase(gs_DataProvider) = "SQL" Then   ' SQL Database
            ' Extra work sums entries flagged with TEXtraWork = -1 in the same way.
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS ExtraWork " & _
                        " FROM TimeEntry WHERE TEXtraWork=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS ExtraWork " & _
                        " FROM TimeEntry WHERE TEXtraWork=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN '" & MakeUSDATE(xdate1) & "' AND '" & MakeUSDATE(xdate2) & "';"
            End If
        Else  ' Access Database

            If chkDateFilter.CheckState = CheckState.Unchecked Then
                'No Data Range
                iSQL = "SELECT SUM(AHours) AS ExtraWork " & _
                        " FROM TimeEntry WHERE TEXtraWork=" & CStr(-1) & _
                        " AND  EmployeeID=?"
            Else
                iSQL = "SELECT SUM(AHours) AS ExtraWork " & _
                        " FROM TimeEntry WHERE TEXtraWork=" & CStr(-1) & _
                        " AND  EmployeeID=?"
                iSQL = iSQL & " AND TEDate BETWEEN #" & MakeUSDATE(xdate1) & "# AND #" & MakeUSDATE(xdate2) & "#;"
            End If
        End If

        Try
            Dim cmd As New System.Data.OleDb.OleDbCommand(iSQL, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeID", sEmpID)
            iRs8 = cmd.ExecuteReader()

            While iRs8.Read
                ' As in the earlier flag-based steps, NULL means no matching entries and shows as
                ' "0".
                If IsDBNull(iRs8("ExtraWork")) = True Then
                    txtXTime.Text = "0"
                Else
                    txtXTime.Text = CStr(iRs8("ExtraWork"))
                End If
            End While

            cmd.Dispose()
            cmd = Nothing
        Catch ex As Exception
        Finally
            If iRs8 IsNot Nothing Then iRs8.Close()
            iRs8 = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Opens frmEmpRules only when the AGENT table already has at least one row, because copying
    ''' rules needs a saved source. ConAG must already be open, since the command is executed
    ''' directly on it.
    ''' </summary>
    Private Sub cmdMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim myCommand As OleDbCommand
        Dim myTotal As Integer
        Dim scalerValue As Object

        ' Count(*) always returns one non-NULL value, so scalerValue is never DBNull here.
        myCommand = New OleDbCommand("SELECT Count(*) FROM AGENT", ConAG)

        scalerValue = myCommand.ExecuteScalar()
        ' The scalar result arrives as an Object and is converted implicitly to Integer on
        ' assignment.
        myTotal = scalerValue

        ' Zero rows shows an explanatory message and returns without opening the dialog.
        If myTotal <= 0 Then
            Dim sMsg As String
            sMsg = "Please save the setting of at least one employee"
            sMsg = sMsg & vbCrLf & "so that you can copy the employee rules."
            MessageBox.Show(sMsg, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        Else
            ' Load frmEmpRules form
            Dim frmEmpCopy As New frmEmpRules
            ' Shown modally, so this handler does not finish until the rules dialog is closed.
            frmEmpCopy.ShowDialog()
        End If

    End Sub

End Class
