' Drives the report form's discrete pick-list: pressing the button on one of six txtDiscrete
' editors drops Grid1 below it, filled with rows for the field chosen in the matching cmbField
' combo. The SQL comes from Repdeclarations.fp_SetSQL, and each result is cached in ds_Filters as
' table "_SelectItem1" to "_SelectItem6", so later drops rebind without querying. Grid1's layout
' event relabels headers with the custom labels and leaves only the "Sel" checkbox editable. The
' option handlers switch each slot between the discrete editor and its From/To range combos, and
' fp_HandleRangeorDiscreteFilters restores a saved filter into one of those two modes.
#Region " IMPORTS "
#End Region
Partial Public Class frmReports
  Inherits System.Windows.Forms.Form

#Region " FORM CONTROLS "

#Region "DATABASE ACCESS - DIM STATEMENTS "

#End Region

#End Region 'FORM CONTROLS


#Region " GRID EVENTS "

  ''' <summary>
  ''' Runs whenever Grid1 gets a new DataSource, so each freshly bound pick-list table gets the same
  ''' column setup and header captions.
  ''' </summary>
  Private Sub Grid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Grid1.InitializeLayout
    Dim i As Integer


    gp_SetColorScheme(sender, True, False, False, True, 10, 0)


    ' Select the Column.
    With e.Layout.Bands(0)
      'Set Check Box for Select column
      .Columns("Sel").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox

      ' Keeps the checkbox column narrow and first, ahead of the value columns returned by the
      ' query.
      .Columns("sel").Width = 10
      .Columns("sel").Header.VisiblePosition = 0
      ' ComboOrder, CustomValues and IsNumericValue are expected in every pick-list table; hiding
      ' them leaves only the selectable values visible.
      .Columns("ComboOrder").Hidden = True
      .Columns("CustomValues").Hidden = True
      .Columns("IsNumericValue").Hidden = True

      ' Every cell, Sel included, is disabled here; Sel is re-enabled after the loop, so that step
      ' must stay after it.
      For i = 0 To .Columns.Count - 1
        'make cells uneditable
        .Columns(i).CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

        Dim cHead As Infragistics.Win.UltraWinGrid.ColumnHeader
        ' Each column has its own Try, so a failure on one caption (for example a label array
        ' shorter than the index used) leaves that caption partly replaced and moves on to the
        ' next column.
        Try
          cHead = .Columns(i).Header
          ' The numbered "Other" tokens are replaced before the bare "Project", "Client" and
          ' "Employee" tokens, because once "Project" is rewritten "ProjectOther2" no longer
          ' matches. Example: "ProjectOther2" becomes gs_Project_CusLabels(0) & " " &
          ' gs_Project_CusLabels(2).
          If cHead.Caption.Contains("ProjectOther1") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther1", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(1))
          If cHead.Caption.Contains("ProjectOther2") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther2", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(2))
          If cHead.Caption.Contains("ProjectOther3") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther3", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(3))
          If cHead.Caption.Contains("ProjectOther4") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther4", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(4))
          If cHead.Caption.Contains("ProjectOther5") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther5", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(5))
          If cHead.Caption.Contains("ProjectOther6") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther6", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(6))
          If cHead.Caption.Contains("ProjectOther7") = True Then cHead.Caption = cHead.Caption.Replace("ProjectOther7", gs_Project_CusLabels(0) & " " & gs_Project_CusLabels(7))

          If cHead.Caption.Contains("ClientOther1") = True Then cHead.Caption = cHead.Caption.Replace("ClientOther1", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(1))
          If cHead.Caption.Contains("ClientOther2") = True Then cHead.Caption = cHead.Caption.Replace("ClientOther2", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(2))
          If cHead.Caption.Contains("ClientOther3") = True Then cHead.Caption = cHead.Caption.Replace("ClientOther3", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(3))
          If cHead.Caption.Contains("ClientOther4") = True Then cHead.Caption = cHead.Caption.Replace("ClientOther4", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(4))
          If cHead.Caption.Contains("ClientOther5") = True Then cHead.Caption = cHead.Caption.Replace("ClientOther5", gs_Client_CusLabels(0) & " " & gs_Client_CusLabels(5))

          ' Employee numbering is offset: EmpOther1 to EmpOther5 read gs_Employee_CusLabels(3) to
          ' (7), not (1) to (5) as Project and Client do.
          If cHead.Caption.Contains("EmpOther1") = True Then cHead.Caption = cHead.Caption.Replace("EmpOther1", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(3))
          If cHead.Caption.Contains("EmpOther2") = True Then cHead.Caption = cHead.Caption.Replace("EmpOther2", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(4))
          If cHead.Caption.Contains("EmpOther3") = True Then cHead.Caption = cHead.Caption.Replace("EmpOther3", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(5))
          If cHead.Caption.Contains("EmpOther4") = True Then cHead.Caption = cHead.Caption.Replace("EmpOther4", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(6))
          If cHead.Caption.Contains("EmpOther5") = True Then cHead.Caption = cHead.Caption.Replace("EmpOther5", gs_Employee_CusLabels(0) & " " & gs_Employee_CusLabels(7))

          ' The generic tokens are replaced by the entity's label followed by a space, so
          ' "ProjectName" becomes the project label, a space, then "Name".
          If cHead.Caption.Contains("Activity") = True Then cHead.Caption = cHead.Caption.Replace("Activity", gs_ActivityCode_CusLabels(0) & " ")
          If cHead.Caption.Contains("Expense") = True Then cHead.Caption = cHead.Caption.Replace("Expense", gs_ExpenseCode_CusLabels(0) & " ")

          If cHead.Caption.Contains("Project") = True Then cHead.Caption = cHead.Caption.Replace("Project", gs_Project_CusLabels(0) & " ")
          If cHead.Caption.Contains("Client") = True Then cHead.Caption = cHead.Caption.Replace("Client", gs_Client_CusLabels(0) & " ")
          If cHead.Caption.Contains("Employee") = True Then cHead.Caption = cHead.Caption.Replace("Employee", gs_Employee_CusLabels(0) & " ")
          If cHead.Caption.Contains("Vendor") = True Then cHead.Caption = cHead.Caption.Replace("Vendor", gs_Vendor_CusLabels(0) & " ")
          If cHead.Caption.Contains("Budget") = True Then cHead.Caption = cHead.Caption.Replace("Budget", gs_Budget_Cuslabels(0) & " ")
          If cHead.Caption.Contains("TimeEntry") = True Then cHead.Caption = cHead.Caption.Replace("TimeEntry", gs_TimeEntry_CusLabels(0) & " ")
          If cHead.Caption.Contains("Time Entry") = True Then cHead.Caption = cHead.Caption.Replace("Time Entry", gs_TimeEntry_CusLabels(0) & " ")
          If cHead.Caption.Contains("ExpLog") = True Then cHead.Caption = cHead.Caption.Replace("ExpLog", gs_ExpenseLog_CusLabels(0) & " ")
          If cHead.Caption.Contains("Exp Log") = True Then cHead.Caption = cHead.Caption.Replace("Exp Log", gs_ExpenseLog_CusLabels(0) & " ")
          If cHead.Caption.Contains("Expense") = True Then cHead.Caption = cHead.Caption.Replace("Expense", gs_ExpenseCode_CusLabels(0) & " ")

          ' The header object belongs to the column; this only drops the local reference before
          ' the next pass.
          cHead = Nothing

        Catch ex As Exception

        End Try
      Next
      ' Restores editing on the checkbox column only, so users can tick rows while every value
      ' cell stays read-only.
      .Columns("Sel").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
    End With
     
  End Sub

  ''' <summary>
  ''' One handler serves all six discrete editors. The last character of the sender's name picks the
  ''' slot: editor N maps to cmbField(N+2), cmbFrom/cmbTo(N+2), filter number N+2 and cache table
  ''' "_SelectItemN".
  ''' </summary>
  Private Sub txtDiscrete1_BeforeEditorButtonDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.BeforeEditorButtonDropDownEventArgs) Handles txtDiscrete1.BeforeEditorButtonDropDown, txtDiscrete2.BeforeEditorButtonDropDown, txtDiscrete3.BeforeEditorButtonDropDown, txtDiscrete4.BeforeEditorButtonDropDown, txtDiscrete5.BeforeEditorButtonDropDown, txtDiscrete6.BeforeEditorButtonDropDown
    Dim ls_Field As String
    Dim ls_FieldValue As String
    Dim WhichFilter As String
    Dim ls_SQL As String
    Dim ls_Table As String
    Dim lb_NoIDField As Boolean
    Dim lb_BlankRow As Boolean
    Dim cmbFrom As Infragistics.Win.UltraWinGrid.UltraCombo
    Dim cmbTo As Infragistics.Win.UltraWinGrid.UltraCombo
    Dim ls_Comment As String
    Dim ls_sql_Array(4) As String
    Dim ds_FillDS As DataTable

    ' With neither report database chosen there is no connection to query, so the drop-down is
    ' cancelled outright.
    If rbUseBQAccessDB.Checked = False And rbUseBQSQLDB.Checked = False Then
      e.Cancel = True
      Exit Sub
    End If

    ' Places the grid just under the editor with its right edge lined up with the editor's right
    ' edge. Example: editor Left 100, Width 80, grid Width 200 gives grid Left 100 - (200 - 80) =
    ' -20, so both right edges sit at 180.
    Grid1.Top = sender.Top + sender.Height
    Grid1.Left = sender.Left - (Grid1.Width - sender.Width)
    ' Clearing the source first means an early exit below (empty field) shows an empty grid rather
    ' than the previous slot's rows.
    Grid1.DataSource = Nothing

    Select Case sender.Name.Substring(sender.Name.Length - 1, 1)
      Case "1"
        WhichFilter = "3"
        ls_Field = cmbField3.Text.Trim
        If ls_Field.Trim = "" Then Exit Sub
        ls_FieldValue = cmbField3.Name
        ls_Table = "_SelectItem1"
        ' Cache hit: a table already built for this slot is rebound as is, keeping the user's
        ' earlier checkbox ticks and skipping the database.
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem1") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem1")
          Exit Sub
        End If

      Case "2"
        WhichFilter = "4"
        ls_Field = cmbField4.Text.Trim
        If ls_Field.Trim = "" Then Exit Sub
        ls_FieldValue = cmbField4.Name
        ls_Table = "_SelectItem2"
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem2") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem2")
          Exit Sub
        End If


      Case "3"
        WhichFilter = "5"
        ls_Field = cmbField5.Text.Trim
        If ls_Field.Trim = "" Then Exit Sub
        ls_FieldValue = cmbField5.Name
        ls_Table = "_SelectItem3"
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem3") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem3")
          Exit Sub
        End If

      Case "4"
        WhichFilter = "6"
        ls_Field = cmbField6.Text.Trim
        If ls_Field.Trim = "" Then Exit Sub
        ls_FieldValue = cmbField6.Name
        ls_Table = "_SelectItem4"
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem4") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem4")
          Exit Sub
        End If

      ' Slots 5 and 6 have no empty-field check here; the check inside the Try below covers them.
      Case "5"
        WhichFilter = "7"
        ls_Field = cmbField7.Text.Trim
        ls_FieldValue = cmbField7.Name
        ls_Table = "_SelectItem5"
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem5") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem5")
          Exit Sub
        End If

      Case "6"
        WhichFilter = "8"
        ls_Field = cmbField8.Text.Trim
        ls_FieldValue = cmbField8.Name
        ls_Table = "_SelectItem6"
        If ds_Filters IsNot Nothing AndAlso ds_Filters.Tables("_SelectItem6") IsNot Nothing Then
          Grid1.DataSource = ds_Filters.Tables("_SelectItem6")
          Exit Sub
        End If
    End Select

    Try
      If ls_Field = "" Then
        Exit Sub
      End If

      If rbUseBQAccessDB.Checked Then
        ' fp_SetSQL returns the query in element 0, a comment in 1, and the no-ID-field and
        ' blank-row flags in 2 and 3. The "JET" or "SQL" argument follows the chosen database
        ' radio button.
        ls_sql_Array = Repdeclarations.fp_SetSQL(ls_Field, WhichFilter, "JET")
      Else
        If rbUseBQSQLDB.Checked Then ls_sql_Array = Repdeclarations.fp_SetSQL(ls_Field, WhichFilter, "SQL") Else Exit Sub
      End If

      ls_SQL = ls_sql_Array(0)
      ls_Comment = ls_sql_Array(1)
      ' These string elements convert implicitly to Boolean; a value that is not a Boolean string
      ' throws and is reported by the Catch below.
      lb_NoIDField = ls_sql_Array(2)
      lb_BlankRow = ls_sql_Array(3)

      'Test For Which CMB
      Select Case ls_FieldValue.ToUpper()
        Case "CMBFIELD3"
          cmbFrom = cmbFrom3
          cmbTo = cmbTo3
        Case "CMBFIELD4"
          cmbFrom = cmbFrom4
          cmbTo = cmbTo4
        Case "CMBFIELD5"
          cmbFrom = cmbFrom5
          cmbTo = cmbTo5
        Case "CMBFIELD6"
          cmbFrom = cmbFrom6
          cmbTo = cmbTo6
        Case "CMBFIELD7"
          cmbFrom = cmbFrom7
          cmbTo = cmbTo7
        Case "CMBFIELD8"
          cmbFrom = cmbFrom8
          cmbTo = cmbTo8
      End Select

      ' Choosing discrete values empties and locks the matching range combos, so a slot never
      ' carries both a range and a discrete pick.
      cmbFrom.Enabled = False
      cmbTo.Enabled = False
      cmbFrom.Text = ""
      cmbTo.Text = ""

      'Get Field Name
      ls_Field = cmbField3.Text.Trim
      Dim ls_Dims As String = "NA"
      Dim ls_ProjectField As String = ""
      Dim ls_ClientField As String = ""

      Dim ls_FieldComboSelected As String = gf_GetReportFieldName(ls_Field, ls_Dims, ls_ProjectField, ls_ClientField)

      'Open Database
      ds_FillDS = mdlMain.gf_GetDataTable(ls_SQL, ls_ConnectStringForReports)
      ds_FillDS.TableName = ls_Table
      ' ds_Filters is created lazily on the first query from any slot.
      If ds_Filters Is Nothing Then
        ds_Filters = New DataSet
      End If
      ' A DataSet cannot hold two tables with the same name, so any older table for this slot is
      ' removed before the new one is added.
      If ds_Filters.Tables(ls_Table) IsNot Nothing Then
        ds_Filters.Tables.Remove(ls_Table)
      End If
      ds_Filters.Tables.Add(ds_FillDS)
      Grid1.DataSource = ds_Filters.Tables(ls_Table)
      ' For tables without an ID field, the second column is hidden.
      If lb_NoIDField Then Grid1.DisplayLayout.Bands(0).Columns(1).Hidden = True
    Catch ex As Exception
      gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
    End Try
  End Sub

  ''' <summary>
  ''' Builds a comma-separated list of one column's values from the cached table for the given slot
  ''' number (the "N" in "_SelectItemN"). ds_Filters must already exist, since its Tables collection
  ''' is read without a null check.
  ''' </summary>
  Private Sub fp_MakeSQL_SelectItems(ByVal pFilterNum As String)
    'Criteria for drop downs
    '1.  If there is a fieldname there must be a fieldnum for the SQL way of setting up the filters
    '2.  If there is a custom combo populated with a blank row and you pick that blank row then you
    '    must have an empty fieldnum for the SQL way of setting up the filters
    Dim ltmp_Row() As DataRow
    Dim li_IDField As Integer
    Dim i As Integer
    Dim ls_Quotes As String
    Dim ls_TableName As String
    Dim ls_sql_Array(4) As String
    Dim lb_NoIDField As Boolean
    Dim ls_FilterString As String

    ls_TableName = "_SelectItem" & pFilterNum
    If ds_Filters.Tables(ls_TableName) IsNot Nothing Then
      Dim lb_BlankRow As Boolean
      ' Only the flags in elements 2 and 3 are used here, taken from the field chosen in
      ' cmbField1.
      ls_sql_Array = Repdeclarations.fp_SetSQL(cmbField1.Text.Trim, "", "JET")

      'Check to see if the Table has an ID field.  If it does not the use = stmt else use IN stmt
      'InvPICO table is an example of a table that does not have an ID field
      Dim ls_SQL As String = ls_sql_Array(0)
      lb_NoIDField = ls_sql_Array(2)
      lb_BlankRow = ls_sql_Array(3)

      Dim ldr_Rows() As DataRow
      ' Select with no criteria returns every row of the cached table, in table order.
      ldr_Rows = ds_Filters.Tables(ls_TableName).Select
      ' Tables with an ID field take their values from column 0; otherwise column 1 is used.
      If lb_NoIDField = False Then
        li_IDField = 0
      Else
        li_IDField = 1
      End If

      ls_Quotes = ""
      ' Values are quoted unless the blank-row flag is set. Example: rows holding 12 and 15 give
      ' "'12','15'" when the flag is False and "12,15" when it is True.
      If lb_BlankRow = False Then
        ls_Quotes = "'"
      End If

      ' An empty table skips the loop, leaving ls_FilterString as Nothing.
      For i = 0 To ldr_Rows.GetUpperBound(0)
        If i <> 0 Then
          ls_FilterString += "," & ls_Quotes & ldr_Rows(i)(li_IDField) & ls_Quotes
        Else
          ls_FilterString = ls_Quotes & ldr_Rows(i)(li_IDField) & ls_Quotes
        End If
      Next
    End If

  End Sub
  ''' <summary>
  ''' Checking the discrete option enables the pick-list editor and disables the matching From/To
  ''' range combos; unchecking reverses both.
  ''' </summary>
  Private Sub optDiscrete1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete1.CheckedChanged
    txtDiscrete1.Enabled = optDiscrete1.Checked
    cmbFrom3.Enabled = Not optDiscrete1.Checked
    cmbTo3.Enabled = Not optDiscrete1.Checked
  End Sub

  Private Sub optDiscrete2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete2.CheckedChanged
    txtDiscrete2.Enabled = optDiscrete2.Checked
    cmbFrom4.Enabled = Not optDiscrete2.Checked
    cmbTo4.Enabled = Not optDiscrete2.Checked
  End Sub

  Private Sub optDiscrete3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete3.CheckedChanged
    txtDiscrete3.Enabled = optDiscrete3.Checked
    cmbFrom5.Enabled = Not optDiscrete3.Checked
    cmbTo5.Enabled = Not optDiscrete3.Checked
  End Sub

  Private Sub optDiscrete4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete4.CheckedChanged
    txtDiscrete4.Enabled = optDiscrete4.Checked
    cmbFrom6.Enabled = Not optDiscrete4.Checked
    cmbTo6.Enabled = Not optDiscrete4.Checked
  End Sub

  ''' <summary>
  ''' pFilterString(0) carries the filter kind and pFilterString(1) its value; pFilterNum "3" to "8"
  ''' picks the same controls the drop-down handler uses for that slot.
  ''' </summary>
  Private Sub fp_HandleRangeorDiscreteFilters(ByRef pFilterString() As String, ByRef pFilterNum As String, ByRef pDR As String)
    'This will only be called from the fp_SetUpFilters if the FormulaFilterField has a value
    'the fp_SetUpFilters function checks to see if the formula filterfield has a value before
    'it calls this function
    '-------------------------------------------------------------------
    'get the formula that represents the range or empty from the FilterString

    'NOTE:  Period Filter will always be a range filter

    Dim cmbFromTemp As Infragistics.Win.UltraWinGrid.UltraCombo
    Dim txtDisTemp As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Dim optDisTemp As RadioButton


    ' In Visual Basic a Nothing string also compares equal to "", so a missing value returns here
    ' as well.
    If pFilterString(1) = "" Then
      Exit Sub
    End If

    ' A pFilterNum outside "3" to "8" leaves the controls as Nothing; the resulting exception is
    ' reported by the handler below rather than raised.
    Try
      Select Case pFilterNum
        Case "3"
          cmbFromTemp = cmbFrom3
          txtDisTemp = txtDiscrete1
          optDisTemp = optDiscrete1
        Case "4"
          cmbFromTemp = cmbFrom4
          txtDisTemp = txtDiscrete2
          optDisTemp = optDiscrete2
        Case "5"
          cmbFromTemp = cmbFrom5
          txtDisTemp = txtDiscrete3
          optDisTemp = optDiscrete3
        Case "6"
          cmbFromTemp = cmbFrom6
          txtDisTemp = txtDiscrete4
          optDisTemp = optDiscrete4
        Case "7"
          cmbFromTemp = cmbFrom7
          txtDisTemp = txtDiscrete5
          optDisTemp = optDiscrete5
        Case "8"
          cmbFromTemp = cmbFrom8
          txtDisTemp = txtDiscrete6
          optDisTemp = optDiscrete6
      End Select

      ' The kind marker is compared upper-cased, so any letter case selects the range path, which
      ' fills only the From combo. Any other marker is treated as a discrete filter and handed to
      ' fp_SetDiscreteFilters with the slot's editor, option button and pDR.
      If (pFilterString(0)).ToUpper = "BRINOMEX_RANGE" Then
        'Apply the range to the filter
        cmbFromTemp.Text = pFilterString(1) & ""
      Else
        'A discrete filter
        fp_SetDiscreteFilters(pFilterString, txtDisTemp, pDR, optDisTemp)
      End If

    Catch ex As Exception
      gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
    End Try
  End Sub
#End Region
End Class
