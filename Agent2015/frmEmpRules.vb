' Copies time-card monitoring settings, kept in the Agent table keyed by EmployeeID, from a source
' employee or group to a target employee or to every member of a target group. Load fills the four
' grid combos. The source lists (cmbAPEmp, cmbAPEmpGp) hold employees that already have Agent rows
' and the groups containing them. The target lists (cmbBQEmp, cmbBQEmpGp) hold active employees
' and all groups. Choosing a source loads its Agent row into the frequency, grace, weekday and
' hours controls, and those controls are the only carrier of the settings from display to save, so
' the user may edit them before applying. Applying reads the controls back and writes them through
' fp_UpdateAgent or fp_UpdateGroup, with Agent data going through ConAG and employee and group
' data through cnGlobal. Window placement is stored through gf_SaveRegSetting and read back on the
' next load.
Option Strict Off
Option Explicit On

Public Class frmEmpRules
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Adapter shared by cmbAPEmpGp_AfterCloseUp and fp_UpdateGroup; each use replaces it with a
    ''' new adapter for its own query and disposes it right after Fill.
    ''' </summary>
    Dim daGeneral As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Holds the Agent, EmpGrp_One and Emp_Agent tables between calls; each table is cleared before
    ''' it is refilled, because Fill into an existing table adds to the rows already there instead
    ''' of replacing them.
    ''' </summary>
    Dim dsGeneral As New DataSet
    ''' <summary>
    ''' Single shared instance handed out by DefInstance; it is replaced whenever it is Nothing or
    ''' has been disposed.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmEmpRules

    ''' <summary>
    ''' Returns the shared form and builds a new one when none exists or the previous one was
    ''' disposed after closing, so callers can reopen the form after it has been closed.
    ''' m_InitializingDefInstance is held True only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmEmpRules
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmEmpRules()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmEmpRules)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Picking a source employee reloads every settings control from that employee's Agent row
    ''' through fp_DisplayEmpRules.
    ''' </summary>
    Private Sub cmbAPEmp_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPEmp.AfterCloseUp
        fp_DisplayEmpRules()
    End Sub

    ''' <summary>
    ''' Runs the save chosen by the target options: optBQEmp copies the on-screen settings to the
    ''' single employee in cmbBQEmp, and optBQGroup copies them to every member of the group in
    ''' cmbBQEmpGp. With neither target option checked, nothing is saved and no message appears.
    ''' </summary>
    Private Sub fp_ApplyEmpSettings()
        Try
            ' A target is chosen but neither source option (ApplyEmp or ApplyGroup) is checked, so
            ' there is no source for the settings; the user is told and nothing is written.
            If (optBQEmp.Checked Or optBQGroup.Checked) And (ApplyEmp.Checked = False And ApplyGroup.Checked = False) Then
                MessageBox.Show(("Please select a Group or " & gs_Employee_CusLabels(0) & " to apply settings from."), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf optBQEmp.Checked Then
                ' Only the single-employee path validates through ff_CheckEmpRule. A False result
                ' has already shown its own message and moved focus, so this method just returns.
                If ff_CheckEmpRule() = False Then Exit Sub
                fp_UpdateAgent()
                MessageBox.Show("Data was saved successfully.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf optBQGroup.Checked Then
                ' This path goes straight to fp_UpdateGroup; ff_CheckEmpRule is not called for
                ' groups.
                cmbAPEmpGp.Enabled = True
                ' The wait cursor covers the batched updates and per-member inserts in
                ' fp_UpdateGroup, and it is reset only after the success message is dismissed.
                Cursor.Current = Cursors.WaitCursor
                fp_UpdateGroup()
                MessageBox.Show("Data was saved successfully.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Call mdlStandard.gp_ExceptionHandler(ex, False, "frmEmpRules_tbApply_Click", False)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the Agent row of the employee typed or picked in cmbAPEmp into the settings controls,
    ''' using a parameterised query on ConAG. Form load and a close-up of cmbAPEmp call it, and the
    ''' values it places are what ff_CheckEmpRule and both update methods later read back.
    ''' </summary>
    Private Sub fp_DisplayEmpRules()
        Dim strEmployeeID As String
        Dim ldrDisplayRules As OleDb.OleDbDataReader
        Dim cmdDisplayRules As OleDb.OleDbCommand
        Try

            ' The trimmed combo text is the key. An empty value stops with a prompt before any
            ' query runs and leaves the controls as they were.
            strEmployeeID = Trim(Me.cmbAPEmp.Text)
            If strEmployeeID = "" Then
                MessageBox.Show("Please select an Employee ID.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            cmdDisplayRules = New OleDb.OleDbCommand
            Try
                With cmdDisplayRules
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT * FROM Agent WHERE EmployeeID=?"
                    ' OleDb binds parameters by position, so the name only labels the single ?
                    ' placeholder.
                    .Parameters.AddWithValue("@EmployeeID", strEmployeeID)
                    ldrDisplayRules = .ExecuteReader
                End With
                ' If several rows match, each one overwrites the controls and the last one read
                ' stays on screen; with no match, the controls keep their previous values.
                While ldrDisplayRules.Read
                    ' The stored integer is assigned straight to CheckState, where 0 is Unchecked,
                    ' 1 Checked and 2 Indeterminate.
                    chkEmployee.CheckState = ldrDisplayRules("chkEmployee")
                    ' A NULL RequiresSubmission counts as required, and only a stored 0 clears the
                    ' box. OrElse keeps the comparison from running on DBNull.
                    If IsDBNull(ldrDisplayRules("RequiresSubmission")) OrElse ldrDisplayRules("RequiresSubmission") <> 0 Then
                        chkRequiresSubmission.CheckState = CheckState.Checked
                    Else
                        chkRequiresSubmission.CheckState = CheckState.Unchecked
                    End If
                    ' Frequency holds 1, 2 or 3 as written by the update methods. Any other value
                    ' matches no case, and both boxes keep their previous state.
                    Select Case UCase(ldrDisplayRules("Frequency"))
                        Case "1" ' Daily only
                            chkDaily.Checked = True
                            chkWeekly.Checked = False
                        Case "2" ' Weekly only
                            chkWeekly.Checked = True
                            chkDaily.Checked = False
                        Case "3" ' Both
                            chkDaily.Checked = True
                            chkWeekly.Checked = True
                    End Select
                    ' Grace and hour values become text through implicit conversion under Option
                    ' Strict Off. A NULL in any of these columns cannot convert to String, so it
                    ' throws and the outer Catch reports it, leaving the controls partly filled.
                    txtDailyGrace.Text = ldrDisplayRules("DailyGrace")
                    txtWeeklyGrace.Text = ldrDisplayRules("WeeklyGrace")
                    chkDaySun.CheckState = CType(ldrDisplayRules("wdSunday"), Integer)
                    txtSunHrs.Text = ldrDisplayRules("HrsOnSun")
                    chkDayMon.CheckState = CType(ldrDisplayRules("wdMonday"), Integer)
                    txtMonHrs.Text = ldrDisplayRules("HrsOnMon")
                    chkDayTue.CheckState = CType(ldrDisplayRules("wdTuesday"), Integer)
                    txtTueHrs.Text = ldrDisplayRules("HrsOnTue")
                    chkDayWed.CheckState = CType(ldrDisplayRules("wdWednesday"), Integer)
                    txtWedHrs.Text = ldrDisplayRules("HrsOnWed")
                    chkDayThur.CheckState = CType(ldrDisplayRules("wdThursday"), Integer)
                    txtThuHrs.Text = ldrDisplayRules("HrsOnThu")
                    chkDayFri.CheckState = CType(ldrDisplayRules("wdFriday"), Integer)
                    txtFriHrs.Text = ldrDisplayRules("HrsOnFri")
                    chkDaySat.CheckState = CType(ldrDisplayRules("wdSaturday"), Integer)
                    txtSatHrs.Text = ldrDisplayRules("HrsOnSat")
                End While
            Finally
                ' Runs even when reading fails, so the reader does not stay open on ConAG and
                ' block the next command on that connection.
                ldrDisplayRules.Close()
                ldrDisplayRules = Nothing
                cmdDisplayRules.Dispose()
                cmdDisplayRules = Nothing
            End Try

            ' Once a source employee has been shown, the single-employee target option and its
            ' list become usable.
            optBQEmp.Enabled = True
            cmbBQEmp.Enabled = True

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the settings of a source group. It finds which members of the chosen group have Agent
    ''' rows, then loads those rows into the controls, so the last row read is what a later apply
    ''' copies.
    ''' </summary>
    Private Sub cmbAPEmpGp_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPEmpGp.AfterCloseUp
        Dim intRow As Integer
        Dim cmdDisplayRules, cmdBQEmp As OleDb.OleDbCommand
        Dim ldrDisplayRules, ldrBQEmp As OleDb.OleDbDataReader
        Dim strGroupID, strEmployeeID As String
        Dim sql, sqlAppend As String
        Dim numTemp As Integer
        Dim varTemp, varVendor As Object

        Try
            strGroupID = Trim(Me.cmbAPEmpGp.Text)
            ' An empty group selection returns without touching the controls.
            If strGroupID = "" Then Exit Sub

            sqlAppend = "SELECT DISTINCT EmployeeID FROM EmployeeGroupDetail " & "WHERE EgID = ?"
            sql = "SELECT * from AGENT"

            cmdDisplayRules = New OleDb.OleDbCommand
            Try
                ' The whole Agent table is cached in dsGeneral so each group member can be checked
                ' against it in memory, without a query per member.
                Me.daGeneral = New OleDb.OleDbDataAdapter(sql, ConAG)
                If dsGeneral.Tables("Agent") IsNot Nothing Then dsGeneral.Tables("Agent").Clear()
                Me.daGeneral.Fill(dsGeneral, "Agent")
                Me.daGeneral.Dispose()
                numTemp = dsGeneral.Tables("Agent").Rows.Count

                With cmdDisplayRules
                    ' Group membership comes from EmployeeGroupDetail on cnGlobal while Agent rows
                    ' live on ConAG, so the two are matched in memory instead of with a join.
                    .Connection = cnGlobal
                    .CommandType = CommandType.Text
                    .CommandText = sqlAppend
                    .Parameters.AddWithValue("@EgID", strGroupID)
                    ldrDisplayRules = .ExecuteReader
                End With
                With dsGeneral.Tables("Agent")
                    While ldrDisplayRules.Read
                        ' Each group member is compared with every cached Agent row, and each
                        ' match appends an OR term with quotes doubled. For example, members A,
                        ' O'B and C, where only A and O'B have Agent rows, give EmployeeID='A' or
                        ' EmployeeID='O''B'.
                        For intRow = 0 To .Rows.Count - 1
                            varVendor = ldrDisplayRules("EmployeeID")
                            ' Appending an empty string turns a NULL EmployeeID into "", so the
                            ' comparison never meets DBNull.
                            varTemp = .Rows(intRow)("EmployeeID") & ""
                            If varTemp = varVendor Then
                                If strEmployeeID <> "" Then strEmployeeID = strEmployeeID & " or "
                                strEmployeeID = strEmployeeID & "EmployeeID='" & Replace(ldrDisplayRules("EmployeeID") & "", "'", "''") & "'"
                            End If
                        Next
                    End While
                End With
            Finally
                ldrDisplayRules.Close()
                ldrDisplayRules = Nothing
                cmdDisplayRules.Dispose()
                cmdDisplayRules = Nothing
            End Try

            ' No member of the group has an Agent row, so there is nothing to show and the
            ' controls are left unchanged.
            If strEmployeeID = "" Then Exit Sub

            cmdBQEmp = New OleDb.OleDbCommand
            Try
                With cmdBQEmp
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    ' The OR filter built above is appended directly to the query text; the quote
                    ' doubling on each ID is what keeps every literal intact.
                    .CommandText = "SELECT * FROM Agent" & " WHERE " & strEmployeeID
                    ldrBQEmp = .ExecuteReader
                End With
                ' Each matching row overwrites the controls in turn, in whatever order the
                ' provider returns. When members hold different settings, the one left on screen
                ' is simply the last row read.
                While ldrBQEmp.Read
                    chkEmployee.CheckState = ldrBQEmp("chkEmployee")
                    If IsDBNull(ldrBQEmp("RequiresSubmission")) OrElse ldrBQEmp("RequiresSubmission") <> 0 Then
                        chkRequiresSubmission.CheckState = CheckState.Checked
                    Else
                        chkRequiresSubmission.CheckState = CheckState.Unchecked
                    End If
                    ' As in fp_DisplayEmpRules, the other frequency box is cleared for a single
                    ' frequency.
                    Select Case UCase(ldrBQEmp("Frequency"))
                        Case "1" ' Daily only
                            chkDaily.Checked = True
                            chkWeekly.Checked = False
                        Case "2" ' Weekly only
                            chkWeekly.Checked = True
                            chkDaily.Checked = False
                        Case "3" ' Both
                            chkDaily.Checked = True
                            chkWeekly.Checked = True
                    End Select
                    txtDailyGrace.Text = ldrBQEmp("DailyGrace")
                    txtWeeklyGrace.Text = ldrBQEmp("WeeklyGrace")
                    chkDaySun.CheckState = CType(ldrBQEmp("wdSunday"), Integer)
                    txtSunHrs.Text = ldrBQEmp("HrsOnSun")
                    chkDayMon.CheckState = CType(ldrBQEmp("wdMonday"), Integer)
                    txtMonHrs.Text = ldrBQEmp("HrsOnMon")
                    chkDayTue.CheckState = CType(ldrBQEmp("wdTuesday"), Integer)
                    txtTueHrs.Text = ldrBQEmp("HrsOnTue")
                    chkDayWed.CheckState = CType(ldrBQEmp("wdWednesday"), Integer)
                    txtWedHrs.Text = ldrBQEmp("HrsOnWed")
                    chkDayThur.CheckState = CType(ldrBQEmp("wdThursday"), Integer)
                    txtThuHrs.Text = ldrBQEmp("HrsOnThu")
                    chkDayFri.CheckState = CType(ldrBQEmp("wdFriday"), Integer)
                    txtFriHrs.Text = ldrBQEmp("HrsOnFri")
                    chkDaySat.CheckState = CType(ldrBQEmp("wdSaturday"), Integer)
                    txtSatHrs.Text = ldrBQEmp("HrsOnSat")

                End While
            Finally
                ldrBQEmp.Close()
                ldrBQEmp = Nothing
                cmdBQEmp.Dispose()
                cmdBQEmp = Nothing
            End Try

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''' <summary>
    ''' Ends the usage tracking that frmEmpRules_Load started, but only when a tracker object
    ''' exists.
    ''' </summary>
    Private Sub frmEmpRules_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If objBQInstrumentGlobal IsNot Nothing Then objBQInstrumentGlobal.EndUsageTrack(Me.Name)
    End Sub

    ''' <summary>
    ''' A maximized form stores only the State value. A normal or minimized form stores its bounds
    ''' so that Load can restore Top and Left.
    ''' </summary>
    Private Sub frmEmpRules_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.WindowState = FormWindowState.Maximized Then                      'save state
            ' Writes "0" for a maximized window; frmEmpRules_Closed is the handler that writes
            ' "2", the value Load treats as maximized.
            gf_SaveRegSetting("AG2015", Me.Name, "State", "0")
        Else ' Normal or Minimized
            gf_SaveRegSetting("AG2015", Me.Name, "Top", Me.Top)      'store top of window
            gf_SaveRegSetting("AG2015", Me.Name, "Left", Me.Left)    'store left of window
            gf_SaveRegSetting("AG2015", Me.Name, "Width", Me.Width)  'store width of window
            gf_SaveRegSetting("AG2015", Me.Name, "Height", Me.Height) 'store height of window
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form in order. It applies colour, caption and custom labels, then restores the
    ''' window position. It fills the target lists from active employees and all groups, fills the
    ''' source lists from employees with Agent rows and the groups containing them, and finally
    ''' shows the selected source employee's settings.
    ''' </summary>
    Private Sub frmEmpRules_Load(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ldrAgent, ldrEmpGroup As OleDb.OleDbDataReader
        Dim strEmpIDs As String

        Try
            Dim cmdSelect As New OleDb.OleDbCommand
            Dim dsEmployee As New DataSet
            Dim daEmployee As New OleDb.OleDbDataAdapter
            Dim cmdReader As New OleDb.OleDbCommand
            Dim sqlText, strSelect, sqlGroup As String
            Dim intNum, intGrpNum As Integer
            Dim cmdAgent As OleDb.OleDbCommand

            gp_ProcessTB(Me.TB)
            ' set form color 
            Me.BackColor = gc_formColor
            Me.Text = "Copy " & gs_TimeEntry_CusLabels(0) & " Monitoring Settings"
            ' Any value other than "2" restores the saved Top and Left, falling back to the
            ' current values when nothing is stored; "2" maximizes the form instead. Width and
            ' Height are saved on close but are not read back here.
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") <> "2" Then
                Me.Top = gf_GetRegSetting("AG2015", Me.Name, "Top", Me.Top)       ' obtain top of window
                Me.Left = gf_GetRegSetting("AG2015", Me.Name, "Left", Me.Left)     ' obtain left of window
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            Me.ApplyEmp.Text = gs_Employee_CusLabels(0)
            '11/28/2010
            Me.chkEmployee.Text = chkEmployee.Text.Replace("Employee's", gs_Employee_CusLabels(0))
            Me.Label1.Text = gs_Employee_CusLabels(0)
            Me.Label6.Text = gs_Employee_CusLabels(0) & " Group"
            ' Day checkbox captions are replaced with Finnish names when the current culture is
            ' fi-FI; other cultures keep the designer text.
            If Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                Me.chkDaySun.Text = "Sunnuntai"
                Me.chkDayMon.Text = "Maanantai"
                Me.chkDayTue.Text = "Tiistai"
                Me.chkDayWed.Text = "Keskiviikko"
                Me.chkDayThur.Text = "Torstai"
                Me.chkDayFri.Text = "Perjantai"
                Me.chkDaySat.Text = "Lauantai"
            End If

            With cmdSelect
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With
            ' The target employee list holds only employees whose Status is neither Inactive nor
            ' Terminated, sorted by ID and read from cnGlobal.
            sqlText = "SELECT EmployeeID, EmpLName, EmpFName, EmpTitle, IsSub FROM Employee WHERE Status NOT IN('Inactive','Terminated') ORDER BY EmployeeID;"
            cmdSelect.CommandText = sqlText
            daEmployee.SelectCommand = cmdSelect
            If dsEmployee.Tables("Employee") IsNot Nothing Then dsEmployee.Tables("Employee").Clear()
            daEmployee.Fill(dsEmployee, "Employee")
            Me.cmbBQEmp.DataSource = Nothing
            Me.cmbBQEmp.DataSource = dsEmployee.Tables("Employee")
            System.Windows.Forms.Application.DoEvents()
            If Me.cmbBQEmp.Rows.Count > 0 Then
                Me.cmbBQEmp.Rows(0).Selected = True
                Me.cmbBQEmp.Rows(0).Activated = True
            End If

            ' The target group list holds every group ID that appears in EmployeeGroupDetail,
            ' whether or not its members have Agent rows.
            sqlText = "SELECT DISTINCT EGID FROM EmployeeGroupDetail ORDER BY EGID"
            cmdSelect.CommandText = sqlText
            daEmployee.SelectCommand = cmdSelect
            If dsEmployee.Tables("EGRP") IsNot Nothing Then dsEmployee.Tables("EGRP").Clear()
            daEmployee.Fill(dsEmployee, "EGRP")
            Me.cmbBQEmpGp.DataSource = Nothing
            Me.cmbBQEmpGp.DataSource = dsEmployee.Tables("EGRP")
            System.Windows.Forms.Application.DoEvents()
            If Me.cmbBQEmpGp.Rows.Count > 0 Then
                Me.cmbBQEmpGp.Rows(0).Selected = True
                Me.cmbBQEmpGp.Rows(0).Activated = True
            End If

            'SET Employees from Agent table into the drop down list.........
            With cmdSelect
                ' The same command object is pointed at ConAG for the Agent table; the EmpAP table
                ' it fills becomes the source employee list.
                .CommandType = CommandType.Text
                .Connection = ConAG
            End With

            sqlText = "SELECT * FROM Agent ORDER BY EmployeeID"
            cmdSelect.CommandText = sqlText
            daEmployee.SelectCommand = cmdSelect
            If dsEmployee.Tables("EmpAP") IsNot Nothing Then dsEmployee.Tables("EmpAP").Clear()
            daEmployee.Fill(dsEmployee, "EmpAP")

            ' Agent rows are counted first, so the reader loop and the row selection below run
            ' only when Agent has at least one row.
            cmdAgent = New OleDb.OleDbCommand("SELECT Count(*) FROM Agent", ConAG)
            intNum = CInt(cmdAgent.ExecuteScalar)
            'if EmployeeID table is not empty...
            If intNum > 0 Then
                With cmdReader
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = sqlText
                    ldrAgent = .ExecuteReader
                End With
                ' Walks Agent in EmployeeID order. Rows whose MyTrim result is empty trigger a
                ' delete; the rest add an OR term to strEmpIDs with quotes doubled, so IDs A and
                ' O'B give EmployeeID='A' or EmployeeID='O''B'.
                While ldrAgent.Read
                    If Not strEmpIDs = "" Then
                        strEmpIDs = strEmpIDs & " or "
                    End If
                    strSelect = MyTrim(ldrAgent("EmployeeID"))
                    If strSelect = "" Then
                        Dim delcmd As New OleDb.OleDbCommand
                        delcmd.Connection = ConAG
                        ' Removes every Agent row whose EmployeeID is exactly the empty string.
                        sqlText = "DELETE FROM Agent where EmployeeID='';"
                        delcmd.CommandText = sqlText
                        delcmd.ExecuteNonQuery()
                    Else
                        Me.cmbAPEmp.DataSource = Nothing
                        Me.cmbAPEmp.DataSource = dsEmployee.Tables("EmpAP")
                        strEmpIDs = strEmpIDs & "EmployeeID='" & Replace(ldrAgent("EmployeeID") & "", "'", "''") & "'"
                    End If
                End While
                ldrAgent.Close()
                ldrAgent = Nothing
                ' The first source employee is selected before fp_DisplayEmpRules runs at the end
                ' of Load.
                Me.cmbAPEmp.Rows(0).Selected = True
                Me.cmbAPEmp.Rows(0).Activated = True
            End If

            ' SET Employees Groups from EmployeeGroup table into the drop down list.........
            If strEmpIDs <> "" Then
                sqlGroup = "SELECT DISTINCT EGID from EmployeeGroupDetail " & _
                              "WHERE ( "
                ' For example, strEmpIDs of EmployeeID='A' or EmployeeID='B' gives SELECT DISTINCT
                ' EGID from EmployeeGroupDetail WHERE ( EmployeeID='A' or EmployeeID='B').
                sqlGroup = sqlGroup & strEmpIDs & ")"
                cmdSelect.Connection = cnGlobal
                cmdSelect.CommandText = sqlGroup
                daEmployee.SelectCommand = cmdSelect
                If dsEmployee.Tables("EmpGrp") IsNot Nothing Then dsEmployee.Tables("EmpGrp").Clear()
                daEmployee.Fill(dsEmployee, "EmpGrp")

                Dim cmdEmpGrp As OleDb.OleDbCommand
                cmdEmpGrp = New OleDb.OleDbCommand("SELECT Count(*) FROM EmployeeGroupDetail", cnGlobal)
                ' ExecuteScalar needs an open connection, while the earlier Fill calls open and
                ' close cnGlobal themselves, so it is opened here if closed.
                If cnGlobal.State = ConnectionState.Closed Then cnGlobal.Open()
                intGrpNum = CInt(cmdEmpGrp.ExecuteScalar)
                ' The binding inside the read loop repeats once per group row read; afterwards the
                ' source group list shows EmpGrp with its first row selected.
                If intGrpNum > 0 Then
                    With cmdReader
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = sqlGroup
                        ldrEmpGroup = .ExecuteReader
                    End With
                    While ldrEmpGroup.Read
                        Me.cmbAPEmpGp.DataSource = Nothing
                        Me.cmbAPEmpGp.DataSource = dsEmployee.Tables("EmpGrp")
                        Me.cmbAPEmpGp.Rows(0).Selected = True
                        Me.cmbAPEmpGp.Rows(0).Activated = True
                    End While
                    ldrEmpGroup.Close()
                    ldrEmpGroup = Nothing
                End If
            End If
            ' Shows the settings of whichever source employee cmbAPEmp now holds.
            fp_DisplayEmpRules()

            ' fp_DisplayEmpRules enables cmbBQEmp, so both target lists are disabled after it
            ' returns; optBQEmp or optBQGroup later enables the matching one.
            Me.cmbBQEmp.Enabled = False
            Me.cmbBQEmpGp.Enabled = False
            ' These disposals are skipped when an exception jumps to the Catch.
            daEmployee.Dispose()
            dsEmployee.Dispose()

        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' Readers are closed here as well, in case an exception left one open.
            If ldrAgent IsNot Nothing Then ldrAgent.Close()
            If ldrEmpGroup IsNot Nothing Then ldrEmpGroup.Close()
            BringToFront()
            System.Windows.Forms.Application.DoEvents()
        End Try
        ' Usage tracking starts outside the Try, so it runs even when loading failed.
        If objBQInstrumentGlobal IsNot Nothing Then objBQInstrumentGlobal.StartUsageTrack(Me.Name)
    End Sub

    ''' <summary>
    ''' Saves window placement for the next Load. A minimized form is first restored to Normal so
    ''' that its real bounds are stored with State "0"; a maximized form stores State "2" and no
    ''' bounds.
    ''' </summary>
    Private Sub frmEmpRules_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        Try
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            If Me.WindowState = FormWindowState.Normal Then
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Top", Me.Top)               'store top of window
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Height", Me.Height)         'store height of window
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Width", Me.Width)           'store width of window
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "Left", Me.Left)             'store left of window
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "State", "0")                ' save state
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                regDeclarations.gf_SaveRegSetting("AG2015", Me.Name, "State", "2")                ' save state
            End If

        Catch ex As Exception
        Finally
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Target option for one employee: only cmbBQEmp is usable.
    ''' </summary>
    Private Sub optBQEmp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBQEmp.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = True
            cmbBQEmpGp.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Target option for a group: only cmbBQEmpGp is usable.
    ''' </summary>
    Private Sub optBQGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBQGroup.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Disables both target lists and clears both target options, so fp_ApplyEmpSettings then finds
    ''' no target checked and saves nothing.
    ''' </summary>
    Private Sub optDelEmp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = False
            optBQEmp.Checked = False
            optBQGroup.Checked = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Disables both target lists but, unlike optDelEmp_CheckedChanged, leaves the target options
    ''' as they are.
    ''' </summary>
    Private Sub optDelGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = False
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Accepts backspace (8) and digits only. Any other key beeps and is dropped by setting
    ''' Handled, and unlike txtDailyGrace_KeyPress no decimal separator passes.
    ''' </summary>
    Private Sub TxtGraceHrs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Then
            GoTo EventExitSub
        End If
        If Not IsNumeric(Chr(KeyAscii)) Then
            KeyAscii = 0
            Beep()
        End If
