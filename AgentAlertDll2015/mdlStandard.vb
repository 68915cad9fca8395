Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

''' <summary>
''' Routines shared by Agent2015 and the alert library: password encoding, error messages, the
''' user log, and the grid, combo and tab helpers of their forms.
''' </summary>
Public Module mdlStandard

    ''' <summary>Help file of the alert window; clsBQAlert.pHelpFilePath sets it.</summary>
    Public gs_HelpFile As String = AppPath & "\AgentHelp.chm"

    ''' <summary>Usage tracker. Nothing creates one here, so it stays Nothing.</summary>
    Public ObjBQInstrumentGlobal As Object

    ''' <summary>Back colour of the library's forms (the colour Agent2015 gives its own).</summary>
    Friend gc_FormColor As Color = Color.FromArgb(254, 255, 255)

    ''' <summary>
    ''' Encodes a password for storing in the registry or a table: Base64 of its UTF-8 bytes.
    ''' DoDecrypt turns it back.
    ''' </summary>
    Public Function DoEncrypt(ByVal pText As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(pText & ""))
    End Function

    Public Function DoDecrypt(ByVal pText As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(pText & ""))
    End Function

    ''' <summary>
    ''' False in the service (setValues clears it). A service on Windows cannot show a message box:
    ''' the framework refuses it there (SystemInformation.UserInteractive is False) with the exception
    ''' gp_CheckUserInteractive throws. Mono reports UserInteractive False everywhere and shows the box.
    ''' </summary>
    Public gb_UserInteractive As Boolean = True

    ''' <summary>Called before a message box: throws what the framework throws when gb_UserInteractive is False.</summary>
    Public Sub gp_CheckUserInteractive()
        If Not gb_UserInteractive Then Throw New InvalidOperationException("Showing a modal dialog box or form when the application is not running in UserInteractive mode is not a valid operation. Specify the ServiceNotification or DefaultDesktopOnly style to display a notification from a service application.")
    End Sub

    ''' <summary>
    ''' Reports an error. pDetails adds the source and stack trace; pShowMessage shows it in a
    ''' message box titled pTitle, otherwise it goes to the trace listeners.
    ''' </summary>
    Public Sub gp_ExceptionHandler(ByVal pException As Exception, ByVal pDetails As Boolean, ByVal pTitle As String, ByVal pShowMessage As Boolean)
        Dim lsMessage As String = pException.Message
        If pDetails Then
            lsMessage = lsMessage & vbNewLine & pException.Source & vbNewLine & pException.StackTrace
        End If
        If pShowMessage Then
            gp_CheckUserInteractive()
            MessageBox.Show(lsMessage, pTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Trace.WriteLine(pTitle & ": " & lsMessage)
        End If
    End Sub

    ''' <summary>
    ''' Appends "date time, user, action" (LOGON / LOGOFF) to UserLog.txt in the program folder.
    ''' Returns 1 when the line was written, 0 when it was not.
    ''' </summary>
    Public Function gf_UserLog(ByVal pUserID As String, ByVal pAction As String) As Short
        Try
            IO.File.AppendAllText(IO.Path.Combine(AppPath, "UserLog.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & pUserID & vbTab & pAction & vbNewLine)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Styles a grid or combo: row selectors shown (pRowSelectors), a header click sorts
    ''' (pSortOnHeader), the active row in bold (pBoldActiveRow), a cell click selects the cell's
    ''' text (pSelectText); pFontSize is the font size; pBorder 0 draws solid cell borders, any
    ''' other value dotted ones. The header and row colours are the form colour.
    ''' </summary>
    Public Sub gp_SetColorScheme(ByVal pControl As Object, ByVal pRowSelectors As Boolean, ByVal pSortOnHeader As Boolean, ByVal pBoldActiveRow As Boolean, ByVal pSelectText As Boolean, ByVal pFontSize As Integer, ByVal pBorder As Integer)
        Dim lLayout As UltraGridLayout = pControl.DisplayLayout
        pControl.Font = New Font(CType(pControl.Font, Font).FontFamily, pFontSize)
        With lLayout.Override
            .RowSelectors = If(pRowSelectors, DefaultableBoolean.True, DefaultableBoolean.False)
            If pSortOnHeader Then .HeaderClickAction = HeaderClickAction.SortMulti
            If pBoldActiveRow Then .ActiveRowAppearance.FontData.Bold = DefaultableBoolean.True
            If pSelectText Then .CellClickAction = CellClickAction.EditAndSelectText
            .HeaderAppearance.BackColor = gc_FormColor
            .RowAppearance.BackColor = gc_FormColor
            .BorderStyleCell = If(pBorder = 0, UIElementBorderStyle.Solid, UIElementBorderStyle.Dotted)
        End With
    End Sub

    ''' <summary>
    ''' Common layout of a grid or combo list: no row selectors, cells select their text on a
    ''' click; pFitColumns resizes the columns to the control's width.
    ''' </summary>
    Public Sub fp_SetGridlayout(ByVal e As InitializeLayoutEventArgs, Optional ByVal pFitColumns As Boolean = False)
        e.Layout.Override.RowSelectors = DefaultableBoolean.False
        e.Layout.Override.CellClickAction = CellClickAction.EditAndSelectText
        If pFitColumns Then
            e.Layout.AutoFitStyle = AutoFitStyle.ResizeAllColumns
        End If
    End Sub

    ''' <summary>
    ''' Key handling of the drop-down combos: Down opens the list; with pClearOnDelete, Delete
    ''' empties the combo.
    ''' </summary>
    Public Sub gp_ddkeyup(ByVal e As KeyEventArgs, ByVal pCombo As UltraCombo, Optional ByVal pClearOnDelete As Boolean = False)
        If e.KeyCode = Keys.Down And Not pCombo.DroppedDown Then
            pCombo.DroppedDown = True
        ElseIf e.KeyCode = Keys.Delete And pClearOnDelete Then
            pCombo.Value = Nothing
            pCombo.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Type-ahead of a combo: after a character key, the first row whose display text starts with
    ''' what was typed becomes the combo's selected row, and the rest of its text is selected.
    ''' </summary>
    Public Sub gp_ddkeyup_New(ByVal e As KeyEventArgs, ByVal pCombo As UltraCombo)
        If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Or e.KeyCode < Keys.Space Then Exit Sub
        Dim lsTyped As String = pCombo.Text
        If lsTyped = "" Or pCombo.Rows.Count = 0 Then Exit Sub
        Dim lsColumn As String = pCombo.DisplayMember
        If lsColumn = "" Then lsColumn = pCombo.ValueMember
        For Each lRow As UltraGridRow In pCombo.Rows
            Dim lsText As String = lRow.Cells(lsColumn).Text
            If lsText.StartsWith(lsTyped, StringComparison.CurrentCultureIgnoreCase) Then
                pCombo.SelectedRow = lRow
                pCombo.SelectionStart = lsTyped.Length
                pCombo.SelectionLength = lsText.Length - lsTyped.Length
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Gives the pages of a tab control the form colour.</summary>
    Public Sub gp_SetTabs(ByVal pTabs As UltraTabControl)
        For Each lPage As Control In pTabs.Controls
            lPage.BackColor = gc_FormColor
        Next
    End Sub

    ''' <summary>
    ''' Finds the next row (after the active one, wrapping round) whose text in one of the named
    ''' columns contains the search box's text, and makes it the active row. Blank names are
    ''' skipped. pSearchBox is anything with a Text (a TextBox or a toolbar text box).
    ''' </summary>
    Public Function gp_FindRow(ByVal pGrid As UltraGrid, ByVal pSearchBox As Object, ByVal ParamArray pFields() As String) As Boolean
        Dim lSearch As New clsCustomizeGridControl
        Return lSearch.SearchInGrid(pGrid, CStr(pSearchBox.Text), False, pFields)
    End Function

End Module
