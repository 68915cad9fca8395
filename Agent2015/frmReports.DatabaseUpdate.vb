' Lets the user point a saved report at a different database, and searches the report file grid.
' ApplyAccess_Click checks the inputs, disables frmAgent.tmrTC and calls fp_UpdateDB. fp_UpdateDB
' reads the report's current settings from dSet's "Qry" table and builds
' ls_ConnectStringForReports from the form's controls. It tests the connection with
' ff_ValidateConnectivity, then writes the new settings back, clears the report's filters and
' saves through OleDbDataAdapter1. On failure or refusal, fp_CancelDBUdate puts the controls and
' connection string back from a saved credential array. The find-row methods pass the toolbar
' search text to clsCustomizeGridControl.
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Data.SqlClient


Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the selected report's stored database settings into sCred and applies the form's new
    ''' choice. Only slots 0 to 5 are used, always in the same order: server, database, user ID,
    ''' Windows-auth flag, stored password, and database type code. fp_CancelDBUdate reads arrays in
    ''' that same layout.
    ''' </summary>
    Private Sub fp_UpdateDB()
        Dim MyRow As DataRow()
        Dim sCred(6) As String
        Dim sDBType As String
        Dim sOldCred() As String = Nothing
        Try
            ' Single quotes are doubled so names containing an apostrophe still match in the
            ' filter expression; for example Q1's becomes Q1''s. Only the first matching row is
            ' used afterwards.
            MyRow = dSet.Tables("Qry").Select("QueryName='" & cmbQueryName.Text.Trim().Replace("'", "''") & "' AND QueryReportName='" & Replace(CStr(lstRepName.SelectedItem), "'", "''") & "'")
            If MyRow.Length > 0 Then
                If IsDBNull(MyRow(0).Item("DBSQLServerName")) = False Then
                    sCred(0) = CType(MyRow(0).Item("DBSQLServerName"), String)
                Else
                    sCred(0) = ""
                End If
                If IsDBNull(MyRow(0).Item("DBName")) = False Then
                    sCred(1) = MyRow(0).Item("DBName") & ""
                Else
                    sCred(1) = ""
                End If

                If IsDBNull(MyRow(0).Item("DBSQLUserID")) = False Then
                    sCred(2) = MyRow(0).Item("DBSQLUserID") & ""
                Else
                    sCred(2) = ""
                End If
                If IsDBNull(MyRow(0).Item("UsesWinAuth")) = False Then
                    sCred(3) = MyRow(0).Item("UsesWinAuth") & ""
                Else
                    sCred(3) = ""
                End If

                If IsDBNull(MyRow(0).Item("DBPwd")) = False Then
                    sCred(4) = MyRow(0).Item("DBPwd") & ""
                Else
                    sCred(4) = ""
                End If
                If IsDBNull(MyRow(0).Item("IsBQDB")) = False Then
                    sCred(5) = MyRow(0).Item("IsBQDB") & ""
                Else
                    sCred(5) = ""
                End If
                ' The snapshot is taken before anything changes. The catch block uses it to roll
                ' the row back and restore the controls; it stays Nothing when no row matched.
                sOldCred = CType(sCred.Clone(), String())
                ' Type codes: 0 plain Access, 1 BQ Access, 2 BQ SQL, 3 the remaining SQL choice.
                ' fp_CancelDBUdate maps these same codes back to the radio buttons.
                If rbUseBQAccessDB.Checked = True Then
                    sDBType = 1
                ElseIf rbUseAccessDB.Checked Then
                    sDBType = 0
                ElseIf rbUseBQSQLDB.Checked Then
                    sDBType = 2
                Else
                    sDBType = 3
                End If
            End If
            ' All three comparisons are on strings. Access types compare txtDBName and SQL types
            ' compare cmbSQLDB. The prompt appears only when the type, database or server differs
            ' from what is stored; for example, going from "0" to "2" asks, while changing only a
            ' password does not.
            If sDBType <> sCred(5) Or If(rbUseAccessDB.Checked Or rbUseBQAccessDB.Checked, txtDBName.Text.Trim, cmbSQLDB.Text.Trim) <> sCred(1) Or txtDBSQLServerName.Text.Trim <> sCred(0) Then
                Dim iResult As DialogResult
                iResult = MessageBox.Show("This operation will clear all the applied filters for this report." & vbNewLine & _
                        "Do you still want to continue?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If iResult = System.Windows.Forms.DialogResult.No Then
                    ' When the user declines, the controls are reset to the row's current values
                    ' and no failure message is shown.
                    fp_CancelDBUdate(sCred, False)
                    Exit Sub
                End If
            End If

            Select Case sDBType
                Case 0, 1
                    ' Both Access codes use the Jet provider with the file path in txtDBName; the
                    ' SQL codes below use SQLOLEDB with either integrated security or a user ID
                    ' and password.
                    ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBName.Text.Trim() & ";Jet OLEDB:Database Password=" & txtPwd.Text.Trim()
                Case 2, 3
                    If chkUseWinAuth.CheckState = CheckState.Checked Then 'Windows Authentication
                        ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim() & ";Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                    Else 'SQL Server Authentication
                        ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim() & ";Initial Catalog=" & cmbSQLDB.Text & ";User ID=" & txtSQLUserID.Text.Trim() & ";Password=" & txtSQLUserPwd.Text.Trim()
                    End If
                Case Else
                    fp_CancelDBUdate(sCred)
            End Select
            ' ff_ValidateConnectivity builds its own connection string from the same controls, so
            ' a failed open restores the previous settings before anything is written to the row.
            If ff_ValidateConnectivity() = False Then
                fp_CancelDBUdate(sCred)
                Exit Sub
            End If
            ' Custom labels and filter combos are reloaded from the new database before the stored
            ' row is touched.
            gp_FillCustomLabelsArrays("ALL", "REPORTS", True, ls_ConnectStringForReports)
            fp_FillFilterByCombos()
            DefInstance.Refresh()
            MyRow(0).BeginEdit()
            ' sCred is reused to hold the new values. The Access branches leave server, user ID
            ' and auth flag empty, and only the SQL branch fills them.
            sCred(0) = ""
            sCred(1) = txtDBName.Text.Trim()
            sCred(2) = ""
            sCred(3) = ""
            sCred(4) = txtPwd.Text.Trim()
            sCred(5) = 0
            If rbUseBQAccessDB.Checked Then
                sCred(5) = 1
            ElseIf rbUseAccessDB.Checked Then
                sCred(5) = 0
            Else
                sCred(0) = txtDBSQLServerName.Text.Trim()
                sCred(1) = cmbSQLDB.Text.Trim()
                sCred(2) = txtSQLUserID.Text.Trim()
                ' Assigning a Boolean to a String slot gives "True" or "False", which is what the
                ' UsesWinAuth test below checks.
                sCred(3) = chkUseWinAuth.Checked
                sCred(4) = txtSQLUserPwd.Text.Trim()
                If rbUseBQSQLDB.Checked Then
                    sCred(5) = 2
                Else
                    sCred(5) = 3
                End If
            End If

            MyRow(0).Item("DBSQLServerName") = sCred(0)
            MyRow(0).Item("DBName") = sCred(1)
            MyRow(0).Item("DBSQLUserID") = sCred(2)
            ' UsesWinAuth is stored as 0 or 1. Any text other than "False" stores 1, including the
            ' empty value left by the Access branches.
            If sCred(3) = "False" Then
                MyRow(0).Item("UsesWinAuth") = 0
            Else
                MyRow(0).Item("UsesWinAuth") = 1
            End If
            ' The password is stored encrypted. When fp_CancelDBUdate restores the settings, it
            ' decrypts this value.
            MyRow(0).Item("DBPwd") = DoEncrypt(sCred(4))
            ' IsBQDB receives the type code as text, for example "2", which is how it is compared
            ' on the next run.
            MyRow(0).Item("IsBQDB") = sCred(5)
            ' These fields are the stored filter settings the confirmation prompt warned about;
            ' filters built against the old database are cleared along with the matching controls
            ' below.
            MyRow(0).Item("Q3From") = ""
            MyRow(0).Item("Q4From") = ""
            MyRow(0).Item("Q5From") = ""
            MyRow(0).Item("Q6From") = ""
            MyRow(0).Item("Q7From") = ""
            MyRow(0).Item("Q8From") = ""
            ' Unbinding the grid stops results from the previous database from staying on screen.
            Grid1.DataSource = Nothing
            txtDiscrete1.Text = "Select Items"
            txtDiscrete2.Text = "Select Items"
            txtDiscrete3.Text = "Select Items"
            txtDiscrete4.Text = "Select Items"
            txtDiscrete5.Text = "Select Items"

            txtDiscrete6.Text = "Select Items"
            cmbField3.Text = ""
            cmbField4.Text = ""
            cmbField5.Text = ""
            cmbField6.Text = ""
            cmbField7.Text = ""
            cmbField8.Text = ""

            chk3.Checked = False
            chk4.Checked = False
            chk5.Checked = False
            chk6.Checked = False
            chk7.Checked = False
            chk8.Checked = False


            ' Each range option is reset to its checked state so the filter panels start fresh.
            optRange1.Checked = True
            optRange2.Checked = True
            optRange3.Checked = True
            optRange4.Checked = True
            optRange5.Checked = True
            optRange6.Checked = True
            ' The edit is ended before Update so the adapter sees the row as modified and writes
            ' it.
            MyRow(0).EndEdit()
            OleDbDataAdapter1.Update(dSet.Tables("Qry"))
            ' After a successful save the snapshot is dropped, so an exception in the reload steps
            ' below only shows a message and does not reject the saved row.
            sOldCred = Nothing
            gp_FillCustomLabelsArrays("ALL", "REPORTS", "True", ls_ConnectStringForReports)
            fp_SetCustLabels()
            fp_GetFilterListNET()

        Catch ex As Exception
            ' With a snapshot, the row's pending edits are rejected and the controls are restored
            ' without saving. Without one, the error came before the row was read or after the
            ' save.
            If sOldCred IsNot Nothing Then
                MyRow(0).RejectChanges()
                fp_CancelDBUdate(sOldCred)
            Else
                MessageBox.Show(ex.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Restores the database radio buttons, credential fields and ls_ConnectStringForReports from
    ''' an array in the sCred layout. Slot 4 is expected in stored form, because it is passed
    ''' through DoDecrypt. sShowMsg is False when the user simply declined the change. Any exception
    ''' during the restore is ignored.
    ''' </summary>
    Private Sub fp_CancelDBUdate(ByVal sCredArr() As String, Optional ByVal sShowMsg As Boolean = True)
        If sShowMsg = True Then
            MessageBox.Show("The database change could not be applied!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Try
            'Cancel the Changes
            If sCredArr(5) = "2" Or sCredArr(5) = "3" Then
                ' Codes "2" and "3" are the SQL types. Any other value, including an empty one,
                ' takes the Access branch, where "0" selects plain Access and anything else
                ' selects BQ Access.
                If sCredArr(5) = "3" Then
                    rbUseSQLDB.Checked = True
                Else
                    rbUseBQSQLDB.Checked = True
                End If
                txtDBSQLServerName.Text = sCredArr(0)
                cmbSQLDB.Text = sCredArr(1)
                txtSQLUserID.Text = sCredArr(2)
                ' Relies on Visual Basic string-to-Boolean conversion, which accepts
                ' "True"/"False" and numeric text such as "0" or "1". Text it cannot convert
                ' throws and is swallowed by the catch below.
                chkUseWinAuth.Checked = sCredArr(3)
                txtSQLUserPwd.Text = DoDecrypt(sCredArr(4))
                If chkUseWinAuth.CheckState = CheckState.Checked Then 'Windows Authentication
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                Else 'SQL Server Authentication
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";User ID='" & txtSQLUserID.Text & "';Password=" & txtSQLUserPwd.Text
                End If
            Else
                If sCredArr(5) = "0" Then
                    rbUseAccessDB.Checked = True
                Else
                    rbUseBQAccessDB.Checked = True
                End If
                txtDBName.Text = sCredArr(1)

                txtPwd.Text = DoDecrypt(sCredArr(4))
                ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBName.Text & ";Jet OLEDB:Database Password=" & txtPwd.Text
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Guards the update: a query name, a report and a database name must be present before
    ''' fp_UpdateDB runs. Exceptions end the handler without a message.
    ''' </summary>
    Private Sub ApplyAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyAccess.Click
        Try
            If cmbQueryName.Text.Trim() = "" Then
                MessageBox.Show("Please select a saved report before applying any database change.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' A Nothing selection compares equal to "" in Visual Basic, so having no report
            ' selected also stops here.
            If lstRepName.SelectedItem = "" Then
                MessageBox.Show("Please select a saved report before applying any database change.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If txtDBName.Text.Trim() = "" Then
                MessageBox.Show("Database name is a required name and cannot be left blank.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtDBName.Focus()
                Exit Sub
            End If


            ' The timer on frmAgent is switched off before the database settings change.
            frmAgent.tmrTC.Enabled = False
            fp_UpdateDB()


        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Opens and closes a throwaway connection built from the current controls to prove the
    ''' credentials work. Under On Error Resume Next a failed Open sets Err instead of throwing, and
    ''' that is checked after the With block. For SQL types, a blank server or database returns
    ''' False at once and focuses the empty field.
    ''' </summary>
    Private Function ff_ValidateConnectivity() As Boolean
        Dim oCNRpt As New OleDb.OleDbConnection
        Dim oCN As OleDb.OleDbConnection
        Dim sServerName As String
        Dim sDBName As String
        Dim sUserName As String
        Dim sPassword As String
        On Error Resume Next
        With oCNRpt
            ' Both SQL radio buttons use SQLOLEDB; every other choice is treated as an Access file
            ' through Jet.
            If rbUseBQSQLDB.Checked = True Or rbUseSQLDB.Checked = True Then
                If txtDBSQLServerName.Text = String.Empty Then
                    MessageBox.Show("Cannot process your request. Please specify a server name.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtDBSQLServerName.Focus()
                    Return False
                End If
                If cmbSQLDB.Text = String.Empty Then
                    MessageBox.Show("Cannot process your request. Please select a database.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    cmbSQLDB.Focus()
                    Return False
                End If
                If chkUseWinAuth.Checked Then 'Windows Authentication
                    oCNRpt.ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text.Trim & ";Integrated Security = SSPI;"
                Else 'SQL Server Authentication
                    oCNRpt.ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & cmbSQLDB.Text.Trim & ";User ID=" & txtSQLUserID.Text.Trim & ";Password=" & txtSQLUserPwd.Text.Trim & ";"
                End If
            Else
                oCNRpt.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & txtDBName.Text.Trim & ";Jet OLEDB:Database Password=" & txtPwd.Text.Trim
            End If
            If oCNRpt.State <> ConnectionState.Open Then oCNRpt.Open()
        End With
        oCN = Nothing
        ' A non-zero Err.Number means some statement since On Error failed, typically Open with
        ' bad credentials or an unreachable server.
        If Err.Number <> 0 Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("The connection to the report database could not be established, Please make sure you have provided correct credentials.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            oCNRpt.Close()
            oCNRpt = Nothing
            ff_ValidateConnectivity = False
            Exit Function
        End If
        oCNRpt.Close()
        oCNRpt = Nothing
        ff_ValidateConnectivity = True
    End Function
    ''' <summary>
    ''' Opens ls_ConnectStringForReports and reads Miscellaneous.VersionNum. Only the exact text
    ''' "16.00" returns True; a database reporting "15.00" shows that version in a message and
    ''' returns False. Any exception returns False with no message.
    ''' </summary>
    Private Function isValidDB() As Boolean
        Dim CN As OleDb.OleDbConnection
        Dim CMD As OleDb.OleDbCommand
        Dim sResult As String
        Try
            CN = New OleDb.OleDbConnection(ls_ConnectStringForReports)
            CN.Open()

            CMD = New OleDb.OleDbCommand("SELECT Miscellaneous.VersionNum From Miscellaneous", CN)
            sResult = CMD.ExecuteScalar
            CMD.Dispose()
            CN.Close()
            CN = Nothing
            If sResult = "16.00" Then
                isValidDB = True
                Exit Function
            End If
            MessageBox.Show("Database indicates version number: " & sResult.Trim & vbCrLf & " You need to convert your Database file to Ver 16.00. " & "Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
            isValidDB = False
        Catch ex As Exception
            If CN IsNot Nothing AndAlso CN.State = ConnectionState.Open Then
                CN.Close()
                CN = Nothing
            End If
            isValidDB = False
        End Try
    End Function
    ''' <summary>
    ''' The user ID and password are used only for SQL Server authentication, so they are disabled
    ''' while Windows authentication is checked.
    ''' </summary>
    Private Sub chkUseWinAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseWinAuth.CheckedChanged
        If chkUseWinAuth.Checked Then
            txtSQLUserID.Enabled = False
            txtSQLUserPwd.Enabled = False
        Else
            txtSQLUserID.Enabled = True
            txtSQLUserPwd.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' For two specific query strings, replaces the table's rows with a fixed list in column 0 and
    ''' returns the same table object. The query text must match exactly, including the trailing
    ''' semicolon; any other query returns the table unchanged.
    ''' </summary>
    Private Function lf_GetValuesIfnotPresentinCombo(ByVal MyData As DataTable, ByVal Query As String) As DataTable
        Dim dRow As DataRow
        Dim sValues() As String
        If Query = "SELECT DISTINCT ProjectStatus FROM Project WHERE ProjectStatus IS NOT NULL ORDER BY ProjectStatus;" Then
            sValues = New String() {"Active", _
            "Archived", _
            "Completed", _
            "Hold", _
            "Inactive", _
            "Main", _
            "Canceled"}
            Dim i As Int16
            ' Existing rows are cleared first, so the result holds only the fixed values, seven
            ' for status and nine for contract type.
            MyData.Clear()
            For i = 0 To sValues.GetUpperBound(0)
                dRow = MyData.NewRow
                dRow.Item(0) = sValues(i)
                MyData.Rows.Add(dRow)
            Next

        End If
        If Query = "SELECT DISTINCT ProjectConType FROM Project WHERE ProjectConType IS NOT NULL ORDER BY ProjectConType;" Then
            Dim j As Int16
            sValues = New String() {"Fixed", _
            "Hourly", _
            "Hourly Not to Exceed", _
            "Marketing", _
            "Overhead", _
            "Percentage", _
            "Recurring", _
            "Recurring With Cap", _
             "Recurring + Expense"}
            MyData.Clear()
            For j = 0 To sValues.GetUpperBound(0)
                dRow = MyData.NewRow
                dRow.Item(0) = sValues(j)
                MyData.Rows.Add(dRow)
            Next

        End If
        Return MyData
    End Function

#Region "Find Row"
    ''' <summary>
    ''' Reads the text property of objTextBox through late binding and passes it, with the field
    ''' names, to clsCustomizeGridControl.SearchInGrid. If an exception occurs, the function returns
    ''' its default value of False.
    ''' </summary>
    Public Function gp_FindRow(ByRef gridName As UltraGrid, ByVal objTextBox As Object, ByVal MatchExact As Boolean, ByVal ParamArray FieldsToSearch() As String) As Boolean
        Try
            Dim ctrlCusGrid As New clsCustomizeGridControl
            gp_FindRow = ctrlCusGrid.SearchInGrid(gridName, objTextBox.text, MatchExact, FieldsToSearch)


        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Searches gridFileList's "File" and "Group" columns for the text in the toolbar's kSearch
    ''' box. An empty grid returns False without searching.
    ''' </summary>
    Function fp_FindRow(Optional ByVal MatchExact As Boolean = False) As Boolean
        Try
            If gridFileList.Rows.Count < 1 Then
                Exit Function
            End If
            Dim gridName As New UltraGrid
            gridName = gridFileList
            ' The search runs against gridFileList itself, so the matched row becomes its active
            ' row.
            fp_FindRow = gp_FindRow(gridName, CType(TB.Tools("kSearch"), TextBoxTool), MatchExact, "File", "Group")
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
            fp_FindRow = False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Trims the search box text and skips the search when the box is empty or still shows the
    ''' placeholder "Search Item...". An active row is required, and it is remembered so it can be
    ''' put back when nothing matches.
    ''' </summary>
    Private Sub txtIDSearch_Validating()

        'Search the correct ID
        'Search Text box should always validate, EXCEPT: when it has been set using the "Clear Search" or "Find" buttons
        CType(TB.Tools("kSearch"), TextBoxTool).Text = CType(TB.Tools("kSearch"), TextBoxTool).Text.Trim
        If CType(TB.Tools("kSearch"), TextBoxTool).Text = "" Then Return
        If CType(TB.Tools("kSearch"), TextBoxTool).Text = "Search Item..." Then Return
        Try

            Dim gridName As New UltraGrid
            gridName = gridFileList

            Dim ActRow As UltraGridRow
            ActRow = gridName.ActiveRow
            If ActRow Is Nothing Then Exit Sub
            ActRow.Selected = True

            'fp_FindRow sets the Active Row to the first matching row
            If fp_FindRow() = False Then
                MessageBox.Show("This Report does not appear to be listed in the currently viewable list", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' When nothing matches, the remembered row is made active and selected again, so
                ' the grid's selection is left as it was before the search.
                gridName.ActiveRow = ActRow
                gridName.ActiveRow.Selected = True
                If ActRow IsNot Nothing Then
                    gridName.ActiveRow = ActRow
                End If
                gridName.ActiveRow.Selected = True

            End If
        Catch exp As Exception
            ' Errors are shown with their stack trace rather than passed to gp_ExceptionHandler.
            MessageBox.Show(exp.Message + vbCrLf + "(" + exp.StackTrace + ")" + vbCrLf, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub


End Class