EventExitSub:
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as TxtGraceHrs_KeyPress: backspace and digits pass, and every other key is
    ''' swallowed with a beep.
    ''' </summary>
    Private Sub TxtMinHours_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Then
            GoTo EventExitSub
        End If
        If Not IsNumeric(Chr(KeyAscii)) Then
            KeyAscii = 0
            Beep()
        End If
EventExitSub:
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The source employee list is bound to whole Agent rows, so every settings column is hidden.
    ''' Only EmployeeID shows, captioned with the custom employee label and spanning the combo's
    ''' width.
    ''' </summary>
    Private Sub cmbAPEmp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = gs_Employee_CusLabels(0) & " ID"
            .Columns("EmployeeID").Width = cmbAPEmp.Width
            .Columns("Frequency").Hidden = True
            .Columns("DailyGrace").Hidden = True
            .Columns("WeeklyGrace").Hidden = True
            .Columns("HrsOnSun").Hidden = True
            .Columns("HrsOnMon").Hidden = True
            .Columns("HrsOnTue").Hidden = True
            .Columns("HrsOnWed").Hidden = True
            .Columns("HrsOnThu").Hidden = True
            .Columns("HrsOnFri").Hidden = True
            .Columns("HrsOnSat").Hidden = True
            .Columns("wdSunday").Hidden = True
            .Columns("wdMonday").Hidden = True
            .Columns("wdTuesday").Hidden = True
            .Columns("wdWednesday").Hidden = True
            .Columns("wdThursday").Hidden = True
            .Columns("wdFriday").Hidden = True
            .Columns("wdSaturday").Hidden = True
            .Columns("chkEmployee").Hidden = True
            .Columns("RequiresSubmission").Hidden = True
        End With
        fp_SetGridlayout(e, False)

    End Sub

    ''' <summary>
    ''' The target employee list shows ID, first name, last name and a narrow Type column; EmpTitle
    ''' is loaded but hidden.
    ''' </summary>
    Private Sub cmbBQEmp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbBQEmp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 65

            .Columns("EmpFName").Header.Caption = "First Name"
            .Columns("EmpFName").Width = 95

            .Columns("EmpLName").Header.Caption = "Last Name"
            .Columns("EmpLName").Width = 95

            .Columns("EmpTitle").Hidden = True

            .Columns("IsSub").Header.Caption = "Type"
            .Columns("IsSub").Width = 30
            Try
                ' The value list maps an IsSub value of -1 to the vendor image, centred, so those
                ' rows show the picture in the Type column while other values show as stored. Any
                ' failure while building the list is ignored, and the column keeps its plain
                ' values.
                Dim valuelist As Infragistics.Win.ValueList = e.Layout.ValueLists.Add("VendorList")
                valuelist.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DisplayTextAndPictureAlignedWithDisplayStyle
                Dim valuelistitem As Infragistics.Win.ValueListItem = valuelist.ValueListItems.Add(-1)
                valuelistitem.Appearance.Image = My.Resources.vendor
                valuelistitem.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                .Columns("IsSub").ValueList = valuelist
                .Columns("IsSub").Header.ToolTipText = "Image displayed if user is a " & gs_Vendor_CusLabels(0)
            Catch ex As Exception
            End Try
        End With
        fp_SetGridlayout(e, False)
    End Sub
    ''' <summary>
    ''' The target group list shows only the group ID.
    ''' </summary>
    Private Sub cmbBQEmpGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbBQEmpGp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns("EGID").Header.Caption = "ID"
            .Columns("EGID").Width = 100
        End With
        fp_SetGridlayout(e, False)
    End Sub

    ''' <summary>
    ''' Closing runs the FormClosing and Closed handlers, which store the window placement.
    ''' </summary>
    Private Sub cmdclose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' The source group list, captioned Group ID, spans the combo's width.
    ''' </summary>
    Private Sub cmbAPEmpGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpGp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns("EGID").Header.Caption = "Group ID"
            .Columns("EGID").Width = cmbAPEmpGp.Width
        End With
        fp_SetGridlayout(e, False)
    End Sub

    ''' <summary>
    ''' Returns True only when cmbAPEmp names a source employee, at least one of Daily or Weekly is
    ''' checked, and at least one weekday box is not Unchecked. The first failing check shows a
    ''' message, focuses the related control and returns False. fp_UpdateAgent relies on this check
    ''' to always have a frequency to write.
    ''' </summary>
    Private Function ff_CheckEmpRule() As Boolean
        Dim strEmployeeID As String
        ff_CheckEmpRule = True

        strEmployeeID = Me.cmbAPEmp.Text
        If Len(Trim(strEmployeeID)) = 0 Then
            MessageBox.Show("Please select the " & gs_Employee_CusLabels(0) & " whose setting you want to copy.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.cmbAPEmp.Focus()
            ff_CheckEmpRule = False
            GoTo ExitFunction
        ElseIf chkDaily.Checked = False And chkWeekly.Checked = False Then
            MessageBox.Show("You have not selected a frequency for Time Card Check!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.chkWeekly.Focus()
            ff_CheckEmpRule = False
            GoTo ExitFunction
        ElseIf chkDaySun.CheckState = 0 And chkDayMon.CheckState = 0 And chkDayTue.CheckState = 0 And chkDayWed.CheckState = 0 And chkDayThur.CheckState = 0 And chkDayFri.CheckState = 0 And chkDaySat.CheckState = 0 Then
            MessageBox.Show("Please select days for Time Card Check!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.chkDayWed.Focus()
            ff_CheckEmpRule = False
            GoTo ExitFunction
        End If
ExitFunction:
    End Function

    ''' <summary>
    ''' Same branches and messages as fp_ApplyEmpSettings, but without its exception handler.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If (optBQEmp.Checked Or optBQGroup.Checked) And (ApplyEmp.Checked = False And ApplyGroup.Checked = False) Then
            MessageBox.Show(("Please select a Group or " & gs_Employee_CusLabels(0) & " to apply settings from."), "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf optBQEmp.Checked Then
            If ff_CheckEmpRule() = False Then Exit Sub
            fp_UpdateAgent()
            MessageBox.Show("Data was saved successfully.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf optBQGroup.Checked Then
            cmbAPEmpGp.Enabled = True
            Cursor.Current = Cursors.WaitCursor
            fp_UpdateGroup()
            MessageBox.Show("Data was saved successfully.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Writes the on-screen settings to the Agent row of the employee in cmbBQEmp. It edits the row
    ''' if one exists and adds one if not, working through a DataSet and a command builder, then
    ''' rebinds the source employee list to the refreshed table.
    ''' </summary>
    Private Sub fp_UpdateAgent()
        Try
            Dim dacmddb1 As OleDb.OleDbCommandBuilder = Nothing
            Dim dr As DataRow()
            Dim agent_row As DataRow
            Dim daAgentEmp As New OleDb.OleDbDataAdapter
            Dim dsAgentEmp As New DataSet
            Dim strEmpID As String
            Dim cmdSelect As New OleDb.OleDbCommand
            strEmpID = cmbBQEmp.Text.Trim
            cmdSelect.Connection = ConAG
            ' The whole Agent table is loaded because OleDbCommandBuilder derives its UPDATE and
            ' INSERT from this single-table SELECT. It needs a primary key or unique column in the
            ' result to build the UPDATE.
            cmdSelect.CommandText = "SELECT * FROM AGENT"
            daAgentEmp.SelectCommand = cmdSelect
            If dsAgentEmp.Tables("Agent_Data") IsNot Nothing Then dsAgentEmp.Tables("Agent_Data").Clear()
            daAgentEmp.Fill(dsAgentEmp, "Agent_Data")
            dacmddb1 = New OleDb.OleDbCommandBuilder(daAgentEmp)

            ' DataTable.Select filter with quotes doubled, so O'B becomes EmployeeID='O''B'; only
            ' the first match is edited.
            dr = dsAgentEmp.Tables("Agent_Data").Select("EmployeeID='" & Replace(strEmpID, "'", "''") & "'")
            If dr.Length > 0 Then
                dr(0).BeginEdit()
                ' Double.Parse uses the current culture, so fi-FI text such as 2,5 reads as 2.5.
                ' Empty or non-numeric text throws, and the Catch reports it before Update is
                ' reached, so nothing is written.
                dr(0)("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                dr(0)("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                ' Frequency 3 means both, 1 daily only and 2 weekly only. Both calling paths run
                ' ff_CheckEmpRule first, so one of these branches always applies.
                If chkDaily.Checked And chkWeekly.Checked Then
                    dr(0)("frequency") = 3            '"3-Both"
                ElseIf chkDaily.Checked And chkWeekly.Checked = False Then
                    dr(0)("frequency") = 1            '"1-Daily"
                ElseIf chkDaily.Checked = False And chkWeekly.Checked Then
                    dr(0)("frequency") = 2            '"2-Weekly"
                End If

                ' CheckState values (0, 1 or 2) are stored as numbers, the same numbers
                ' fp_DisplayEmpRules turns back into CheckState.
                dr(0)("chkEmployee") = chkEmployee.CheckState
                dr(0)("RequiresSubmission") = chkRequiresSubmission.CheckState
                dr(0)("wdSunday") = chkDaySun.CheckState
                dr(0)("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                dr(0)("wdMonday") = chkDayMon.CheckState
                dr(0)("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                dr(0)("wdTuesday") = chkDayTue.CheckState
                dr(0)("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                dr(0)("wdWednesday") = chkDayWed.CheckState
                dr(0)("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                dr(0)("wdThursday") = chkDayThur.CheckState
                dr(0)("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                dr(0)("wdFriday") = chkDayFri.CheckState
                dr(0)("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                dr(0)("wdSaturday") = chkDaySat.CheckState
                dr(0)("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                dr(0).EndEdit()
                dr(0) = Nothing
            Else
                agent_row = dsAgentEmp.Tables("Agent_Data").NewRow
                ' The new row's key is the untrimmed combo text, while the lookup above used the
                ' trimmed text.
                agent_row("EmployeeID") = cmbBQEmp.Text & ""
                agent_row("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                agent_row("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                If chkDaily.Checked And chkWeekly.Checked Then
                    agent_row("frequency") = 3            '"Both"
                ElseIf chkDaily.Checked And chkWeekly.Checked = False Then
                    agent_row("frequency") = 1            '"Daily"
                ElseIf chkDaily.Checked = False And chkWeekly.Checked Then
                    agent_row("frequency") = 2            '"Weekly"
                End If

                agent_row("chkEmployee") = chkEmployee.CheckState
                agent_row("RequiresSubmission") = chkRequiresSubmission.CheckState
                agent_row("wdSunday") = chkDaySun.CheckState
                agent_row("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                agent_row("wdMonday") = chkDayMon.CheckState
                agent_row("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                agent_row("wdTuesday") = chkDayTue.CheckState
                agent_row("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                agent_row("wdWednesday") = chkDayWed.CheckState
                agent_row("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                agent_row("wdThursday") = chkDayThur.CheckState
                agent_row("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                agent_row("wdFriday") = chkDayFri.CheckState
                agent_row("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                agent_row("wdSaturday") = chkDaySat.CheckState
                agent_row("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                dsAgentEmp.Tables("Agent_Data").Rows.Add(agent_row)
                agent_row = Nothing
            End If
            ' Update runs only when a row was edited or added, and it sends just those changed
            ' rows back through ConAG.
            If dsAgentEmp.HasChanges(DataRowState.Modified) Or dsAgentEmp.HasChanges(DataRowState.Added) Then daAgentEmp.Update(dsAgentEmp.Tables("Agent_Data"))

            System.Windows.Forms.Application.DoEvents()
            ' Rebinding cmbAPEmp to the reloaded table makes a newly added employee available as a
            ' source straight away.
            Me.cmbAPEmp.DataSource = Nothing
            Me.cmbAPEmp.DataSource = dsAgentEmp.Tables("Agent_Data")
            Me.cmbAPEmp.Rows(0).Selected = True
            Me.cmbAPEmp.Rows(0).Activated = True
            daAgentEmp.Dispose()
            dsAgentEmp.Dispose()

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the on-screen settings to every member of the group in cmbBQEmpGp. Members already
    ''' in Agent are updated in batches of up to 50 IDs, then members still missing from Agent get a
    ''' new row with the same values. Numbers are written into the SQL through ff_SqlNum, so
    ''' decimals use a period whatever the culture.
    ''' </summary>
    Private Sub fp_UpdateGroup()
        Dim ldrAgent As OleDb.OleDbDataReader
        Dim intFrequency As Short
        Dim strEmployeeID As String
        Dim cmdAP, cmdEmpGroup As OleDb.OleDbCommand
        Dim intCount As Short
        Dim strGroup, sql As String
        Dim varEmpCount As Object
        Dim intGroup As Short
        Dim drEmpAgent() As DataRow
        Dim strCancel As String

        Try
            cmdEmpGroup = New OleDb.OleDbCommand
            strGroup = Trim(cmbBQEmpGp.Text)
            ' Reads the member list from cnGlobal into EmpGrp_One; this table drives both loops
            ' below.
            sql = "SELECT EmployeeID FROM EmployeeGroupDetail WHERE  EGID = ?"
            daGeneral = New OleDb.OleDbDataAdapter(sql, cnGlobal)
            daGeneral.SelectCommand.Parameters.AddWithValue("@EGID", strGroup)
            If dsGeneral.Tables("EmpGrp_One") IsNot Nothing Then dsGeneral.Tables("EmpGrp_One").Clear()
            daGeneral.Fill(dsGeneral, "EmpGrp_One")
            daGeneral.Dispose()

            cmdAP = New OleDb.OleDbCommand

            ' varEmpCount is the last row index and the upper bound of both loops. An empty group
            ' shows a message and returns before anything is written.
            If dsGeneral.Tables("EmpGrp_One").Rows.Count > 0 Then
                varEmpCount = dsGeneral.Tables("EmpGrp_One").Rows.Count - 1
            Else
                MessageBox.Show("There are no " & gs_Employee_CusLabels(0) & " in the " & gs_Employee_CusLabels(0) & " Group " & strGroup, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Try
                With cmdAP
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT * FROM AGENT"
                    ldrAgent = .ExecuteReader
                End With
            Catch ex As Exception
            Finally
                ldrAgent.Close()
                ldrAgent = Nothing
            End Try

            cmdEmpGroup.Connection = ConAG
            ' If neither frequency box is checked, intFrequency keeps its default of 0, and 0 is
            ' what gets written.
            If chkDaily.Checked = True And chkWeekly.Checked = True Then
                intFrequency = 3            '"3-Both"
            ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                intFrequency = 1            '"1-Daily"
            ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                intFrequency = 2            '"2-Weekly"
            End If

            ' The SET clause is built once and reused for every batch; only the WHERE clause
            ' changes.
            sql = "UPDATE Agent SET "
            sql = sql & "Frequency=" & intFrequency
            sql = sql & ",DailyGrace=" & ff_SqlNum(txtDailyGrace.Text)
            sql = sql & ",WeeklyGrace=" & ff_SqlNum(txtWeeklyGrace.Text)
            sql = sql & ",wdSunday=" & CType(chkDaySun.CheckState, Integer)
            sql = sql & ",HrsOnSun=" & ff_SqlNum(txtSunHrs.Text)
            sql = sql & ",wdMonday=" & CType(chkDayMon.CheckState, Integer)
            sql = sql & ",HrsOnMon=" & ff_SqlNum(txtMonHrs.Text)
            sql = sql & ",wdTuesday=" & CType(chkDayTue.CheckState, Integer)
            sql = sql & ",HrsOnTue=" & ff_SqlNum(txtTueHrs.Text)
            sql = sql & ",wdWednesday=" & CType(chkDayWed.CheckState, Integer)
            sql = sql & ",HrsOnWed=" & ff_SqlNum(txtWedHrs.Text)
            sql = sql & ",wdThursday=" & CType(chkDayThur.CheckState, Integer)
            sql = sql & ",HrsOnThu=" & ff_SqlNum(txtThuHrs.Text)
            sql = sql & ",wdFriday=" & CType(chkDayFri.CheckState, Integer)
            sql = sql & ",HrsOnFri=" & ff_SqlNum(txtFriHrs.Text)
            sql = sql & ",wdSaturday=" & CType(chkDaySat.CheckState, Integer)
            sql = sql & ",HrsOnSat=" & ff_SqlNum(txtSatHrs.Text)
            ' A CheckState concatenates as its number, so Checked becomes 1.
            sql = sql & ",chkEmployee=" & chkEmployee.CheckState & ""
            sql = sql & ",RequiresSubmission=" & chkRequiresSubmission.CheckState & ""
            ' intCount starts at 1 and rises after each ID, so it passes 50 right after the 50th
            ' ID. For example, 120 members give varEmpCount 119 and three UPDATEs covering 50, 50
            ' and 20 IDs, the last one sent when intGroup reaches 119.
            intCount = 1
            For intGroup = 0 To CType(varEmpCount, Short)
                If strEmployeeID <> "" Then
                    strEmployeeID = strEmployeeID & ","
                End If
                ' IDs are quoted with doubled quotes and comma-joined for the IN list; IDs with no
                ' Agent row simply match nothing in the UPDATE.
                strEmployeeID = strEmployeeID & "'" & Replace(dsGeneral.Tables("EmpGrp_One").Rows(intGroup)("EmployeeID") & "", "'", "''") & "'"
                intCount = intCount + 1
                If (intCount > 50) Or (intGroup = varEmpCount) Then
                    cmdEmpGroup.CommandText = sql & " WHERE EmployeeID IN (" & strEmployeeID & ");"
                    cmdEmpGroup.ExecuteNonQuery()
                    intCount = 1
                    strEmployeeID = ""
                End If
            Next  'End updating a Group

            ' The second pass inserts rows for members the UPDATE could not reach because they had
            ' no Agent row.
            For intGroup = 0 To CType(varEmpCount, Short)
                ' Agent IDs are reloaded on every pass, so an ID inserted earlier in this loop is
                ' seen as present if the group lists it again.
                daGeneral = New OleDb.OleDbDataAdapter("SELECT EmployeeID FROM AGENT", ConAG)
                If dsGeneral.Tables("Emp_Agent") IsNot Nothing Then dsGeneral.Tables("Emp_Agent").Clear()
                daGeneral.Fill(dsGeneral, "Emp_Agent")
                daGeneral.Dispose()

                strCancel = dsGeneral.Tables("EmpGrp_One").Rows(intGroup)("EmployeeID")

                '      Check if Employee is already in the Agent table
                drEmpAgent = dsGeneral.Tables("Emp_Agent").Select("EmployeeID='" & Replace(strCancel, "'", "''") & "'")
                ' Members already in Agent were covered by the batched UPDATE and are skipped.
                If drEmpAgent.Length > 0 Then
                    GoTo next_EmpGrp
                Else
                    'Add Employee in the Agent table
                    sql = "INSERT INTO Agent(DailyGrace,WeeklyGrace,Frequency,"
                    sql = sql & "wdsunday,HrsOnSun,wdmonday,HrsOnMon,wdtuesday,HrsOnTue,"
                    sql = sql & "wdwednesday,HrsOnWed,wdthursday,HrsOnThu,wdfriday,HrsOnFri,"
                    sql = sql & "wdsaturday,HrsOnSat,EmployeeID,chkEmployee,RequiresSubmission) "
                    sql = sql & "VALUES ("
                    ' A ff_SqlNum failure here happens after the batched UPDATEs have already run,
                    ' so existing members keep their new values while missing members are not
                    ' added.
                    sql = sql & ff_SqlNum(txtDailyGrace.Text) & ","
                    sql = sql & ff_SqlNum(txtWeeklyGrace.Text) & ","
                    sql = sql & intFrequency & ","

                    sql = sql & chkDaySun.CheckState & ","
                    sql = sql & ff_SqlNum(txtSunHrs.Text) & ","
                    sql = sql & chkDayMon.CheckState & ","
                    sql = sql & ff_SqlNum(txtMonHrs.Text) & ","
                    sql = sql & chkDayTue.CheckState & ","
                    sql = sql & ff_SqlNum(txtTueHrs.Text) & ","
                    sql = sql & chkDayWed.CheckState & ","
                    sql = sql & ff_SqlNum(txtWedHrs.Text) & ","
                    sql = sql & chkDayThur.CheckState & ","
                    sql = sql & ff_SqlNum(txtThuHrs.Text) & ","
                    sql = sql & chkDayFri.CheckState & ","
                    sql = sql & ff_SqlNum(txtFriHrs.Text) & ","
                    sql = sql & chkDaySat.CheckState & ","
                    sql = sql & ff_SqlNum(txtSatHrs.Text) & ",'"
                    ' The employee ID is the only string value and is quoted with doubled quotes;
                    ' every other value is a number or a CheckState number.
                    sql = sql & Replace(strCancel, "'", "''") & "',"
                    sql = sql & chkEmployee.CheckState & ","
                    sql = sql & chkRequiresSubmission.CheckState
                    sql = sql & ");"
                    cmdEmpGroup.CommandText = sql
                    cmdEmpGroup.ExecuteNonQuery()
                End If
next_EmpGrp:
                drEmpAgent = Nothing
            Next
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub


    ''' <summary>
    ''' Parses with the current culture and writes with the invariant culture, so the result is
    ''' always a valid SQL numeric literal. Under fi-FI, 2,5 gives 2.5, and under en-US, 2.5 stays
    ''' 2.5. Empty or non-numeric text throws a FormatException, which the caller's Catch reports.
    ''' </summary>
    Private Function ff_SqlNum(ByVal strText As String) As String
        Return Double.Parse(strText).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Opens help for this form; any error goes to the shared exception handler.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
        Try
            Call GenDeclerations.gp_ShowHelp(9, Me)
        Catch ex As Exception
            Call gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared key-up handler for all four lists. On Error Resume Next means any error raised by
    ''' gp_ddkeyup is ignored.
    ''' </summary>
    Private Sub cmbAPEmp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBQEmp.KeyUp, cmbBQEmpGp.KeyUp, cmbAPEmp.KeyUp, cmbAPEmpGp.KeyUp
        On Error Resume Next
        gp_ddkeyup(e, sender)
    End Sub

    ''' <summary>
    ''' Source option for one employee: only cmbAPEmp is usable.
    ''' </summary>
    Private Sub ApplyEmp_CheckedChanged(ByVal eventsender As System.Object, ByVal e As System.EventArgs) Handles ApplyEmp.CheckedChanged
        If eventsender.Checked Then
            Me.cmbAPEmp.Enabled = True
            Me.cmbAPEmpGp.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Source option for a group: only cmbAPEmpGp is usable.
    ''' </summary>
    Private Sub ApplyGroup_CheckedChanged(ByVal eventsender As System.Object, ByVal e As System.EventArgs) Handles ApplyGroup.CheckedChanged
        If eventsender.Checked Then
            Me.cmbAPEmp.Enabled = False
            Me.cmbAPEmpGp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Selects from the caret to the end of the text on entry, so typing replaces the selected
    ''' part.
    ''' </summary>
    Private Sub txtWeeklyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Enter
        txtWeeklyGrace.SelectionLength = txtWeeklyGrace.Text.Length
    End Sub
    ''' <summary>
    ''' On leaving, empty text becomes 0 and any other value is reformatted through CDbl, so 05
    ''' becomes 5. Text that CDbl cannot convert is replaced by 0, so the later Double.Parse and
    ''' ff_SqlNum calls do not meet empty text.
    ''' </summary>
    Private Sub txtWeeklyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Leave
        Try
            If txtWeeklyGrace.Text = "" Then txtWeeklyGrace.Text = 0
            txtWeeklyGrace.Text = CDbl(txtWeeklyGrace.Text).ToString
        Catch ex As Exception
            txtWeeklyGrace.Text = 0
        End Try

    End Sub

    Private Sub txtDailyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Enter
        txtDailyGrace.SelectionLength = txtDailyGrace.Text.Length
    End Sub
    ''' <summary>
    ''' Key filter shared by both grace boxes and the seven hour boxes. Backspace and digits always
    ''' pass, and the allowed decimal separator is a period (46), or a comma (44) under fi-FI. Any
    ''' other key beeps and is dropped. Pasted text does not pass through KeyPress, so only the
    ''' Leave handlers check it.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtMonHrs.KeyPress, txtFriHrs.KeyPress, txtWeeklyGrace.KeyPress, txtWedHrs.KeyPress, txtThuHrs.KeyPress, txtTueHrs.KeyPress, txtSunHrs.KeyPress, txtSatHrs.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 8 Then
            GoTo EventExitSub
        End If
        If KeyAscii = Keys.Back Then
        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 46) And Not (Globalization.CultureInfo.CurrentCulture.Name = "fi-FI") Then
            KeyAscii = 0
            Beep()
        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 44) And Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
            KeyAscii = 0
            Beep()
        End If
EventExitSub:
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same normalisation as txtWeeklyGrace_Leave, applied to the daily grace box.
    ''' </summary>
    Private Sub txtDailyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave
        Try
            If txtDailyGrace.Text = "" Then txtDailyGrace.Text = 0
            txtDailyGrace.Text = CDbl(txtDailyGrace.Text).ToString
        Catch ex As Exception
            txtDailyGrace.Text = 0
        End Try

    End Sub
    ''' <summary>
    ''' Hour boxes: empty text becomes 0, a value over 24 is capped at 24 after a warning (30
    ''' becomes 24), and text Double.Parse cannot read becomes 0. Values within range keep their
    ''' text unchanged.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSunHrs.Leave, txtMonHrs.Leave, txtTueHrs.Leave, txtWedHrs.Leave, txtThuHrs.Leave, txtFriHrs.Leave, txtSatHrs.Leave
        Dim tmp_txtboxctrl As TextBox
        tmp_txtboxctrl = CType(sender, TextBox)
        If tmp_txtboxctrl.Text = "" Then tmp_txtboxctrl.Text = 0
        Try
            If (Double.Parse(tmp_txtboxctrl.Text)) > 24 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tmp_txtboxctrl.Text = 24
            End If
        Catch ex As Exception
            tmp_txtboxctrl.Text = 0
        End Try

    End Sub

    ''' <summary>
    ''' Same selection behaviour as the grace boxes, shared by the seven hour boxes.
    ''' </summary>
    Private Sub txtSunHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSunHrs.Enter, txtMonHrs.Enter, txtTueHrs.Enter, txtWedHrs.Enter, txtThuHrs.Enter, txtFriHrs.Enter, txtSatHrs.Enter
        Dim tmp_txtboxctrl As TextBox
        tmp_txtboxctrl = CType(sender, TextBox)
        tmp_txtboxctrl.SelectionLength = tmp_txtboxctrl.Text.Length
    End Sub

    ''' <summary>
    ''' Dispatches on the tool key: kApply runs fp_ApplyEmpSettings, kExit closes the form and kHelp
    ''' opens help.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        Select Case e.Tool.Key
            Case "kHelp"
                Call GenDeclerations.gp_ShowHelp(7, Me)
            Case "kApply"
                fp_ApplyEmpSettings()
            Case "kExit"
                Me.Close()
        End Select
    End Sub

    Private Sub txtSunHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.TextChanged

    End Sub

End Class
