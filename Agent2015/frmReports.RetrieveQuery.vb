' Loads a saved report query, chosen by the query-name combo and the selected report name, back
' into the reports form. It reloads the saved-query and schedule tables and finds the matching
' row. It then points the form at that row's report folder, rebuilds the database connection from
' the stored settings, and fills the filter controls and the schedule and email options.
' Range-type date filters are recalculated and written back to the row. The Qry table is saved
' through OleDbDataAdapter1 at the end. Several exits leave the form partly filled, and those
' exits skip that final save.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb
Imports Agent2015.Repdeclarations
Imports Agent2015.GenDeclerations
Imports Agent2015.mdlStandard
Imports Agent2015.clsEMail

Imports Infragistics.Win.UltraWinGrid
Partial Public Class frmReports
	Inherits System.Windows.Forms.Form

    Private Sub fp_RetrieveQuery()
        ' With On Error Resume Next, a line that throws is skipped and the next line runs. If no
        ' saved row matches, loading stops right after the lookup, and controls not
        ' reset by fp_Clear keep whatever they held before.
        On Error Resume Next

        Dim lb_ForceRedraw As Boolean, lb_ForceUpdate As Boolean
        Dim li_CheckBox As Short

        Dim ls_Password As String
        Dim ls_GroupID As String
        Dim sNewDBName As String
        Dim sReportPath As String
        Dim lstr_DeviceType As String

        lb_ForceRedraw = False
        lb_ForceUpdate = True

        ' Appending "" turns a Nothing value into an empty string. An empty name still clears the
        ' form and skips all loading, but it still reaches the adapter update at the end.
        lstr_DeviceType = Trim(cmbQueryName.Text) & ""

        ' The flag is True only while fp_Clear runs and is reset before any loading, so nothing
        ' later in this method runs with it set.
        fb_FromCombo = True
        Call fp_Clear()

        fb_FromCombo = False
        If lstr_DeviceType <> "" Then

            ' Each table is cleared before Fill so rows from the previous load are not added a
            ' second time and the lookup sees what is currently saved.
            dSet.Tables("Qry").Clear()

            OleDbDataAdapter1.Fill(dSet.Tables("Qry"))

            dSet.Tables("Autorunstng").Clear()

            fa_Autorunstng.Fill(dSet, "Autorunstng")

            ' Single quotes are doubled because both values sit inside quoted literals of a
            ' DataTable filter expression. For example, a name Q'1 becomes 'Q''1'. The row must
            ' match both the query name and the report selected in lstRepName.
            Dim FoundQueryrows As DataRow() = dSet.Tables("Qry").Select("QueryName='" & lstr_DeviceType.Replace("'", "''") & "'" & " AND QueryReportName='" & CStr(lstRepName.SelectedItem & "").Replace("'", "''") & "'")
            ' With no match, the method leaves before the final adapter update, so nothing is
            ' saved.
            If FoundQueryrows Is Nothing OrElse FoundQueryrows.Length = 0 Then Exit Sub
            ' This QueryID value is replaced by GroupID just below, so the schedule lookup later
            ' filters on the GroupID value.
            ls_GroupID = FoundQueryrows(0).Item("QueryID") & ""

            Dim lb_SQL As Boolean

            If FoundQueryrows.Length > 0 Then

                ls_GroupID = FoundQueryrows(0).Item("GroupID") & ""
                sReportPath = FoundQueryrows(0).Item("QueryReportpath") & ""

                ' When the folder exists it becomes gs_ReportDir. The report list is only rebuilt
                ' when the folder differs from fs_QueryReportPath, the folder loaded last, so
                ' reopening queries from the same folder does not refill the list.
                If Directory.Exists(sReportPath) Then
                    gs_ReportDir = sReportPath
                    If fs_QueryReportPath = sReportPath Then
                    Else
                        ' check if the folder has any sub directories
                        If UBound(Directory.GetDirectories(sReportPath)) < 0 Then
                            ' does not have any sub folders
                            IsSubDir_Reports = False
                            fp_FillReportList(sReportPath)
                        Else
                            ' folder has sub folders
                            IsSubDir_Reports = True
                            ' Selection-change events are switched off while the group grid is
                            ' filled, so filling it does not run the selection handler. They are
                            ' switched back on afterwards.
                            gridFileList.EventManager.SetEnabled(GridEventIds.AfterSelectChange, False)

                            Call f_subFillReportGrps(sReportPath)
                            gridFileList.EventManager.SetEnabled(GridEventIds.AfterSelectChange, True)
                        End If
                        ' Recording the folder here is what lets the next load with the same path
                        ' skip the refill.
                        fs_QueryReportPath = sReportPath

                    End If

                Else
                    ' so the report path is not there..
                    If fs_QueryReportPath <> sReportPath Then
                        ' This branch runs only when the stored folder is missing and differs from
                        ' the folder the form currently uses. Answering No ends loading, and the
                        ' connection and filters stay as fp_Clear left them.
                        If MessageBox.Show("The location for the memorized report [ " & lstr_DeviceType & " ] is not correct. " & vbCrLf & _
                          "The location of the memorized report is also different to that of currently set report folder. " & vbCrLf & _
                          "Would you like to update the location to that of report folder selected", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            If MessageBox.Show("Would you like to do it for the current report or the whole group." & vbCrLf & _
                               "Press yes for the whole group, no to current report.", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                                ' update whole report group
                                fp_UpdateLocation("")
                            Else
                                ' update only the selected report form the tree
                                fp_UpdateLocation(lstRepName.SelectedItem)
                            End If
                            ' After relocation the form's current folder stands in for the missing
                            ' one for the rest of this load.
                            sReportPath = fs_QueryReportPath
                        Else
                            Exit Sub
                        End If
                    Else
                        ' The stored folder is missing but equals the current folder, so no
                        ' relocation is possible, and loading stops.
                        MessageBox.Show("The location for the memorized report [ " & lstr_DeviceType & " ] is not correct. Please make sure the report is present in correct location.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                ' IsBQDB picks the database kind, from 0 to 3. A value outside 0 to 3 matches no
                ' Case, which leaves the source controls as fp_Clear left them and lb_SQL False.
                ' lb_SQL ends up True for 1 and 2 and False for 0 and 3.
                Select Case FoundQueryrows(0).Item("IsBQDB")
                    Case 0 ' uses .BQmdb
                        rbUseAccessDB.Checked = True
                        txtDBName.Text = FoundQueryrows(0).Item("DBName") & ""

                        txtDBSQLServerName.Text = ""

                        txtSQLUserID.Text = ""
                        txtSQLUserPwd.Text = ""
                        ' Stored passwords are encrypted. Only a non-empty value goes through
                        ' mdlStandard.DoDecrypt, and an empty one clears the box.
                        ls_Password = FoundQueryrows(0).Item("DBPwd") & ""
                        If ls_Password <> "" Then
                            txtPwd.Text = mdlStandard.DoDecrypt(ls_Password)
                            Application.DoEvents()
                        Else
                            txtPwd.Text = ""
                            Application.DoEvents()
                        End If
                        lb_SQL = False

                    Case 1 ' uses Access db installed with VelroVio
                        rbUseBQAccessDB.Checked = True
                        txtDBName.Text = FoundQueryrows(0).Item("DBName") & ""

                        txtDBSQLServerName.Text = ""

                        txtSQLUserID.Text = ""
                        txtSQLUserPwd.Text = ""
                        ls_Password = FoundQueryrows(0).Item("DBPwd") & ""
                        If ls_Password <> "" Then
                            txtPwd.Text = mdlStandard.DoDecrypt(ls_Password)
                            Application.DoEvents()
                        Else
                            txtPwd.Text = ""
                            Application.DoEvents()
                        End If

                        lb_SQL = True

                    Case 2 ' uses SQL db installed with VelroVio
                        ' For both SQL kinds the password goes to txtSQLUserPwd and txtPwd is
                        ' emptied, the reverse of the Access cases.
                        rbUseBQSQLDB.Checked = True
                        cmbSQLDB.Text = FoundQueryrows(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = FoundQueryrows(0).Item("DBSQLServerName") & ""

                        txtSQLUserID.Text = FoundQueryrows(0).Item("DBSQLUserID") & ""
                        txtPwd.Text = ""

                        ' Only a null, empty or "0" UsesWinAuth leaves Windows authentication
                        ' unchecked. Any other stored text checks it.
                        If IsDBNull(FoundQueryrows(0).Item("UsesWinAuth")) Or FoundQueryrows(0).Item("UsesWinAuth") = "" _
                        Or FoundQueryrows(0).Item("UsesWinAuth") = "0" Then
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked
                        End If

                        ls_Password = FoundQueryrows(0).Item("DBPwd") & ""
                        If ls_Password <> "" Then
                            txtSQLUserPwd.Text = mdlStandard.DoDecrypt(ls_Password)
                            Application.DoEvents()
                        Else
                            txtSQLUserPwd.Text = ""
                            Application.DoEvents()
                        End If
                        lb_SQL = True

                    Case 3 ' Uses other Sql db installed on server
                        rbUseSQLDB.Checked = True
                        cmbSQLDB.Text = FoundQueryrows(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = FoundQueryrows(0).Item("DBSQLServerName") & ""

                        txtSQLUserID.Text = FoundQueryrows(0).Item("DBSQLUserID") & ""
                        txtPwd.Text = ""

                        If IsDBNull(FoundQueryrows(0).Item("UsesWinAuth")) Or FoundQueryrows(0).Item("UsesWinAuth") = "" _
                        Or FoundQueryrows(0).Item("UsesWinAuth") = "0" Then
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked
                        End If

                        ls_Password = FoundQueryrows(0).Item("DBPwd") & ""
                        If ls_Password <> "" Then
                            txtSQLUserPwd.Text = mdlStandard.DoDecrypt(ls_Password)
                            Application.DoEvents()
                        Else
                            txtSQLUserPwd.Text = ""
                            Application.DoEvents()
                        End If
                        lb_SQL = False

                End Select

                ' An empty DBName overrides the choice made above. The form falls back to the
                ' default database folder gs_DBDir, selects the installed Access option and uses
                ' the global connection string unchanged.
                sNewDBName = FoundQueryrows(0).Item("DBName") & ""


                If sNewDBName = "" Then
                    txtDBName.Text = gs_DBDir
                    rbUseBQAccessDB.Checked = True

                    ls_ConnectStringForReports = gs_ConnectString
                Else

                    Select Case FoundQueryrows(0).Item("IsBQDB")
                        Case 0, 1

                            ' Only the frame for the chosen kind stays enabled, so the user cannot
                            ' edit the other kind's settings for this query.
                            FrameSelectACCDB.Enabled = True


                            FrameSelectSQLDB.Enabled = False
                            ' The Jet string is built from the boxes just filled. For example,
                            ' DBName d.mdb and password p give "Data Source=d.mdb;Jet
                            ' OLEDB:Database Password=p".
                            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & txtDBName.Text & ";Jet OLEDB:Database Password=" + txtPwd.Text
                        Case 2, 3
                            FrameSelectSQLDB.Enabled = True
                            FrameSelectACCDB.Enabled = False
                            ' The choice follows the checkbox set above, so a null, empty or "0"
                            ' value selects SQL login.
                            If chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked Then
                                ls_ConnectStringForReports = "Provider=SQLOLEDB;" & _
                                "Data Source=" & txtDBSQLServerName.Text & ";" & _
                                "Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                            Else
                                ls_ConnectStringForReports = "Provider=SQLOLEDB;" & _
                                "Data Source=" & txtDBSQLServerName.Text & ";" & _
                                "Initial Catalog=" & cmbSQLDB.Text & ";" & _
                                "User ID=" & txtSQLUserID.Text & ";Password=" & txtSQLUserPwd.Text
                            End If

                    End Select
                End If
            End If


            ' An OleDbConnection's ConnectionString cannot be changed while it is open, so the
            ' shared connection is closed before the new string is assigned.
            If Not (conn.State = ConnectionState.Closed) Then
                conn.Close()
            End If

            Dim lb_IsAccess As Boolean
            lb_IsAccess = True
            ' lb_IsAccess is True only for IsBQDB "1" or "2", whatever the initial value above. It
            ' is passed as the flag argument when the custom labels are loaded.
            If (FoundQueryrows(0).Item("IsBQDB") & "" = "1") Or (FoundQueryrows(0).Item("IsBQDB") & "" = "2") Then
                lb_IsAccess = True
            Else
                lb_IsAccess = False
            End If

            conn.ConnectionString = ls_ConnectStringForReports

            ' The connection is opened before the labels and the filter list are loaded, so both
            ' use the report's database.
            conn.Open()
            gp_FillCustomLabelsArrays("ALL", "REPORTS", lb_IsAccess, ls_ConnectStringForReports)

            Call fp_GetFilterListNET()

            ' The combo text is replaced with the name as stored, which undoes the trimming used
            ' for the lookup.
            cmbQueryName.Text = FoundQueryrows(0).Item("QueryName") & ""

            Dim ls_sql2 As String

            ls_sql2 = FoundQueryrows(0).Item("QueryString") & ""
            ' Doubled single quotes in the stored SQL are turned back into single ones for
            ' display. For example, WHERE a=''x'' is shown as WHERE a='x'.
            ls_sql2 = ls_sql2.Replace("''", "'")

            txtQuery.Text = ls_sql2

            ' Stored booleans are multiplied by -1 to get a CheckState. A stored -1 gives 1
            ' (Checked) and 0 gives 0 (Unchecked). The same conversion is used for every checkbox
            ' below.
            li_CheckBox = CShort(FoundQueryrows(0).Item("QueryAutomate")) * -1
            chkQueryAutomate.CheckState = li_CheckBox

            li_CheckBox = CShort(FoundQueryrows(0).Item("QueryAppend")) * -1
            chkAppend.CheckState = li_CheckBox


            li_CheckBox = CShort(FoundQueryrows(0).Item("Q1On")) * -1
            chk1.CheckState = li_CheckBox

            opt1a.Checked = FoundQueryrows(0).Item("Q1And")
            ' When the And option reads False, the Or option is set explicitly so one of the pair
            ' is always selected.
            If opt1a.Checked = False Then
                opt1o.Checked = True
            End If


            ' The range types are set before the dates because the date fields are only
            ' recalculated below when a range type other than "Select..." is present.
            cmbDate1.Text = FoundQueryrows(0).Item("Q1RangeType") & ""
            cmbDate2.Text = FoundQueryrows(0).Item("Q2RangeType") & ""

            ' ls_Password is reused here only as scratch text for the stored date.
            ls_Password = FoundQueryrows(0).Item("Q1From") & ""
            If ls_Password.Trim <> "" Then
                Dim s As String
                s = ls_Password
                Dim words As String() = s.Split(New Char() {"/"c})
                ' The stored date is read as month/day/year by position. Part 0 is the month, part
                ' 1 the day and part 2 the year, so text with two or fewer parts makes the index
                ' fail and the date box keeps its old value.
                Dim date1 As Date = DateSerial(Int32.Parse(words(2)), Int32.Parse(words(0)), Int32.Parse(words(1)))
                Dim ldte_DateDate1 As Date
                ' Round-tripping through the short date string drops any time part before the date
                ' box is set.
                ldte_DateDate1 = CDate(date1.ToShortDateString)
                dateFrom1.Text = ldte_DateDate1
            End If

            ls_Password = FoundQueryrows(0).Item("Q1To") & ""
            If ls_Password.Trim <> "" Then
                Dim s As String
                s = ls_Password
                Dim words As String() = s.Split(New Char() {"/"c})
                Dim date1 As Date = DateSerial(Int32.Parse(words(2)), Int32.Parse(words(0)), Int32.Parse(words(1)))
                Dim ldte_DateDate1 As Date
                ldte_DateDate1 = CDate(date1.ToShortDateString)
                dateTo1.Text = ldte_DateDate1
            End If

            ' A named range type makes gp_selStaticDate work out the dates from the range name.
            ' They are written back in invariant M/d/yyyy, the same layout parsed above, so the
            ' saved row stays readable on the next load and is saved by the final update.
            If cmbDate1.Text <> "Select..." Then

                gp_selStaticDate(cmbDate1.Text, dateFrom1.Text, dateTo1.Text, conn)

                FoundQueryrows(0).Item("Q1From") = CDate(dateFrom1.Text).ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                FoundQueryrows(0).Item("Q1To") = CDate(dateTo1.Text).ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                lb_ForceUpdate = True

            End If


            ' Filter #2:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q2On")) * -1
            chk2.CheckState = li_CheckBox

            opt2a.Checked = FoundQueryrows(0).Item("Q2And")
            If opt2a.Checked = False Then
                opt2o.Checked = True
            End If

            ls_Password = FoundQueryrows(0).Item("Q2From") & ""
            If ls_Password.Trim <> "" Then
                Dim s As String
                s = ls_Password
                Dim words As String() = s.Split(New Char() {"/"c})
                Dim date2 As Date = DateSerial(Int32.Parse(words(2)), Int32.Parse(words(0)), Int32.Parse(words(1)))

                Dim ldte_DateDate2 As Date
                ldte_DateDate2 = CDate(date2.ToShortDateString)
                dateFrom2.Text = ldte_DateDate2
            End If

            ls_Password = FoundQueryrows(0).Item("Q2To") & ""
            If ls_Password.Trim <> "" Then
                Dim s As String
                s = ls_Password
                Dim words As String() = s.Split(New Char() {"/"c})
                Dim date2 As Date = DateSerial(Int32.Parse(words(2)), Int32.Parse(words(0)), Int32.Parse(words(1)))
                Dim ldte_DateTo2 As Date
                ldte_DateTo2 = CDate(date2.ToShortDateString)
                dateTo2.Text = ldte_DateTo2
            End If

            ' With "Select..." as the range type, the stored From and To dates stay as loaded, and
            ' the row is not changed here.
            If cmbDate2.Text <> "Select..." Then

                gp_selStaticDate(cmbDate2.Text, dateFrom2.Text, dateTo2.Text, conn)
                FoundQueryrows(0).Item("Q2From") = CDate(dateFrom2.Text).ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                FoundQueryrows(0).Item("Q2To") = CDate(dateTo2.Text).ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                lb_ForceUpdate = True


            End If


            ' Filter #3:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q3On")) * -1
            chk3.CheckState = li_CheckBox

            ' Filter #4:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q4On")) * -1
            chk4.CheckState = li_CheckBox

            ' Filter #5:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q5On")) * -1
            chk5.CheckState = li_CheckBox

            ' Filter #6:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q6On")) * -1
            chk6.CheckState = li_CheckBox

            ' Filter #7:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q7On")) * -1
            chk7.CheckState = li_CheckBox

            ' Filter #8:
            li_CheckBox = CShort(FoundQueryrows(0).Item("Q8On")) * -1
            chk8.CheckState = li_CheckBox

            ' Each And/Or pair for filters 3 to 8 is restored the same way as for the first two,
            ' with Or selected whenever And reads False.
            opt3a.Checked = FoundQueryrows(0).Item("Q3And")
            If opt3a.Checked = False Then
                opt3o.Checked = True
            End If

            opt4a.Checked = FoundQueryrows(0).Item("Q4And")
            If opt4a.Checked = False Then
                opt4o.Checked = True
            End If

            opt5a.Checked = FoundQueryrows(0).Item("Q5And")
            If opt5a.Checked = False Then
                opt5o.Checked = True
            End If

            opt6a.Checked = FoundQueryrows(0).Item("Q6And")
            If opt6a.Checked = False Then
                opt6o.Checked = True
            End If

            opt7a.Checked = FoundQueryrows(0).Item("Q7And")
            If opt7a.Checked = False Then
                opt7o.Checked = True
            End If

            opt8a.Checked = FoundQueryrows(0).Item("Q8And")
            If opt8a.Checked = False Then
                opt8o.Checked = True
            End If

            ' Only an IsLegacy of exactly "0" means the new naming. A null column becomes "" and
            ' is treated as legacy. Legacy field names are mapped to display names by
            ' gf_GetReportFieldEasyName, and a null field gives an empty combo.
            If Not (FoundQueryrows(0).Item("IsLegacy") & "" = "0") Then
                ' this is old style db field named
                cmbField1.Text = If(FoundQueryrows(0).Item("Q1Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q1Field"), "") & "", "")
                cmbField2.Text = If(FoundQueryrows(0).Item("Q2Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q2Field"), "") & "", "")
                cmbField3.Text = If(FoundQueryrows(0).Item("Q3Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q3Field"), "") & "", "")
                cmbField4.Text = If(FoundQueryrows(0).Item("Q4Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q4Field"), "") & "", "")
                cmbField5.Text = If(FoundQueryrows(0).Item("Q5Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q5Field"), "") & "", "")
                cmbField6.Text = If(FoundQueryrows(0).Item("Q6Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q6Field"), "") & "", "")
                cmbField7.Text = If(FoundQueryrows(0).Item("Q7Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q7Field"), "") & "", "")
                cmbField8.Text = If(FoundQueryrows(0).Item("Q8Field") IsNot System.DBNull.Value, gf_GetReportFieldEasyName(FoundQueryrows(0).Item("Q8Field"), "") & "", "")
            Else
                ' this is new style db field names
                cmbField1.Text = FoundQueryrows(0).Item("Q1Field") & ""
                cmbField2.Text = FoundQueryrows(0).Item("Q2Field") & ""
                cmbField3.Text = FoundQueryrows(0).Item("Q3Field") & ""
                cmbField4.Text = FoundQueryrows(0).Item("Q4Field") & ""
                cmbField5.Text = FoundQueryrows(0).Item("Q5Field") & ""
                cmbField6.Text = FoundQueryrows(0).Item("Q6Field") & ""
                cmbField7.Text = FoundQueryrows(0).Item("Q7Field") & ""
                cmbField8.Text = FoundQueryrows(0).Item("Q8Field") & ""
            End If

            ' Value lists are filled only for filters 3 to 8 whose field is set, before their From
            ' and To values are put into the combos. Filters 1 and 2 use the date controls
            ' instead.
            If cmbField3.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField3)
            End If
            If cmbField4.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField4)
            End If
            If cmbField5.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField5)
            End If
            If cmbField6.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField6)
            End If
            If cmbField7.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField7)
            End If
            If cmbField8.Text.Trim <> "" Then
                Call fp_FillCombos(cmbField8)
            End If

            If lb_SQL Then
                Dim dateParts() As String

                ' When lb_SQL is set, a stored value may be tagged, e.g. "BRINOMEX_RANGE^..." or
                ' "BRINOMEX_DISCRETE^...". The first "^" part is compared case-insensitively.
                ' Tagged values go whole, with the filter number, to
                ' fp_HandleRangeorDiscreteFilters. A null column gives "" and is shown as plain
                ' text.
                dateParts = FoundQueryrows(0).Item("Q3From").ToString.Split("^")
                ' A value without "^" splits into one part equal to the whole text, so it is
                ' compared as it is.
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 3, FoundQueryrows(0).Item("Q3From").ToString)
                Else
                    cmbFrom3.Text = FoundQueryrows(0).Item("Q3From") & ""
                End If
                ' Filters 4 to 8 follow the same tag check as filter 3, each passing its own
                ' filter number.
                dateParts = FoundQueryrows(0).Item("Q4From").ToString.Split("^")
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 4, FoundQueryrows(0).Item("Q4From").ToString)
                Else
                    cmbFrom4.Text = FoundQueryrows(0).Item("Q4From") & ""
                End If

                dateParts = FoundQueryrows(0).Item("Q5From").ToString.Split("^")
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 5, FoundQueryrows(0).Item("Q5From").ToString)
                Else
                    cmbFrom5.Text = FoundQueryrows(0).Item("Q5From") & ""
                End If


                dateParts = FoundQueryrows(0).Item("Q6From").ToString.Split("^")
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 6, FoundQueryrows(0).Item("Q6From").ToString)
                Else
                    cmbFrom6.Text = FoundQueryrows(0).Item("Q6From") & ""
                End If

                dateParts = FoundQueryrows(0).Item("Q7From").ToString.Split("^")
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 7, FoundQueryrows(0).Item("Q7From").ToString)
                Else
                    cmbFrom7.Text = FoundQueryrows(0).Item("Q7From") & ""
                End If

                dateParts = FoundQueryrows(0).Item("Q8From").ToString.Split("^")
                If dateParts(0).ToUpper = "BRINOMEX_RANGE" Or dateParts(0).ToUpper = "BRINOMEX_DISCRETE" Then

                    fp_HandleRangeorDiscreteFilters(dateParts, 8, FoundQueryrows(0).Item("Q8From").ToString)
                Else
                    cmbFrom8.Text = FoundQueryrows(0).Item("Q8From") & ""
                End If
            Else
                ' Without lb_SQL no tag check is made, and every From value is shown exactly as
                ' stored.
                cmbFrom3.Text = FoundQueryrows(0).Item("Q3From") & ""
                cmbFrom4.Text = FoundQueryrows(0).Item("Q4From") & ""
                cmbFrom5.Text = FoundQueryrows(0).Item("Q5From") & ""
                cmbFrom6.Text = FoundQueryrows(0).Item("Q6From") & ""
                cmbFrom7.Text = FoundQueryrows(0).Item("Q7From") & ""

                cmbFrom8.Text = FoundQueryrows(0).Item("Q8From") & ""
            End If

            cmbTo3.Text = FoundQueryrows(0).Item("Q3To") & ""
            cmbTo4.Text = FoundQueryrows(0).Item("Q4To") & ""
            cmbTo5.Text = FoundQueryrows(0).Item("Q5To") & ""
            cmbTo6.Text = FoundQueryrows(0).Item("Q6To") & ""
            cmbTo7.Text = FoundQueryrows(0).Item("Q7To") & ""
            cmbTo8.Text = FoundQueryrows(0).Item("Q8To") & ""

            ' optQSa takes QSand and optQSo takes QSOn. Each is set directly from its own column.
            optQSa.Checked = FoundQueryrows(0).Item("QSand")
            optQSo.Checked = FoundQueryrows(0).Item("QSOn")

            ' Only non-null range types are applied again, so a null column leaves the text set
            ' earlier.
            If IsDBNull(FoundQueryrows(0).Item("Q1RangeType")) = False Then
                cmbDate1.Text = (FoundQueryrows(0).Item("Q1RangeType") & "")
            End If
            If IsDBNull(FoundQueryrows(0).Item("Q2RangeType")) = False Then
                cmbDate2.Text = (FoundQueryrows(0).Item("Q2RangeType") & "")
            End If

            ' The To values and the QS options are assigned again here with the same stored
            ' values, so the result matches the earlier assignments.
            cmbTo3.Text = FoundQueryrows(0).Item("Q3To") & ""
            cmbTo4.Text = FoundQueryrows(0).Item("Q4To") & ""
            cmbTo5.Text = FoundQueryrows(0).Item("Q5To") & ""
            cmbTo6.Text = FoundQueryrows(0).Item("Q6To") & ""
            cmbTo7.Text = FoundQueryrows(0).Item("Q7To") & ""
            cmbTo8.Text = FoundQueryrows(0).Item("Q8To") & ""

            ' fs_ReportWanted names the report in the connection error message further down.
            fs_ReportWanted = FoundQueryrows(0).Item("QueryReportName") & ""

            optQSa.Checked = FoundQueryrows(0).Item("QSand")
            optQSo.Checked = FoundQueryrows(0).Item("QSOn")

            ' IsInactive uses the same -1 to Checked conversion as the other checkboxes.
            li_CheckBox = CShort(FoundQueryrows(0).Item("IsInactive")) * -1
            chkInactive.CheckState = li_CheckBox

            Application.DoEvents()


            Dim ScheduledRpt As DataRow()
            ' ls_GroupID is put unescaped inside the quotes of the filter. Only the first matching
            ' schedule row is used.
            ScheduledRpt = dSet.Tables("Autorunstng").Select("QueryID='" & ls_GroupID & "'")
            If Not (ScheduledRpt Is Nothing) Then

                If ScheduledRpt.Length > 0 Then

                    ' This report was memorized as a scheduled report.

                    ' Update frequency drop down.
                    Select Case UCase(ScheduledRpt(0)("Frequency"))
                        ' Frequency codes "1" to "9" map to the combo's names. Any other code
                        ' leaves cmbFreq as fp_Clear left it, and the date step below then finds
                        ' no matching case either.
                        Case "1"
                            cmbFreq.Text = "Daily"
                        Case "2"
                            cmbFreq.Text = "Weekly"
                        Case "3"
                            cmbFreq.Text = "Bi-Weekly"
                        Case "4"
                            cmbFreq.Text = "Half-Month"
                        Case "5"
                            cmbFreq.Text = "Monthly"
                        Case "6"
                            cmbFreq.Text = "Bi-Monthly"
                        Case "7"
                            cmbFreq.Text = "Quarterly"
                        Case "8"
                            cmbFreq.Text = "Yearly"
                        Case "9"
                            cmbFreq.Text = "Never"
                    End Select

                    ' Action flags are stored as -1 for on. Any other value, 1 included, unchecks
                    ' the box.
                    If ScheduledRpt(0)("ActionPreview") = -1 Then
                        chkPreview.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkPreview.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If ScheduledRpt(0)("ActionPrint") = -1 Then
                        chkprint.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkprint.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If ScheduledRpt(0)("ActionEmail") = -1 Then
                        chkEmail.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkEmail.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If ScheduledRpt(0)("ActionEmpGps") = -1 Then
                        chkEmpGps.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkEmpGps.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If ScheduledRpt(0)("ActionClientGps") = -1 Then
                        chkClientGps.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkClientGps.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If ScheduledRpt(0)("ActionEmailEmplTitle") = -1 Then
                        chktitle.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chktitle.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If


                    txtEmailAddresses.Text = ScheduledRpt(0)("EmailTo") & ""

                    txtEmailEmpGps.Text = ScheduledRpt(0)("EmailEmpGps") & ""
                    cmbEmpGps.Text = ScheduledRpt(0)("EmailEmpGps") & ""

                    txtEmailClientGps.Text = ScheduledRpt(0)("EmailClientGps") & ""
                    cmbClientGps.Text = ScheduledRpt(0)("EmailClientGps") & ""

                    txtEmailTitles.Text = ScheduledRpt(0)("EmailEmplTitles")
                    cmbEmpTitles.Text = ScheduledRpt(0)("EmailEmplTitles") & ""

                    txtPrinter.Text = ScheduledRpt(0)("PrinterName")

                    ' ProcessOn is shown as a short date and then moved forward by one period of
                    ' the frequency, so the field shows the next run.
                    cmbProcessOn.Value = (FormatDateTime((ScheduledRpt(0)("ProcessOn")), DateFormat.ShortDate))


                    Select Case UCase(cmbFreq.Text)
                        Case "DAILY"
                            ' OLE Automation dates count in whole days, so adding 1, 7, 14 or 15
                            ' moves the date by that many days. For example, Weekly turns a
                            ' ProcessOn of the 1st into the 8th.
                            cmbProcessOn.Value = System.DateTime.FromOADate(DateValue(cmbProcessOn.Value).ToOADate + 1)
                        Case "WEEKLY"
                            cmbProcessOn.Value = System.DateTime.FromOADate(DateValue(cmbProcessOn.Value).ToOADate + 7)
                        Case "BI-WEEKLY"
                            cmbProcessOn.Value = System.DateTime.FromOADate(DateValue(cmbProcessOn.Value).ToOADate + 14)
                        Case "HALF-MONTH"
                            cmbProcessOn.Value = System.DateTime.FromOADate(DateValue(cmbProcessOn.Value).ToOADate + 15)
                        Case "MONTHLY"
                            ' Month steps use DateAdd, which clamps to the month's end. For
                            ' example, day 31 plus one month lands on the last day of a shorter
                            ' month.
                            cmbProcessOn.Value = DateAdd(DateInterval.Month, 1, DateValue(cmbProcessOn.Value))
                        Case "BI-MONTHLY"
                            cmbProcessOn.Value = DateAdd(DateInterval.Month, 2, DateValue(cmbProcessOn.Value))
                        Case "QUARTERLY"
                            cmbProcessOn.Value = DateAdd(DateInterval.Month, 3, DateValue(cmbProcessOn.Value))
                        Case "YEARLY"
                            cmbProcessOn.Value = DateAdd(DateInterval.Month, 12, DateValue(cmbProcessOn.Value))
                        Case "NEVER"
                            cmbProcessOn.Value = DateValue(cmbProcessOn.Value)
                        Case ""
                            ' An empty frequency moves the date back 365 days instead of forward.
                            cmbProcessOn.Value = System.DateTime.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 365)
                    End Select

                    cmbStartby.Value = (FormatDateTime((ScheduledRpt(0)("StartDate")), DateFormat.ShortDate))
                    cmbEndby.Value = (FormatDateTime((ScheduledRpt(0)("EndDate")), DateFormat.ShortDate))

                    ' A null email body gets a default three-part message. Any stored text, even
                    ' empty, is used as it is.
                    If IsDBNull(ScheduledRpt(0)("Emailbody")) Then
                        txtEmailbody.Text = "This report was generated automatically by VelroVio Agent." & vbCrLf & vbCrLf
                        txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & vbCrLf & vbCrLf
                        txtEmailbody.Text = txtEmailbody.Text & "Thank You. "
                    Else
                        txtEmailbody.Text = (ScheduledRpt(0)("Emailbody") & "")
                    End If

                End If

            End If

            If lb_SQL Then

                ' When the connectivity check fails, loading stops here, so custom labels, company
                ' info and activity defaults are not refreshed for this report.
                If ff_ValidateConnectivity = False Then Exit Sub

                gp_FillCustomLabelsArrays("ALL", "REPORTS", True, ls_ConnectStringForReports)

                ' lb_RptErr is set by the label load when the report database cannot be reached.
                ' It is reset before the message so the next load starts clear.
                If lb_RptErr Then
                    ' error
                    lb_RptErr = False
                    MessageBox.Show("Agent was unable to connect to the database selected for the Report: (" & fs_ReportWanted & ")" & vbCrLf & "Please make sure all database credentials are correct in Reports Scheduler database options section for this report", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Call gp_GetCompanyInfo(conn)
                ' The connection string is assigned again before the activity defaults are read,
                ' so they come from the report database.
                conn.ConnectionString = ls_ConnectStringForReports
                Call gp_GetActivityDefaults(conn)
            Else
                gp_FillCustomLabelsArrays("ALL", "REPORTS", False, ls_ConnectStringForReports)

            End If

        End If

        ' lb_ForceUpdate starts True and is only cleared here, so the update runs every time
        ' execution reaches this point. It saves any row changes back to the saved-query table,
        ' such as the recalculated range dates.
        If lb_ForceUpdate Then
            lb_ForceUpdate = False

            OleDbDataAdapter1.Update(dSet.Tables("Qry"))

        End If
    End Sub
End Class
