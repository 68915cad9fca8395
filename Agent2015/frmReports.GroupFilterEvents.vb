' Event handlers for filter group 8 on the reports form and for the item editors txtDiscrete5 and
' txtDiscrete6. A group's filter is given either as a from/to range in cmbFrom8 and cmbTo8 or as
' an item list picked through txtDiscrete6, and optDiscrete6 decides which of these inputs is
' enabled. Picked items sit in tables named _SelectItemN inside the shared ds_Filters DataSet.
' After a picker closes, its chosen rows are counted into the editor caption, and an empty table
' is removed so that its absence means no selection. cmbField8 stores its text in fs_GotFocusText
' on close-up so that its Leave handler refills only when the text changed afterwards, and the
' range Leave handlers keep chk8 checked exactly when either bound holds text.
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    'Filter SQL Statements Memory Variables
    ''' <summary>
    ''' Branches on the sender's name, so this body can serve any of the six item editors; the name
    ''' picks which _SelectItem table is counted and which caption is set.
    ''' </summary>
    Private Sub txtDiscrete5_AfterEditorButtonCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtDiscrete5.AfterEditorButtonCloseUp
        ' sender is typed Object, so sender.Name is resolved by late binding at run time, and a
        ' name matching none of the six cases changes nothing; with the Handles clause shown, only
        ' the txtDiscrete5 branch is reached.
        Select Case sender.Name
            Case "txtDiscrete1"
                ' AndAlso makes the Tables lookup run only once ds_Filters exists; the
                ' DataTableCollection indexer gives Nothing for an absent name, so an editor whose
                ' list was never built keeps its caption.
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
                    ' A row counts as chosen when its Sel value is anything but zero; for example
                    ' three rows with Sel = 1 among ten give the caption "3 Items Selected".
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem1").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete1.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete1.Text = "Select Items"
                        ' With nothing chosen the table is dropped, so a later lookup of
                        ' _SelectItem1 finds no table rather than an empty one; every other branch
                        ' does the same for its own table.
                        ds_Filters.Tables.Remove("_SelectItem1")
                    End If
                End If
            Case "txtDiscrete2"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem2").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete2.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete2.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem2")
                    End If
                End If
            Case "txtDiscrete3"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem3").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete3.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete3.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem3")
                    End If
                End If
            Case "txtDiscrete4"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem4").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete4.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete4.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem4")
                    End If
                End If
            Case "txtDiscrete5"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem5") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem5").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete5.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete5.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem5")
                    End If
                    ' Whenever _SelectItem5 exists, _SelectItem10 is removed as well, whether or
                    ' not any items stayed selected.
                    If Not ds_Filters.Tables("_SelectItem10") Is Nothing Then ds_Filters.Tables.Remove("_SelectItem10")
                End If
            Case "txtDiscrete6"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem6") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem6").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete6.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete6.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem6")
                    End If
                    If Not ds_Filters.Tables("_SelectItem11") Is Nothing Then ds_Filters.Tables.Remove("_SelectItem11")
                End If
        End Select
    End Sub
    Private Sub cmbField8_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField8.AfterCloseUp
        ' DoEvents lets pending window messages from the closing dropdown run before the chosen
        ' text is read.
        System.Windows.Forms.Application.DoEvents()
        ' Blank or whitespace-only text skips fp_FillCombos.
        If Trim(cmbField8.Text) <> "" Then Call fp_FillCombos(cmbField8)
        ' Storing the text here lets cmbField8_Leave tell whether the field was changed after this
        ' close-up.
        fs_GotFocusText = cmbField8.Text
        If Trim(sender.Text) <> "" Then Me.chk8.CheckState = System.Windows.Forms.CheckState.Checked
        ' Runs even when the field is blank, passing the group key as the string "8".
        Call fp_ResetComboandButtonOptions("8")
    End Sub
    Private Sub cmbField8_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbField8.BeforeDropDown
        'Find the Width and Set it
        On Error Resume Next
        ' On Error Resume Next makes a failure here, such as a layout with no columns, leave the
        ' width as it was instead of raising; the first column is stretched to the control's
        ' current width each time before the list opens.
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub
    Private Sub cmbField8_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField8.InitializeLayout
        'Apply Color Scheme
        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            ' 130 is only a starting width; BeforeDropDown replaces it with the control width when
            ' the list opens.
            .Columns(0).Width = 130
            .ColHeadersVisible = False
            ' FieldName is looked up only when the list has more than one column, so a
            ' single-column list keeps its only column visible.
            If .Columns.Count > 1 Then .Columns("FieldName").Hidden = True
        End With
    End Sub
    Private Sub cmbField8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField8.KeyDown
        ' The key event is handed to gp_ddkeyup together with the control itself; cmbFrom8 and
        ' cmbTo8 do the same.
        Call gp_ddkeyup(e, cmbField8)
    End Sub
    Private Sub cmbField8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField8.Leave
        System.Windows.Forms.Application.DoEvents()
        ' Refills only when the text differs from what was stored in fs_GotFocusText and is not
        ' empty; the comparison is exact, so a change in case or spacing also counts as a change.
        If fs_GotFocusText <> cmbField8.Text And cmbField8.Text <> "" Then Call fp_FillCombos(cmbField8)
        System.Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub optRange6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optRange6.CheckedChanged
        ' Runs both when optRange6 is checked and when it is unchecked, so either change resets
        ' group 8's data and the caption of txtDiscrete6.
        Call fp_ResetDataTable("8")
        txtDiscrete6.Text = "Select Items"
    End Sub
    Private Sub cmbFrom8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFrom8.KeyDown
        Call gp_ddkeyup(e, cmbFrom8)
    End Sub
    Private Sub cmbFrom8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrom8.Leave
        ' A lone bound becomes a one-value range: From "A100" with an empty To sets To to "A100".
        ' The emptiness test uses the untrimmed text, while the copied value is trimmed.
        If cmbFrom8.Text <> "" And cmbTo8.Text = "" Then cmbTo8.Text = Trim(cmbFrom8.Text)
        ' chk8 follows the two bounds, checked when either holds non-blank text and unchecked when
        ' both are blank, so clearing both bounds switches the group off.
        If Trim(cmbFrom8.Text) <> "" Or Trim(cmbTo8.Text) <> "" Then Me.chk8.CheckState = System.Windows.Forms.CheckState.Checked Else Me.chk8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub cmbTo8_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo8.InitializeLayout
        'Apply Color Scheme
        Call gp_SetColorScheme(sender, False, False, False, False, 10, 0)
    End Sub
    Private Sub cmbTo8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTo8.KeyDown
        Call gp_ddkeyup(e, cmbTo8)
    End Sub
    Private Sub cmbTo8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo8.Leave
        ' Mirror of cmbFrom8_Leave: a lone To value is copied back into From, then chk8 is set
        ' from both bounds.
        If cmbTo8.Text <> "" And cmbFrom8.Text = "" Then cmbFrom8.Text = Trim(cmbTo8.Text)
        If Trim(cmbFrom8.Text) <> "" Or Trim(cmbTo8.Text) <> "" Then Me.chk8.CheckState = System.Windows.Forms.CheckState.Checked Else Me.chk8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub optDiscrete6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optDiscrete6.CheckedChanged
        ' Discrete mode and range mode exclude each other: checking optDiscrete6 enables only the
        ' item editor, and unchecking it enables only the two range combos.
        Me.txtDiscrete6.Enabled = Me.optDiscrete6.Checked
        Me.cmbFrom8.Enabled = Not Me.optDiscrete6.Checked
        Me.cmbTo8.Enabled = Not Me.optDiscrete6.Checked
        ' chk8 is only set here, never cleared, so leaving discrete mode keeps the group checked.
        If Me.optDiscrete6.Checked Then Me.chk8.Checked = True
    End Sub
    ''' <summary>
    ''' Same body as the txtDiscrete5 handler but wired to txtDiscrete6, so only the txtDiscrete6
    ''' branch runs from this wiring; that branch also drops _SelectItem11 whenever _SelectItem6
    ''' exists, whatever the count.
    ''' </summary>
    Private Sub txtDiscrete6_AfterEditorButtonCloseUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles txtDiscrete6.AfterEditorButtonCloseUp
        Select Case sender.Name
            Case "txtDiscrete1"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem1") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem1").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete1.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete1.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem1")
                    End If
                End If
            Case "txtDiscrete2"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem2") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem2").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete2.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete2.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem2")
                    End If
                End If
            Case "txtDiscrete3"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem3") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem3").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete3.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete3.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem3")
                    End If
                End If
            Case "txtDiscrete4"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem4") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem4").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete4.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete4.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem4")
                    End If
                End If
            Case "txtDiscrete5"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem5") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem5").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete5.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete5.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem5")
                    End If
                    If Not ds_Filters.Tables("_SelectItem10") Is Nothing Then ds_Filters.Tables.Remove("_SelectItem10")
                End If
            Case "txtDiscrete6"
                If Not ds_Filters Is Nothing AndAlso Not ds_Filters.Tables("_SelectItem6") Is Nothing Then
                    Dim Rows() As DataRow = ds_Filters.Tables("_SelectItem6").Select("Sel <> 0")
                    If Rows.Length > 0 Then
                        txtDiscrete6.Text = CStr(Rows.Length) & " Items Selected"
                    Else
                        txtDiscrete6.Text = "Select Items"
                        ds_Filters.Tables.Remove("_SelectItem6")
                    End If
                    If Not ds_Filters.Tables("_SelectItem11") Is Nothing Then ds_Filters.Tables.Remove("_SelectItem11")
                End If
        End Select
    End Sub
    Private Sub cmbTo7_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo7.InitializeLayout
        'Apply Color Scheme
        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        ' Unlike cmbField8, whose width is reset before every dropdown, this combo sizes its first
        ' column to the control once, when the layout is initialized.
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

End Class
