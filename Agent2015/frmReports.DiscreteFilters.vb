' Manages the report form's filter slots, each pairing a field combo (cmbField3 to cmbField8) with
' From/To combos for a range and a text editor (txtDiscrete1 to txtDiscrete6) for picking
' individual items. Editor N belongs to field combo N+2, and its picked items live in a table
' named "_SelectItemN" inside the form's shared ds_Filters dataset, where a nonzero "Sel" column
' marks a chosen row. fp_SetDiscreteFilters loads a slot's table and re-marks items from a saved
' ".|"-joined string. fp_MakeDiscreteFilterString turns the marked rows back into that same
' string, so the two round-trip. Option buttons, close-up and field-change handlers reset the
' editor captions and drop a slot's table.
#Region "frmReports Code"

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form
#Region "Common Report Constants"
#Region "Structures for Generic Report lists"
#End Region
#End Region
#Region "Common Report Variables"
#End Region

    ''' <summary>
    ''' Restores a saved discrete selection for one slot: the editor's name picks the slot,
    ''' pFilterString(1) holds the saved items, and pOpt is checked before anything else, so its
    ''' CheckedChanged handlers run even if the method exits early.
    ''' </summary>
    Private Sub fp_SetDiscreteFilters(ByRef pFilterString() As String, ByRef pTxtEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor, ByRef pDR As String, ByVal pOpt As System.Windows.Forms.RadioButton)
        Dim ls_fillsql As String
        Dim ls_ComboName As String
        Dim fieldVal As String
        Dim ls_SelectItemsString As String
        Dim ls_Column As String
        Dim lstrFieldsArray(4) As String
        Dim lb_ShowExpired As Boolean
        Dim lb_ShowHidden As Boolean
        Dim ls_dbflag As String = "JET"
        Dim dropIndex As Integer
        pOpt.Checked = True
        ' The editor name's final digit selects the slot; e.g. txtDiscrete2 maps to cmbField4 and
        ' table "_SelectItem2", and ls_LastChar becomes "4", the combo number handed to fp_SetSQL.
        Dim ls_LastChar As String = pTxtEditor.Name.Substring(pTxtEditor.Name.Length - 1, 1)
        Dim ls_SelectItemsTable As String
        Dim dt As DataTable
        Dim ls_FromCombo As Infragistics.Win.UltraWinGrid.UltraCombo
        Dim ls_ToCombo As Infragistics.Win.UltraWinGrid.UltraCombo
        Dim delIndex As Integer
        Dim i As Integer
        Dim ls_delimiter(0) As String

        Select Case ls_LastChar
            Case "1"
                ls_LastChar = "3"
                fieldVal = cmbField3.Text.Trim
                ls_ComboName = cmbField3.Name
                ls_SelectItemsTable = "_SelectItem1" 'concatenate for tablename
            Case "2"
                ls_LastChar = "4"
                fieldVal = cmbField4.Text.Trim
                ls_ComboName = cmbField4.Name
                ls_SelectItemsTable = "_SelectItem2" 'concatenate for tablename
            Case "3"
                ls_LastChar = "5"
                fieldVal = cmbField5.Text.Trim
                ls_ComboName = cmbField5.Name
                ls_SelectItemsTable = "_SelectItem3" 'concatenate for tablename
            Case "4"
                ls_LastChar = "6"
                fieldVal = cmbField6.Text.Trim
                ls_ComboName = cmbField6.Name
                ls_SelectItemsTable = "_SelectItem4" 'concatenate for tablename
            Case "5"
                ls_LastChar = "7"
                fieldVal = cmbField7.Text.Trim
                ls_ComboName = cmbField7.Name
                ls_SelectItemsTable = "_SelectItem5" 'concatenate for tablename
            Case "6"
                ls_LastChar = "8"
                fieldVal = cmbField8.Text.Trim
                ls_ComboName = cmbField8.Name
                ls_SelectItemsTable = "_SelectItem6" 'concatenate for tablename
        End Select

        Try
            ' A name ending outside "1" to "6" matches no case and leaves fieldVal Nothing, which
            ' VB's = treats as equal to "", so that case also exits here.
            If fieldVal = "" Then
                Exit Sub
            End If
            ' The database flag for fp_SetSQL stays "JET" unless rbUseBQSQLDB is checked.
            If rbUseBQSQLDB.Checked Then
                ls_dbflag = "SQL"
            End If

            ' fp_SetSQL returns the fill query in slot 0, a column name in slot 1 and two flags as
            ' text in slots 2 and 3; lb_ShowExpired is read again from the loaded table further
            ' down.
            lstrFieldsArray = fp_SetSQL(fieldVal, ls_LastChar, ls_dbflag)
            ls_fillsql = lstrFieldsArray(0)
            ls_Column = lstrFieldsArray(1)
            'Assign these values just in case. If more caption options are added 
            'revisit this later
            lb_ShowExpired = lstrFieldsArray(2)
            lb_ShowHidden = lstrFieldsArray(3)
            'Set the apropriate combo boxes 
            Select Case ls_ComboName.ToUpper
                Case "CMBFIELD3"
                    ls_FromCombo = cmbFrom3
                    ls_ToCombo = cmbTo3
                Case "CMBFIELD4"
                    ls_FromCombo = cmbFrom4
                    ls_ToCombo = cmbTo4
                Case "CMBFIELD5"
                    ls_FromCombo = cmbFrom5
                    ls_ToCombo = cmbTo5
                Case "CMBFIELD6"
                    ls_FromCombo = cmbFrom6
                    ls_ToCombo = cmbTo6
                Case "CMBFIELD7"
                    ls_FromCombo = cmbFrom7
                    ls_ToCombo = cmbTo7
                Case "CMBFIELD8"
                    ls_FromCombo = cmbFrom8
                    ls_ToCombo = cmbTo8
            End Select
            ' Discrete mode replaces the range, so both range combos for this slot are disabled
            ' and emptied.
            ls_FromCombo.Enabled = False
            ls_ToCombo.Enabled = False
            'clear out the contents of the combos
            ls_FromCombo.Text = ""
            ls_ToCombo.Text = ""

            'Get datatable from SQL
            dt = mdlMain.gf_GetDataTable(ls_fillsql, ls_ConnectStringForReports)
            ' The slot-based name is how the close-up handler, fp_MakeDiscreteFilterString and the
            ' reset routines find this table later.
            dt.TableName = ls_SelectItemsTable
            'build the dataset to hold the datatables
            If ds_Filters Is Nothing Then
                ds_Filters = New DataSet
            End If
            'remove datatable if it exists
            If ds_Filters.Tables(ls_SelectItemsTable) IsNot Nothing Then
                ds_Filters.Tables.Remove(ls_SelectItemsTable)
            End If
            'add To datatable array
            ds_Filters.Tables.Add(dt)

            ' Splits on ".|", the joiner fp_MakeDiscreteFilterString uses, dropping empty pieces;
            ' e.g. "A.|B.|.|C" gives A, B and C.
            ls_delimiter(0) = ".|"
            lstrFieldsArray = pFilterString(1).Split(ls_delimiter, StringSplitOptions.RemoveEmptyEntries)
            ' The first row's second-to-last column holds the ShowExpired flag as text, converted
            ' to Boolean; an empty result set makes Rows(0) throw into the Catch. The flag picks
            ' the item column: 0 normally, 1 when true.
            lb_ShowExpired = ds_Filters.Tables(ls_SelectItemsTable).Rows(0)(ds_Filters.Tables(ls_SelectItemsTable).Columns.Count - 2).ToString
            If Not lb_ShowExpired Then
                dropIndex = 0
            Else
                dropIndex = 1 'skip the picklelist field added in at the end. this is also in the datatable
            End If

            ' Each row whose item value exactly equals any saved entry gets Sel = -1 (VB's True);
            ' the inner loop stops at the first match for that row.
            For i = 0 To ds_Filters.Tables(ls_SelectItemsTable).Rows.Count - 1
                For delIndex = 0 To lstrFieldsArray.Length - 1
                    If ds_Filters.Tables(ls_SelectItemsTable).Rows(i)(dropIndex) = lstrFieldsArray(delIndex) Then
                        ds_Filters.Tables(ls_SelectItemsTable).Rows(i).Item("Sel") = -1
                        Exit For
                    End If
                Next
            Next
            ' The count is the number of saved entries, not matched rows; e.g. "A.|B.|C" with only
            ' A and B in the table still shows "3 Items Selected".
            pTxtEditor.Text = lstrFieldsArray.Length & " Items Selected"

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''' <summary>
    ''' Runs for editors 1 to 4 when the pick list closes, counting rows with Sel &lt;&gt; 0. With
    ''' none selected, the caption resets and the slot's table is dropped, so
    ''' fp_MakeDiscreteFilterString later finds no table and returns Nothing for that slot.
    ''' </summary>
    Private Sub txtDiscrete1_AfterEditorButtonCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtDiscrete3.AfterEditorButtonCloseUp, txtDiscrete2.AfterEditorButtonCloseUp, txtDiscrete1.AfterEditorButtonCloseUp, txtDiscrete4.AfterEditorButtonCloseUp
        Dim drarray() As DataRow

        Select Case sender.Name
            Case "txtDiscrete1"
                If ds_Filters IsNot Nothing Then
                    If ds_Filters.Tables("_SelectItem1") IsNot Nothing Then
                        drarray = ds_Filters.Tables("_SelectItem1").Select("Sel <> 0")
                        If drarray.Length > 0 Then
                            txtDiscrete1.Text = drarray.Length & " Items Selected"
                        Else
                            txtDiscrete1.Text = "Select Items"
                            ds_Filters.Tables.Remove("_SelectItem1")
                        End If
                    End If
                End If
            Case "txtDiscrete2"
                If ds_Filters IsNot Nothing Then
                    If ds_Filters.Tables("_SelectItem2") IsNot Nothing Then
                        drarray = ds_Filters.Tables("_SelectItem2").Select("Sel <> 0")
                        If drarray.Length > 0 Then
                            txtDiscrete2.Text = drarray.Length & " Items Selected"
                        Else
                            txtDiscrete2.Text = "Select Items"
                            ds_Filters.Tables.Remove("_SelectItem2")
                        End If
                    End If
                End If
            Case "txtDiscrete3"
                If ds_Filters IsNot Nothing Then
                    If ds_Filters.Tables("_SelectItem3") IsNot Nothing Then
                        drarray = ds_Filters.Tables("_SelectItem3").Select("Sel <> 0")
                        If drarray.Length > 0 Then
                            txtDiscrete3.Text = drarray.Length & " Items Selected"
                        Else
                            txtDiscrete3.Text = "Select Items"
                            ds_Filters.Tables.Remove("_SelectItem3")
                        End If
                    End If
                End If
            Case "txtDiscrete4"
                If ds_Filters IsNot Nothing Then
                    If ds_Filters.Tables("_SelectItem4") IsNot Nothing Then
                        drarray = ds_Filters.Tables("_SelectItem4").Select("Sel <> 0")
                        If drarray.Length > 0 Then
                            txtDiscrete4.Text = drarray.Length & " Items Selected"
                        Else
                            txtDiscrete4.Text = "Select Items"
                            ds_Filters.Tables.Remove("_SelectItem4")
                        End If
                    End If
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Builds the saved item string for slot pFilterNum ("1" to "6"); it returns Nothing when the
    ''' slot's table is absent or no row is marked, since the string is then never assigned.
    ''' </summary>
    Public Function fp_MakeDiscreteFilterString(ByVal pFilterNum As String) As String
        Dim ls_FilterString As String
        Dim dropIndex As Integer
        Dim i As Integer
        Dim delimiter As String
        Dim lstrFieldsArray(4) As String
        Dim dt_TempSort As New DataTable
        Dim ls_SelectItemsTable As String = "_SelectItem" & pFilterNum
        Dim lb_ShowHidden As Boolean
        Dim lb_ShowExpired As Boolean
        Dim dv As DataView

        Try
            If ds_Filters.Tables(ls_SelectItemsTable) Is Nothing Then Exit Function
            ' The last two columns of the first row carry the ShowExpired and ShowHidden flags as
            ' text; ShowExpired decides which column holds the item value, the same rule
            ' fp_SetDiscreteFilters uses when re-marking.
            lb_ShowExpired = ds_Filters.Tables(ls_SelectItemsTable).Rows(0)(ds_Filters.Tables(ls_SelectItemsTable).Columns.Count - 2).ToString
            lb_ShowHidden = ds_Filters.Tables(ls_SelectItemsTable).Rows(0)(ds_Filters.Tables(ls_SelectItemsTable).Columns.Count - 1).ToString
            dv = ds_Filters.Tables(ls_SelectItemsTable).DefaultView
            ' Filtering the table's shared DefaultView and copying it with ToTable snapshots only
            ' the marked rows; the filter is cleared again after the loop so the view shows every
            ' row afterwards.
            dv.RowFilter = "Sel <> 0"
            dt_TempSort = dv.ToTable
            If Not lb_ShowExpired Then
                dropIndex = 0
            Else
                dropIndex = 1 'skip the picklelist field added in at the end. this is also in the datatable
            End If
            If Not lb_ShowHidden Then
                delimiter = "'"
            Else
                delimiter = String.Empty
            End If

            ' Joins item values with ".|"; e.g. marked items "A" and "C" give "A.|C", the form
            ' fp_SetDiscreteFilters splits.
            For i = 0 To dt_TempSort.Rows.Count - 1
                If i <> 0 Then
                    ls_FilterString += ".|" & dt_TempSort.Rows(i)(dropIndex)
                Else
                    ls_FilterString = dt_TempSort.Rows(i)(dropIndex)
                End If
            Next
            dv.RowFilter = Nothing
            Return ls_FilterString
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Function


    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck; slot 1 passes its field combo number "3" to
    ''' fp_ResetDataTable and resets the editor caption.
    ''' </summary>
    Private Sub optRange1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange1.CheckedChanged
        fp_ResetDataTable("3")
        txtDiscrete1.Text = "Select Items"
    End Sub

    ''' <summary>
    ''' Same as slot 1, with field combo number "4".
    ''' </summary>
    Private Sub optRange2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange2.CheckedChanged
        fp_ResetDataTable("4")
        txtDiscrete2.Text = "Select Items"
    End Sub

    ''' <summary>
    ''' Same as slot 1, with field combo number "5".
    ''' </summary>
    Private Sub optRange3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange3.CheckedChanged
        fp_ResetDataTable("5")
        txtDiscrete3.Text = "Select Items"
    End Sub

    ''' <summary>
    ''' Same as slot 1, with field combo number "6".
    ''' </summary>
    Private Sub optRange4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange4.CheckedChanged
        fp_ResetDataTable("6")
        txtDiscrete4.Text = "Select Items"
    End Sub

    ''' <summary>
    ''' Captions are built from the first custom label of each array; e.g. a label "Staff" gives
    ''' "Staff Groups" and "Staff Titles".
    ''' </summary>
    Private Sub fp_SetCustLabels()
        chkEmpGps.Text = gs_Employee_CusLabels(0) & " Groups"
        chkClientGps.Text = gs_Client_CusLabels(0) & " Groups"
        chktitle.Text = gs_Employee_CusLabels(0) & " Titles"
    End Sub

    ''' <summary>
    ''' pComboOrder is a field combo number "3" to "8" or "ALL". Combo N clears table
    ''' "_SelectItem(N-2)". Other values match no case and change nothing.
    ''' </summary>
    Private Sub fp_ResetComboandButtonOptions(ByVal pComboOrder As String)
        'Changes to the combobox reset anything done with the buttons

        Try
            Select Case pComboOrder
                Case "3"
                    txtDiscrete1.Text = "Select Items"

                    ' Range combos are disabled only while the slot is in discrete mode, so in
                    ' range mode they stay editable.
                    If optDiscrete1.Checked Then
                        cmbFrom3.Enabled = False
                        cmbTo3.Enabled = False
                    End If

                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem1")
                        End If
                    End If

                Case "4"
                    txtDiscrete2.Text = "Select Items"

                    If optDiscrete2.Checked Then
                        cmbFrom4.Enabled = False
                        cmbTo4.Enabled = False
                    End If
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem2")
                        End If
                    End If
                Case "5"
                    txtDiscrete3.Text = "Select Items"

                    If optDiscrete3.Checked Then
                        cmbFrom5.Enabled = False
                        cmbTo5.Enabled = False
                    End If
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem3")
                        End If
                    End If
                Case "6"
                    txtDiscrete4.Text = "Select Items"

                    If optDiscrete4.Checked Then
                        cmbFrom6.Enabled = False
                        cmbTo6.Enabled = False
                    End If
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem4")
                        End If
                    End If
                Case "7"
                    txtDiscrete5.Text = "Select Items"

                    If optDiscrete5.Checked Then
                        cmbFrom7.Enabled = False
                        cmbTo7.Enabled = False
                    End If
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem5") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem5")
                        End If
                    End If
                Case "8"
                    txtDiscrete6.Text = "Select Items"

                    If optDiscrete6.Checked Then
                        cmbFrom8.Enabled = False
                        cmbTo8.Enabled = False
                    End If
                    If Not ds_Filters Is Nothing Then
                        If Not ds_Filters.Tables("_SelectItem6") Is Nothing Then
                            ds_Filters.Tables.Remove("_SelectItem6")
                        End If
                    End If
                ' Each optRange assignment that changes a value raises that button's
                ' CheckedChanged handler synchronously, which calls fp_ResetDataTable while
                ' ds_Filters still exists; only afterwards is the dataset dropped. Editors and
                ' option buttons for slots 5 and 6 and their range combos are left as they are,
                ' while chk1 to chk6 are all cleared.
                Case "ALL"
                    'Reset the combos, if a field is changed in any field, all lookups are reset
                    txtDiscrete1.Text = "Select Items"
                    txtDiscrete2.Text = "Select Items"
                    txtDiscrete3.Text = "Select Items"
                    txtDiscrete4.Text = "Select Items"
                    optRange1.Checked = True
                    optRange2.Checked = True
                    optRange3.Checked = True
                    optRange4.Checked = True
                    cmbFrom3.Enabled = False
                    cmbTo3.Enabled = False
                    cmbFrom4.Enabled = False
                    cmbTo4.Enabled = False
                    cmbFrom5.Enabled = False
                    cmbTo5.Enabled = False
                    cmbFrom6.Enabled = False
                    cmbTo6.Enabled = False
                    chk1.Checked = False
                    chk2.Checked = False
                    chk3.Checked = False
                    chk4.Checked = False
                    chk5.Checked = False
                    chk6.Checked = False
                    ' Dropping the dataset discards every "_SelectItem" table at once;
                    ' fp_SetDiscreteFilters creates a new one on next use.
                    ds_Filters = Nothing
            End Select
        Catch

        End Try

    End Sub


    Private Sub cmbField7_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField7.AfterCloseUp
        ' DoEvents lets pending UI messages be processed before the dependent combos are filled
        ' from the chosen field.
        Application.DoEvents()
        If Trim(cmbField7.Text) <> "" Then
            fp_FillCombos(cmbField7)
        End If
        ' Recording the text after the fill lets the Leave handler skip a second fill when focus
        ' leaves with the same value.
        fs_GotFocusText = cmbField7.Text
        'adding for checkbox
        If Trim(sender.Text) <> "" Then
            chk7.CheckState = CheckState.Checked
        End If
        ' Field combo 7 belongs to slot 5, so this resets txtDiscrete5 and drops "_SelectItem5".
        fp_ResetComboandButtonOptions("7")
    End Sub

    Private Sub cmbField7_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbField7.BeforeDropDown
        ' Errors are ignored if the dropdown has no band or column yet; the first column is
        ' stretched to the control's width.
        On Error Resume Next
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub


    Private Sub cmbField7_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField7.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns(0).Width = 130
            .ColHeadersVisible = False
            ' A single-column list has no "FieldName" column to hide; with more columns that name
            ' must exist or the lookup fails.
            If .Columns.Count > 1 Then
                .Columns("FieldName").Hidden = True
            End If
        End With
    End Sub

    Private Sub cmbField7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField7.KeyDown
        gp_ddkeyup(e, cmbField7)
    End Sub

    Private Sub cmbField7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField7.Leave
        Application.DoEvents()
        ' The empty branch is the no-op case: refill only when the text changed since it was
        ' recorded and is not empty.
        If fs_GotFocusText = cmbField7.Text Or cmbField7.Text = "" Then
        Else
            fp_FillCombos(cmbField7)
        End If
        Application.DoEvents()
    End Sub

    Private Sub optRange5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange5.CheckedChanged
        fp_ResetDataTable("7")
        txtDiscrete5.Text = "Select Items"
    End Sub


    Private Sub cmbFrom7_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom7.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbFrom8_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom8.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbFrom7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom7.KeyDown
        gp_ddkeyup(e, cmbFrom7)
    End Sub

    Private Sub cmbFrom7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrom7.Leave
        ' A one-sided range is copied across so a single value acts as both ends; e.g. From "X"
        ' with To empty sets To to "X". The test uses untrimmed text but the copy trims, so a From
        ' of only spaces sets To to "" and chk7 ends unchecked.
        If cmbFrom7.Text <> "" And cmbTo7.Text = "" Then
            cmbTo7.Text = Trim(cmbFrom7.Text)
        End If

        ' chk7 tracks whether either end holds non-blank text, trimmed.
        If Trim(cmbFrom7.Text) <> "" Or Trim(cmbTo7.Text) <> "" Then
            chk7.CheckState = CheckState.Checked
        Else
            chk7.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub cmbTo7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo7.KeyDown
        gp_ddkeyup(e, cmbTo7)
    End Sub

    Private Sub cmbTo7_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo7.Leave
        ' Mirrors the From handler: an empty From takes the trimmed To value.
        If cmbTo7.Text <> "" And cmbFrom7.Text = "" Then
            cmbFrom7.Text = Trim(cmbTo7.Text)
        End If
        If Trim(cmbFrom7.Text) <> "" Or Trim(cmbTo7.Text) <> "" Then
            chk7.CheckState = CheckState.Checked
        Else
            chk7.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub optDiscrete5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete5.CheckedChanged

        ' Discrete mode enables the item editor and disables the range combos, and unchecking
        ' reverses both; checking also ticks chk7, while unchecking leaves chk7 unchanged.
        txtDiscrete5.Enabled = optDiscrete5.Checked
        cmbFrom7.Enabled = Not optDiscrete5.Checked
        cmbTo7.Enabled = Not optDiscrete5.Checked
        If optDiscrete5.Checked Then
            chk7.Checked = True
        End If

    End Sub
End Class
#End Region
