' Lets the user remove agent records either for one employee or for every agent member of an
' employee group, then keeps the two drop-downs in step with what remains. On load the form
' restores its saved window placement, binds the employee drop-down to the Agent table and binds
' the group drop-down to the distinct groups that contain at least one agent. The Apply toolbar
' button routes through fp_BeginDelete, which asks for confirmation and calls either fp_DelEmp or
' fp_DelEmpGroup. Both delete from Agent and ExpenseMonitor on ConAG, while group membership is
' read from cnGlobal.
#Region "Imports"
Imports System.Data.OleDb
#End Region

#Region "Class Definition"
Public Class frmDelete

    ''' <summary>
    ''' Shared by fp_DelEmpGroup across calls: dsGeneral keeps the Agent and EmpGrp tables that the
    ''' drop-downs are bound to after a group delete, and daGeneral is recreated for each fill.
    ''' </summary>
    Dim daGeneral As New OleDbDataAdapter
    Dim dsGeneral As New DataSet

#Region "Form Events"
    ''' <summary>
    ''' Saves window placement under the form's name. State "2" marks maximized, and then the bounds
    ''' are not saved, so frmDelete_Load just maximizes instead of restoring them.
    ''' </summary>
    Private Sub frmDelete_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Me.WindowState = FormWindowState.Maximized Then
            gf_SaveRegSetting("AG2015", Me.Name, "State", "2")
        Else
            gf_SaveRegSetting("AG2015", Me.Name, "State", "0")
            gf_SaveRegSetting("AG2015", Me.Name, "Top", Me.Top)
            gf_SaveRegSetting("AG2015", Me.Name, "Left", Me.Left)
            gf_SaveRegSetting("AG2015", Me.Name, "Width", Me.Width)
            gf_SaveRegSetting("AG2015", Me.Name, "Height", Me.Height)
        End If

    End Sub

    ''' <summary>
    ''' Builds both drop-downs from two connections: agents come from ConAG, group membership from
    ''' cnGlobal. Any error is passed to gp_ExceptionHandler, and the Finally closes readers left
    ''' open and brings the form to the front.
    ''' </summary>
    Private Sub frmDelete_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim rsAgent As OleDbDataReader
        Dim rsEmpGrp As OleDbDataReader
        Dim WhereString As String
        Try
            Dim cm As New OleDbCommand
            Dim ds1 As New DataSet
            Dim da1 As New OleDbDataAdapter
            Dim cm1 As New OleDbCommand
            Dim sql As String
            Dim iFound As Integer
            Dim sEmpId As String

            ' Toolbar captions are placed to the right of their images.
            TB.Toolbars(0).Settings.CaptionPlacement = Infragistics.Win.TextPlacement.East

            Me.BackColor = gc_formColor

            ' gs_Employee_CusLabels(0) supplies the term used for an employee in the instructions,
            ' the title and both labels.
            lblInfo.Text = "From the below drop downs, select an " & gs_Employee_CusLabels(0) & " or an " & gs_Employee_CusLabels(0) & " group to delete. If you want to delete a single " & gs_Employee_CusLabels(0) & ", select the particular " & gs_Employee_CusLabels(0) & " from the " & gs_Employee_CusLabels(0) & " drop down. If you want to delete more than one " & gs_Employee_CusLabels(0) & ", select a group."
            Me.Text = "Delete " & gs_Employee_CusLabels(0) & "(s)"

            ' Bounds are restored only when the last close was not maximized; each stored value
            ' defaults to the current one when absent.
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") <> "2" Then
                Me.Top = gf_GetRegSetting("AG2015", Me.Name, "Top", Me.Top)
                Me.Left = gf_GetRegSetting("AG2015", Me.Name, "Left", Me.Left)
                Me.Width = gf_GetRegSetting("AG2015", Me.Name, "Width", Me.Width)
                Me.Height = gf_GetRegSetting("AG2015", Me.Name, "Height", Me.Height)
                Application.DoEvents()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            Label7.Text = gs_Employee_CusLabels(0)
            Label8.Text = gs_Employee_CusLabels(0) & " Group"
            With cm
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With
            sql = "SELECT EmployeeID, EmpLName, EmpFName, EmpTitle, IsSub FROM Employee WHERE Status NOT IN('Inactive','Terminated') ORDER BY EmployeeID;"
            cm.CommandText = sql
            da1.SelectCommand = cm

            If ds1.Tables("Employee") IsNot Nothing Then
                ds1.Tables("Employee").Clear()
            End If
            da1.Fill(ds1, "Employee")

            sql = "SELECT DISTINCT EGID FROM EmployeeGroupDetail ORDER BY EGID"
            cm.CommandText = sql
            da1.SelectCommand = cm


            If ds1.Tables("EGRP") IsNot Nothing Then
                ds1.Tables("EGRP").Clear()
            End If
            da1.Fill(ds1, "EGRP")

            ' The same command is pointed at ConAG so the Agent query runs there; it is switched
            ' back to cnGlobal before the group query.
            With cm
                .CommandType = CommandType.Text
                .Connection = ConAG
            End With

            sql = "SELECT * FROM Agent ORDER BY EmployeeID"
            cm.CommandText = sql
            da1.SelectCommand = cm

            If ds1.Tables("EmpAP") IsNot Nothing Then
                ds1.Tables("EmpAP").Clear()
            End If
            da1.Fill(ds1, "EmpAP")
            ' The count only decides whether to open a reader. With zero agents the employee
            ' drop-down stays unbound and WhereString stays empty, so the group query is skipped
            ' too.
            Dim cmReg As New OleDbCommand("SELECT Count(*) FROM Agent", ConAG)
            iFound = cmReg.ExecuteScalar()

            If iFound > 0 Then
                With cm1
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = sql
                    rsAgent = .ExecuteReader()
                End With
                ' Each agent adds one quoted clause to WhereString with apostrophes doubled, so
                ' agents A1 and B'2 give EmployeeID='A1' or EmployeeID='B''2'. Rows with a blank
                ' ID are deleted from Agent instead. The drop-down is rebound on each non-blank
                ' row, which leaves it bound to EmpAP.
                While rsAgent.Read()
                    If WhereString <> "" Then
                        WhereString = WhereString & " or "
                    End If
                    sEmpId = MyTrim(rsAgent("EmployeeID"))
                    If sEmpId = "" Then
                        Dim cmReg1 As New OleDbCommand
                        sql = "DELETE FROM Agent where EmployeeID='';"
                        cmReg1.Connection = ConAG
                        cmReg1.CommandText = sql
                        cmReg1.ExecuteNonQuery()
                    Else
                        cmbAPEmpDel.DataSource = Nothing
                        cmbAPEmpDel.DataSource = ds1.Tables("EmpAP")
                        WhereString = WhereString & "EmployeeID='" & Replace(rsAgent("EmployeeID") & "", "'", "''") & "'"
                    End If
                End While
                rsAgent.Close()
                rsAgent = Nothing
                ' Preselecting the first row puts an ID in the drop-down's Text, which
                ' fp_BeginDelete and fp_DelEmp read.
                cmbAPEmpDel.Rows(0).Selected = True
                cmbAPEmpDel.Rows(0).Activated = True
            End If


            ' Limits the group list to groups with at least one current agent, e.g. SELECT
            ' DISTINCT EGID from EmployeeGroupDetail WHERE ( EmployeeID='A1' or
            ' EmployeeID='B''2').
            If WhereString <> "" Then
                Dim SqlString As String = "SELECT DISTINCT EGID from EmployeeGroupDetail WHERE ( "
                SqlString = SqlString & WhereString & ")"


                cm.Connection = cnGlobal
                cm.CommandText = SqlString
                da1.SelectCommand = cm

                If ds1.Tables("EmpGrp") IsNot Nothing Then
                    ds1.Tables("EmpGrp").Clear()
                End If
                da1.Fill(ds1, "EmpGrp")

                Dim GrpCount As Integer

                Dim cmReg2 As New OleDbCommand("SELECT Count(*) FROM EmployeeGroupDetail", cnGlobal)
                ' ExecuteScalar and ExecuteReader need an open connection, whereas the Fill above
                ' opens and restores the connection state by itself.
                If cnGlobal.State = ConnectionState.Closed Then
                    cnGlobal.Open()
                End If
                GrpCount = cmReg2.ExecuteScalar()
                ' The reader only tests whether the filtered query returns anything. The loop body
                ' binds the group drop-down to EmpGrp and selects its first row, so with no
                ' matching group it stays unbound.
                If GrpCount > 0 Then
                    With cm1
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = SqlString
                        rsEmpGrp = .ExecuteReader()
                    End With
                    While rsEmpGrp.Read()

                        cmbAPEmpDelGp.DataSource = Nothing
                        cmbAPEmpDelGp.DataSource = ds1.Tables("EmpGrp")
                        cmbAPEmpDelGp.Rows(0).Selected = True
                        cmbAPEmpDelGp.Rows(0).Activated = True
                    End While
                    rsEmpGrp.Close()
                    rsEmpGrp = Nothing
                End If
            End If
            ' The group drop-down starts disabled; optDelGroup_CheckedChanged enables it.
            cmbAPEmpDelGp.Enabled = False
            da1.Dispose()
            ds1.Dispose()

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' Readers are set to Nothing after a normal close, so these lines only close readers
            ' that an exception left open.
            If rsAgent IsNot Nothing Then
                rsAgent.Close()
            End If
            If rsEmpGrp IsNot Nothing Then
                rsEmpGrp.Close()
            End If
            Me.BringToFront()
            Application.DoEvents()
        End Try

        ' Usage tracking starts only when the global tracker exists, once loading has ended
        ' whether or not it failed.
        If objBQInstrumentGlobal IsNot Nothing Then
            objBQInstrumentGlobal.StartUsageTrack(Me.Name)
        End If

    End Sub

#End Region

#Region "Main Functions"


    ''' <summary>
    ''' Dispatches on the checked option. The employee path asks for confirmation when the drop-down
    ''' has rows and does nothing when it is empty. The group path asks when a group ID is shown and
    ''' reports when there is none. With neither option checked, the user is prompted. The Finally
    ''' refreshes frmAgent with its selected employee whether the user confirmed, declined or an
    ''' error occurred.
    ''' </summary>
    Private Sub fp_BeginDelete()
        Try
            If optDelEmp.Checked Then
                If cmbAPEmpDel.Rows.Count = 0 Then
                Else
                    cmbAPEmpDel.Enabled = True
                    If MessageBox.Show("Do you want to delete " & gs_Employee_CusLabels(0) & " '" & cmbAPEmpDel.Text & "' ?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        fp_DelEmp()
                    End If
                End If
            ElseIf optDelGroup.Checked = True Then

                If Trim(cmbAPEmpDelGp.Text) = "" Then
                    MessageBox.Show("There is no group to delete.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else

                    If MessageBox.Show("Do you want to delete " & gs_Employee_CusLabels(0) & "(s) of group '" & cmbAPEmpDelGp.Text & "'?", My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                        Cursor.Current = Cursors.WaitCursor
                        fp_DelEmpGroup()
                        Cursor.Current = Cursors.Default
                    End If
                End If
            Else
                MessageBox.Show("Please select an action, you want to Apply or Delete?", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "frmEmpRules_tbApply_Click", False)

        Finally
            frmAgent.fp_AgentDisplay(frmAgent.cmbEmp.Text)

        End Try

    End Sub


    ''' <summary>
    ''' Deletes the agent whose EmployeeID equals the drop-down text, then that ID's ExpenseMonitor
    ''' rows. The whole Agent table is loaded so the command builder can derive the DELETE from the
    ''' SELECT, which needs a primary key or unique column in Agent. Only the first matching row is
    ''' removed. After Update the deleted row is gone from Agent_Data, so rebinding the drop-down
    ''' shows the agents left, or clears the text when none remain.
    ''' </summary>
    Private Sub fp_DelEmp()
        Try
            Dim da As OleDbDataAdapter = New OleDbDataAdapter
            Dim ds As DataSet = New DataSet
            Dim cb As OleDbCommandBuilder
            Dim rows() As DataRow
            Dim sEmpID As String
            Dim cAP As OleDbCommand = New OleDbCommand
            Dim sql As String

            sEmpID = cmbAPEmpDel.Text.Trim

            cAP.Connection = ConAG
            cAP.CommandText = "SELECT * FROM AGENT"

            da.SelectCommand = cAP
            If ds.Tables("Agent_Data") IsNot Nothing Then
                ds.Tables("Agent_Data").Clear()
            End If
            da.Fill(ds, "Agent_Data")

            cb = New OleDbCommandBuilder(da)

            rows = ds.Tables("Agent_Data").Select("EmployeeID='" & Replace(cmbAPEmpDel.Text, "'", "''") & "'")

            If rows.Length > 0 Then
                rows(0).Delete()
            End If

            ' Update is skipped when no row matched, so a text with no matching agent changes
            ' nothing in Agent; the ExpenseMonitor delete below still runs.
            If ds.HasChanges(DataRowState.Deleted) Then
                da.Update(ds.Tables("Agent_Data"))
            End If

            sql = ""
            ' Apostrophes are doubled so an ID such as B'2 stays inside the SQL literal.
            sql = "DELETE FROM ExpenseMonitor WHERE EmployeeID='" & Replace(cmbAPEmpDel.Text, "'", "''") & "';"
            gf_ExecuteQuery(sql, ConAG)
            Application.DoEvents()

            cmbAPEmpDel.DataSource = Nothing
            cmbAPEmpDel.DataSource = ds.Tables("Agent_Data")
            If cmbAPEmpDel.Rows.Count > 0 Then
                cmbAPEmpDel.Rows(0).Selected = True
                cmbAPEmpDel.Rows(0).Activated = True
            Else
                cmbAPEmpDel.Text = ""
            End If

            da.Dispose()
            ds.Dispose()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every agent in the group shown in the group drop-down, plus their ExpenseMonitor
    ''' rows, then rebuilds both drop-downs from the agents left. Only group members that are also
    ''' agents end up in the DELETE clauses. Example: group G1 lists E1, E2 and E3, and Agent holds
    ''' E1, E3 and E5. The clause is EmployeeID='E1' or EmployeeID='E3', E5 remains, and the group
    ''' list is rebuilt from the groups that contain E5.
    ''' </summary>
    Private Sub fp_DelEmpGroup()
        Dim SqlString As String
        Dim cm1 As OleDbCommand = New OleDbCommand
        Dim rsGrp As OleDbDataReader
        Dim fullWhereString As String
        Dim rsEmp As OleDbDataReader
        Dim grepstring As String
        Dim EmpGroupWhereString As String
        Dim cm As OleDbCommand
        Dim GId As String
        Dim i As Integer

        GId = Trim(cmbAPEmpDelGp.Text)

        ' A blank group ID returns before any query, leaving both drop-downs as they were.
        If GId = "" Then
            Exit Sub
        End If

        SqlString = "SELECT DISTINCT EmployeeID FROM EmployeeGroupDetail WHERE  EgID = '" & Replace(GId, "'", "''") & "'  Order By EmployeeID"

        daGeneral = New OleDbDataAdapter("SELECT * FROM AGENT Order By EmployeeID", ConAG)
        ' dsGeneral outlives each call, so its tables are cleared before refilling; otherwise Fill
        ' would add the rows again beside the old ones.
        If dsGeneral.Tables("Agent") IsNot Nothing Then
            dsGeneral.Tables("Agent").Clear()
        End If
        daGeneral.Fill(dsGeneral, "Agent")
        daGeneral.Dispose()

        cm = New OleDbCommand
        ' Any error while matching is reported and nothing is deleted.
        Try
            With cm
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = SqlString
                rsEmp = .ExecuteReader()
            End With

            If dsGeneral.Tables("Agent").Rows.Count > 0 Then
                With dsGeneral.Tables("Agent")

                    ' Each member ID is compared with every loaded agent ID. A member absent from
                    ' Agent adds nothing. An ID found in several Agent rows adds a repeated
                    ' clause, which the OR makes harmless.
                    While rsEmp.Read = True
                        Dim RowsVal, RSVal As Object
                        For i = 0 To .Rows.Count - 1
                            RSVal = rsEmp("EmployeeID")
                            RowsVal = .Rows(i)("EmployeeID") & ""

                            If RowsVal = RSVal Then
                                If grepstring <> "" Then
                                    grepstring = grepstring & " or "
                                End If
                                grepstring = grepstring & "EmployeeID='" & Replace(rsEmp("EmployeeID") & "", "'", "''") & "'"
                            End If
                        Next
                    End While
                End With
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
            Exit Sub
        Finally
            rsEmp.Close()
            rsEmp = Nothing
            cm.Dispose()
            cm = Nothing
        End Try

        ' With no matching agents nothing is deleted and the lists are not rebuilt; only the group
        ' selection below is refreshed.
        If grepstring = "" Then

        Else
            ' Both deletes use the same OR clause, so Agent and ExpenseMonitor lose exactly the
            ' same IDs.
            fullWhereString = " DELETE FROM  Agent WHERE " & grepstring & ";"
            cm1.Connection = ConAG
            cm1.CommandText = fullWhereString
            cm1.ExecuteNonQuery()
            cm1.Dispose()
            cm1 = Nothing

            Dim sqlAP As String = ""
            sqlAP = "Delete From ExpenseMonitor Where " & grepstring & ";"
            gf_ExecuteQuery(sqlAP, ConAG)

            Dim cmAgent As OleDbCommand = New OleDbCommand
            Dim cmReg As New OleDbCommand("SELECT Count(*) FROM Agent", ConAG)

            Try

                Dim CountAgent As Integer
                CountAgent = cmReg.ExecuteScalar()

                ' When Agent is now empty, EmpGroupWhereString stays empty and both lists are
                ' cleared instead of rebuilt.
                If CountAgent > 0 Then

                    ' Reloads the remaining agents into the shared Agent table that the employee
                    ' drop-down is rebound to, and collects their IDs as OR clauses for the group
                    ' query.
                    daGeneral = New OleDbDataAdapter("SELECT * FROM AGENT", ConAG)
                    If dsGeneral.Tables("Agent") IsNot Nothing Then
                        dsGeneral.Tables("Agent").Clear()
                    End If
                    daGeneral.Fill(dsGeneral, "Agent")
                    daGeneral.Dispose()

                    With cmAgent
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "SELECT * FROM AGENT"
                        rsGrp = .ExecuteReader()
                    End With

                    While rsGrp.Read()
                        If EmpGroupWhereString <> "" Then
                            EmpGroupWhereString = EmpGroupWhereString & " or "
                        End If
                        EmpGroupWhereString = EmpGroupWhereString & "EmployeeID='" & Replace(rsGrp("EmployeeID") & "", "'", "''") & "'"
                    End While

                    cmbAPEmpDel.DataSource = Nothing
                    cmbAPEmpDel.DataSource = dsGeneral.Tables("Agent")

                Else
                    cmbAPEmpDel.DataSource = Nothing
                    cmbAPEmpDel.Text = ""
                    cmbAPEmpDelGp.DataSource = Nothing
                End If
            Catch


            Finally
                If rsGrp IsNot Nothing Then
                    rsGrp.Close()

                End If
                rsGrp = Nothing
                cmAgent.Dispose()

            End Try
            ' With agents left, the group list is refilled with only the groups containing one of
            ' them, so a group whose agents were all just deleted drops out.
            If EmpGroupWhereString = "" Then
            Else
                SqlString = "SELECT DISTINCT EGID from EmployeeGroupDetail WHERE ( "
                SqlString = SqlString & EmpGroupWhereString & ")"

                Dim GrpCount As Integer
                Dim cmReg2 As New OleDbCommand("SELECT Count(*) FROM EmployeeGroupDetail", cnGlobal)
                GrpCount = cmReg2.ExecuteScalar()

                If GrpCount > 0 Then
                    daGeneral = New OleDbDataAdapter(SqlString, cnGlobal)
                    If dsGeneral.Tables("EmpGrp") IsNot Nothing Then
                        dsGeneral.Tables("EmpGrp").Clear()
                    End If
                    daGeneral.Fill(dsGeneral, "EmpGrp")
                    daGeneral.Dispose()

                    cmbAPEmpDelGp.DataSource = Nothing
                    cmbAPEmpDelGp.DataSource = dsGeneral.Tables("EmpGrp")
                End If
                ' An empty group list blanks the visible text, so fp_BeginDelete then sees no
                ' group and reports that there is none to delete.
                If cmbAPEmpDelGp.Rows.Count = 0 Then
                    cmbAPEmpDelGp.Text = ""
                End If
                cmReg.Dispose()
                cmReg2.Dispose()

            End If
        End If
        ' Runs on every path past the blank-group check: it selects the first group so its ID is
        ' in Text for the next delete, or blanks the text when the list is empty.
        If cmbAPEmpDelGp.Rows.Count > 0 Then
            cmbAPEmpDelGp.Rows(0).Selected = True
            cmbAPEmpDelGp.Rows(0).Activated = True
        Else
            cmbAPEmpDelGp.Text = ""
        End If


    End Sub

#End Region

#Region "Toolbar Events"

    ''' <summary>
    ''' Routes toolbar keys: kHelp shows help, kApply starts the delete, and kExit closes the form,
    ''' which saves its placement in FormClosing.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        Select Case e.Tool.Key
            Case "kHelp"
                gp_ShowHelp(7, Me)
            Case "kApply"
                fp_BeginDelete()
            Case "kExit"
                Me.Close()
        End Select
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Checking one option enables its drop-down and disables the other; the event raised by the
    ''' button being unchecked skips the If.
    ''' </summary>
    Private Sub optDelEmp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDelEmp.CheckedChanged
        If sender.Checked() Then
            cmbAPEmpDel.Enabled = True
            cmbAPEmpDelGp.Enabled = False
        End If
    End Sub
    Private Sub optDelGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDelGroup.CheckedChanged
        If sender.Checked() Then
            cmbAPEmpDel.Enabled = False
            cmbAPEmpDelGp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows only the EmployeeID column, captioned with the custom employee label and as wide as
    ''' the drop-down, whatever columns the bound Agent table carries.
    ''' </summary>
    Private Sub cmbAPEmpDel_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpDel.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
        Dim iCtr As Integer
        For iCtr = 0 To band.Columns.Count - 1
            band.Columns(iCtr).Hidden = True
        Next
        band.Columns("EmployeeID").Header.Caption = gs_Employee_CusLabels(0) & " ID"
        band.Columns("EmployeeID").Width = cmbAPEmpDel.Size.Width
        band.Columns("EmployeeID").Hidden = False
        band = Nothing
        fp_SetGridlayout(e, False)
    End Sub
    ''' <summary>
    ''' Captions the EGID column and takes its width from the employee drop-down.
    ''' </summary>
    Private Sub cmbAPEmpDelGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpDelGp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
        band.Columns("EGID").Header.Caption = " Group ID"
        band.Columns("EGID").Width = cmbAPEmpDel.Size.Width
        band = Nothing
        fp_SetGridlayout(e, False)
    End Sub

#End Region
End Class
#End Region
