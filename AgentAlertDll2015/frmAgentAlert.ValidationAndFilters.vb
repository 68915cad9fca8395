' This partial form class runs the alert editing screen's toolbar commands, checks alert settings,
' lays out the filter and group dropdowns, and handles keys and check boxes. Alert rows live in
' the "AlertDetails" table of dsAlertDetail. fp_FloodGridViewAlert fills that table through
' OleDbDataAdapter1 and gdViewAlerts displays it. Cancel and delete both work on that table and on
' AlertCrcyMgr. Delete writes its removal back through the same adapter before accepting changes.
' fp_UpdateAlertBaseTable separately replaces the AlertBaseTable rows from an XML file when the
' file's generated date is later than a date kept in the registry.
#Region " Imports "
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports System.Data.OleDb

#End Region

Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the screen to browse mode. It drops unsaved table edits, then cancels the pending
    ''' bound edit on AlertCrcyMgr. Rejecting first means the bound controls reload from the row's
    ''' original values and not from edited ones.
    ''' </summary>
    Private Sub cmdCancel_Click()

        dsAlertDetail.Tables("AlertDetails").RejectChanges()
        AlertCrcyMgr.CancelCurrentEdit()

        'Set the controls in blank mode

        If gdViewAlerts.Rows.Count = 0 Then
            ' With no alerts left, the editors get default placeholder values, so the form does
            ' not show a stale record. The numeric 5 is converted implicitly to text.
            txtMaxNoAlerts.Text = 5
            txtAlertName.Text = "Type in the Alert Description / Name here..."
            txtValue.Text = ""
            cmbOperator.Rows(0).Selected = True
            cmbAlertType.Rows(0).Selected = False
            txtSubject.Text = "Type in the email subject / title..."
            txtMessage.Text = "Type in the email body..."
            txtOtherEmails.Text = "Type in other email address(es) ..."
        End If

        txtAlertName.Focus()
        ' cmbOf and its label are turned off again, while the operator and value editors are back
        ' on for the next edit.
        cmbOperator.Enabled = True
        txtValue.Enabled = True
        cmbOf.Enabled = False
        lblOf.Enabled = False


        gdViewAlerts.Enabled = True
        gdViewAlerts.Refresh()

        'Set the Tool Bar and Tab Control enabled properties
        With UTBManagerAgentAlert
            ' No edit is in progress after a cancel, so every command is on except kCancel. kSave
            ' is not touched here.
            .Tools("kDelete").SharedProps.Enabled = True
            .Tools("kClose").SharedProps.Enabled = True
            .Tools("kRun").SharedProps.Enabled = True
            .Tools("kCancel").SharedProps.Enabled = False
            .Tools("kNew").SharedProps.Enabled = True
        End With

        '---Enable the Alert Tab Grouping 
        UTabMain.Tabs("RefineanAlert").Enabled = True


    End Sub

    ''' <summary>
    ''' Sends the alerts for the selected alert row only, using its AlertDetailsID. Nothing happens
    ''' when no row is active.
    ''' </summary>
    Private Sub cmdRun_Click()

        If gdViewAlerts.ActiveRow Is Nothing Then Exit Sub

        Dim strAlertDetailID As String
        strAlertDetailID = gdViewAlerts.ActiveRow.Cells("AlertDetailsID").Value

        ' An empty ID skips the send instead of passing a blank key to clsBQAlert.SendAlerts.
        If strAlertDetailID = "" Then Exit Sub

        clsBQAlert.SendAlerts(strAlertDetailID)

    End Sub

    ''' <summary>
    ''' Deletes the active alert after confirmation, saves the removal to the database at once, then
    ''' selects a neighbouring row.
    ''' </summary>
    Private Sub cmdDelete_Click()

        Try
            Dim lRowIdx As Short = -1

            ' BeginUpdate stops grid repainting while rows change. The Exit Sub statements inside
            ' Try still run Finally, so EndUpdate is reached on every path.
            gdViewAlerts.BeginUpdate()

            If gdViewAlerts.ActiveRow Is Nothing Then Exit Sub

            ' The position is kept before deleting so that a nearby row can be reselected
            ' afterwards.
            lRowIdx = gdViewAlerts.ActiveRow.VisibleIndex

            If MessageBox.Show("Are you sure you want to delete the selected Alert?", "BillQuick Agent", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                'Delete the Current Black Row.
                gdViewAlerts.DeleteSelectedRows(False)

                ' If nothing ended up marked Deleted, no database call is made.
                If Not dsAlertDetail.HasChanges(DataRowState.Deleted) Then Exit Sub

                'Cancel any edit in progress as AlertCrcyMgr.EndCurrentEdit will commit the edits.
                AlertCrcyMgr.CancelCurrentEdit()
                ' Update sends the DELETE for the marked rows. AcceptChanges then removes them
                ' from the table for good, so a later Update will not send them again.
                OleDbDataAdapter1.Update(dsAlertDetail, "AlertDetails")
                dsAlertDetail.Tables("AlertDetails").AcceptChanges()
                gdViewAlerts.Refresh()

                If dsAlertDetail.Tables("AlertDetails").Rows.Count > 0 Then
                    ' Keeps the index inside range. Example: with 5 rows, deleting index 4 leaves
                    ' 4 rows, and 4 >= 4 moves the index to 3, the new last row. Deleting index 1
                    ' leaves the index at 1, which now holds the next row.
                    If lRowIdx >= dsAlertDetail.Tables("AlertDetails").Rows.Count Then
                        lRowIdx = lRowIdx - 1
                    End If

                    gdViewAlerts.Rows(lRowIdx).Selected = True
                    gdViewAlerts.Rows(lRowIdx).Activated = True
                End If

            End If

        Catch ex As Exception
            ' Any error ends the delete with a message, and rows marked Deleted are restored. The
            ' grid is still unfrozen in Finally.
            dsAlertDetail.Tables("AlertDetails").RejectChanges()
            MessageBox.Show("The selected Alert could not be deleted." & vbCrLf & ex.Message, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub

        Finally
            gdViewAlerts.EndUpdate()

        End Try

    End Sub

    ''' <summary>
    ''' Looks up an alert by the name typed into the toolbar's kSearch box. It uses gp_FindRow on
    ''' the AlertName column and reports when that returns False.
    ''' </summary>
    Private Sub cmdSearch_Click()

        ' An empty search box or an empty grid ends the search quietly, without the "not found"
        ' message.
        If CType(UTBManagerAgentAlert.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" Then Exit Sub

        Dim bFound As Boolean = False

        'Check to see if there are any rows in the grid.
        If gdViewAlerts.Rows.Count < 1 Then Exit Sub

        bFound = gp_FindRow(gdViewAlerts, CType(UTBManagerAgentAlert.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "AlertName", "", "", "", "")

        If bFound = False Then
            MessageBox.Show("No matching Alert exists by this Name.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Reloads all alerts sorted by name. Clear comes first so a refill does not duplicate rows.
    ''' FillSchema adds the table's schema, including its key, before Fill loads the data.
    ''' </summary>
    Private Sub fp_FloodGridViewAlert()

        OleDbDataAdapter1.SelectCommand.CommandText = "SELECT * FROM AlertDetails " & _
                                                      "ORDER BY AlertName;"

        dsAlertDetail.Clear()
        OleDbDataAdapter1.FillSchema(dsAlertDetail, SchemaType.Mapped)
        OleDbDataAdapter1.Fill(dsAlertDetail, "AlertDetails")

        ' Binding runs after the fill, so the controls bind to a populated table before the grid
        ' gets it as its source.
        fp_BindControls()

        'Set the data source for the alerts grid
        gdViewAlerts.DataSource = dsAlertDetail.Tables("AlertDetails")

    End Sub

    ''' <summary>
    ''' Checks the editor fields in a fixed order. It stops at the first problem, shows one message
    ''' and returns False. It returns True only when every check passes.
    ''' </summary>
    Private Function ValidateData() As Boolean

        'Check for alert type
        If cmbAlertType.Text = "" Then
            MessageBox.Show("Select an Alert Type.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Check for non-blank name
        If txtAlertName.Text = "" Then
            MessageBox.Show("Enter a unique description or name for this Alert!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A group check box counts only with a group chosen in its dropdown. VB And evaluates both
        ' sides, which makes no difference here.
        If chkCG.CheckState = CheckState.Checked And cmbCG.Text = "" Then
            MessageBox.Show("You have selected a Client Group Alert." & vbCrLf & _
                            "Please Select a Client Group Value From the dropdown.", _
                            "BillQuick Agent", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If

        If chkEG.CheckState = CheckState.Checked And cmbEG.Text = "" Then
            MessageBox.Show("You have selected an Employee Group Alert." & vbCrLf & _
                            "Please Select an Employee Group Value From the dropdown.", _
                            "BillQuick Agent", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If

        If chkVG.CheckState = CheckState.Checked And cmbVG.Text = "" Then
            MessageBox.Show("You have selected a Vendor Group Alert." & vbCrLf & _
                            "Please Select a Vendor Group Value From the dropdown.", _
                            "BillQuick Agent", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If

        ' Trim means an address box holding only spaces counts as empty.
        If chkOtherEmails.CheckState = CheckState.Checked And txtOtherEmails.Text.Trim = "" Then
            MessageBox.Show("You have selected an Email Alert to Others." & vbCrLf & _
                            "Enter the email addresses to whom you want the Alert sent.", _
                            "BillQuick Agent", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
            Return False
        End If
        

        ' Each checked filter needs both ends of its range. A blank From or a blank To fails. All
        ' four filters share one message, so it does not say which filter failed.
        If chkFilter1.CheckState = CheckState.Checked And _
        (cmbFilterFrom1.Text = "" Or cmbFilterTo1.Text = "") Then

            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkFilter2.CheckState = CheckState.Checked And (cmbFilterFrom2.Text = "" Or cmbFilterTo2.Text = "") Then

            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkFilter3.CheckState = CheckState.Checked And (cmbFilterFrom3.Text = "" Or cmbFilterTo3.Text = "") Then

            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkFilter4.CheckState = CheckState.Checked And (cmbFilterFrom4.Text = "" Or cmbFilterTo4.Text = "") Then

            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Layout for the first From/To filter pair, which shows ID and Company columns. The ID column
    ''' is as wide as the dropdown control itself. These column settings come before
    ''' fp_SetGridlayout here, while the other layout handlers call it first, so anything it sets on
    ''' these columns wins in this handler.
    ''' </summary>
    Private Sub cmbFilterFrom1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterTo1.InitializeLayout, cmbFilterFrom1.InitializeLayout

        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)

            'ID column
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = sender.Width

            'Name column
            .Columns("Company").Header.Caption = "Name"
            .Columns("Company").Width = 220

        End With

        'Call the procedure to set the grid layout
        fp_SetGridlayout(e)

        'Set the active row font to be bold.
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

    End Sub

    ''' <summary>
    ''' Layout for the second filter pair, whose list has ID and Name columns.
    ''' </summary>
    Private Sub cmbFilterFrom2_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterFrom2.InitializeLayout, cmbFilterTo2.InitializeLayout

        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        'Call the procedure to set the grid layout
        fp_SetGridlayout(e)

        With e.Layout.Bands(0)
            'ID column
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = sender.Width

            'Name column
            .Columns("Name").Header.Caption = "Name"
            .Columns("Name").Width = 200

        End With

        'Set the active row font to be bold.
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

    End Sub

    ''' <summary>
    ''' Filter pairs 3 and 4 share this layout, with first and last name columns.
    ''' </summary>
    Private Sub cmbFilterFrom3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterFrom3.InitializeLayout, cmbFilterTo3.InitializeLayout, cmbFilterFrom4.InitializeLayout, cmbFilterTo4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        'Call the procedure to set the grid layout
        fp_SetGridlayout(e)

        With e.Layout.Bands(0)
            'ID column
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = sender.Width

            'First name column
            .Columns("First_Name").Header.Caption = "First Name"
            .Columns("First_Name").Width = 110

            'Last name column
            .Columns("Last_Name").Header.Caption = "Last Name"
            .Columns("Last_Name").Width = 110

        End With

        'Set the active row font to be bold.
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
    End Sub

    ''' <summary>
    ''' Shared key handler for every dropdown on the form. Tab is ignored so moving focus does not
    ''' trigger gp_ddkeyup. All other keys are forwarded with True.
    ''' </summary>
    Private Sub cmbFilterFrom1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAlertType.KeyUp, cmbOperator.KeyUp, cmbVG.KeyUp, cmbEG.KeyUp, cmbCG.KeyUp, cmbFilterTo1.KeyUp, cmbFilterFrom1.KeyUp, cmbFilterFrom2.KeyUp, cmbFilterTo2.KeyUp, cmbFilterFrom3.KeyUp, cmbFilterTo3.KeyUp, cmbFilterFrom4.KeyUp, cmbFilterTo4.KeyUp, cmbOf.KeyUp

        If e.KeyCode = Keys.Tab Then Exit Sub
        gp_ddkeyup(e, sender, True)

    End Sub

    ''' <summary>
    ''' Layout for the client, employee and vendor group dropdowns, which share Group_ID and
    ''' Group_Name columns. Unlike the filter dropdowns, the active row is not set to bold here.
    ''' </summary>
    Private Sub cmbCG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbVG.InitializeLayout, cmbEG.InitializeLayout, cmbCG.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        'Call the procedure to set the grid layout
        fp_SetGridlayout(e)

        With e.Layout.Bands(0)

            'Group ID column
            .Columns("Group_ID").Header.Caption = "Group ID"
            .Columns("Group_ID").Width = sender.Width

            'Group name column
            .Columns("Group_Name").Header.Caption = "Group Name"
            .Columns("Group_Name").Width = 170

        End With
    End Sub

    ''' <summary>
    ''' Replaces AlertBaseTable with the rows of AlertBaseTable.xml in the application folder, but
    ''' only when the file is newer than the last load. The registry key XMLLastUpdated records when
    ''' the last load happened.
    ''' </summary>
    Public Sub fp_UpdateAlertBaseTable()

        Try

            Dim vDSAlert As New DataSet
            ' Defaults that make an empty file a no-op. If the file's first table has no rows,
            ' vAlertDate stays at the 1900 value. That can never be later than the stored or
            ' default date, so nothing loads and nothing is stamped.
            Dim sLastUpdatedDate As String = "01/01/2009"
            Dim vAlertDate As Date = CDate("01/01/1900")

            ' The first table of the file must carry a "generated" column, and the second holds
            ' the rows to load. A missing file or a read error falls to the outer Catch and ends
            ' the method without a message.
            vDSAlert.ReadXml(AppPath & "\AlertBaseTable.xml")

            If vDSAlert.Tables(0).Rows.Count > 0 Then
                sLastUpdatedDate = gf_GetRegSetting("AL2015", "GENERAL", "XMLLastUpdated", "01/01/2009")
                vAlertDate = vDSAlert.Tables(0).Rows(0)("generated")
            End If

            ' DateValue drops the time parts, so only calendar days are compared. A file generated
            ' on the same day as the stored stamp is not loaded again.
            If DateValue(vAlertDate) > DateValue(sLastUpdatedDate) Then

                ' If the file has no data rows, the table is left as it is, but the registry stamp
                ' is still saved.
                If vDSAlert.Tables(1).Rows.Count > 0 Then

                    Dim sSql As String = "SELECT AlertBaseTable.* " & _
                                         "FROM AlertBaseTable;"

                    ' gp_cnAGGlobal(True) is called before cnAGGlobal is used for the adapter.
                    ' OleDbCommandBuilder supplies the DELETE and INSERT commands that da.Update
                    ' needs.
                    gp_cnAGGlobal(True)
                    Dim da As New OleDbDataAdapter(sSql, cnAGGlobal)
                    Dim ocb As New OleDbCommandBuilder(da)

                    Dim ds As New DataSet
                    da.Fill(ds, "AlertBaseTable")

                    ' A failed delete or insert is reported; the stamp below is then not saved, so
                    ' the next open loads the table again.
                    Try
                        'Delete the Records first
                        For Each row As DataRow In ds.Tables("AlertBaseTable").Rows
                            ' All existing rows are marked Deleted and saved first, so that
                            ' imported rows do not meet old rows with the same key.
                            row.Delete()
                        Next
                        da.Update(ds, "AlertBaseTable")

                        ' ImportRow copies each XML row into the adapter's table. The second
                        ' Update then writes the copies to the database.
                        For Each row As DataRow In vDSAlert.Tables(1).Rows
                            'Insert the record from the XML file
                            ds.Tables("AlertBaseTable").ImportRow(row)
                        Next

                        da.Update(ds, "AlertBaseTable")
                    Catch exUpd As Exception
                        MessageBox.Show("The Alert base table could not be updated." & vbCrLf & exUpd.Message, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End Try

                End If

                'save to the Registry to update the time till run again.
                gf_SaveRegSetting("AL2015", "GENERAL", "XMLLastUpdated", DateValue(Now))

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaving a From box with a value and an empty To box copies the trimmed From value into To.
    ''' This turns a single pick into a one-value range that passes ValidateData.
    ''' </summary>
    Private Sub cmbFilterFrom1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom1.Leave

        If (cmbFilterFrom1.Text.Trim <> "") And cmbFilterTo1.Text.Trim = "" Then cmbFilterTo1.Text = cmbFilterFrom1.Text.Trim

    End Sub

    Private Sub cmbFilterFrom2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom2.Leave

        If (cmbFilterFrom2.Text.Trim <> "") And cmbFilterTo2.Text.Trim = "" Then cmbFilterTo2.Text = cmbFilterFrom2.Text.Trim

    End Sub

    Private Sub cmbFilterFrom3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom3.Leave

        If (cmbFilterFrom3.Text.Trim <> "") And cmbFilterTo3.Text.Trim = "" Then cmbFilterTo3.Text = cmbFilterFrom3.Text.Trim

    End Sub

    Private Sub cmbFilterFrom4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom4.Leave

        If (cmbFilterFrom4.Text.Trim <> "") And cmbFilterTo4.Text.Trim = "" Then cmbFilterTo4.Text = cmbFilterFrom4.Text.Trim

    End Sub

    ''' <summary>
    ''' Shared by the four recipient check boxes. Ticking any one of them turns on chkAlertEmail.
    ''' Clearing one turns chkAlertEmail off only when all four are clear.
    ''' </summary>
    Private Sub chkCG_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOtherEmails.CheckStateChanged, chkVG.CheckStateChanged, chkEG.CheckStateChanged, chkCG.CheckStateChanged

        If sender.checked = True Then
            chkAlertEmail.Checked = True

        ElseIf Not chkCG.Checked And Not chkVG.Checked And Not chkEG.Checked And Not chkOtherEmails.Checked Then
            chkAlertEmail.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' chkAlertEmail always mirrors the four recipient boxes, so the user cannot toggle it alone.
    ''' Setting Checked here raises this event again only if the value changes, and the second pass
    ''' sets the same value, so the recursion stops.
    ''' </summary>
    Private Sub chkAlertEmail_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlertEmail.CheckStateChanged

        If Not chkCG.Checked And Not chkVG.Checked And Not chkEG.Checked And Not chkOtherEmails.Checked Then
            chkAlertEmail.Checked = False
        Else
            chkAlertEmail.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The Delete key goes through cmdDelete_Click, with its confirmation and database save.
    ''' Handled stops the grid from acting on the key itself.
    ''' </summary>
    Private Sub gdViewAlerts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gdViewAlerts.KeyDown

        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            cmdDelete_Click()
        End If
    End Sub

    ''' <summary>
    ''' When no alert row is active, commands that need a row are turned off and Cancel is turned
    ''' on. When a row is active, this changes nothing.
    ''' </summary>
    Private Sub tmrTic_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If gdViewAlerts.ActiveRow Is Nothing Then
            With UTBManagerAgentAlert
                .Tools("kDelete").SharedProps.Enabled = False
                .Tools("kSave").SharedProps.Enabled = False
                .Tools("kRun").SharedProps.Enabled = False
                .Tools("kCancel").SharedProps.Enabled = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Copies the activated alert's name into the search box. A blank name leaves the box
    ''' unchanged. The &amp; "" makes sure a string is assigned.
    ''' </summary>
    Private Sub gdViewAlerts_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdViewAlerts.AfterRowActivate

        'Set the alert name in the search textbox.
        If gdViewAlerts.ActiveRow.Cells("AlertName").Text.Trim <> "" Then
            CType(UTBManagerAgentAlert.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = gdViewAlerts.ActiveRow.Cells("AlertName").Text & ""
        End If
    End Sub

    ''' <summary>
    ''' Allows only digits, backspace (8) and one decimal separator character. The separator is '.'
    ''' (46), or ',' (44) when the current culture is fi-FI. Example: typing ',' under en-US fails
    ''' the first test, so the key is zeroed, beeps and is marked Handled. The two culture tests
    ''' exclude each other, so only one applies. txtMaxNoAlerts shares this rule, so it accepts a
    ''' separator as well.
    ''' </summary>
    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress, txtMaxNoAlerts.KeyPress
        Dim iKeyAscii As Short

        iKeyAscii = Asc(e.KeyChar)

        If iKeyAscii = 8 Then Exit Sub

        If Not (IsNumeric(Chr(iKeyAscii)) Or iKeyAscii = 46) And Not System.Threading.Thread.CurrentThread.CurrentCulture.Name = "fi-FI" Then
            iKeyAscii = 0
            Beep()
        End If

        If Not (IsNumeric(Chr(iKeyAscii)) Or iKeyAscii = 44) And System.Threading.Thread.CurrentThread.CurrentCulture.Name = "fi-FI" Then
            iKeyAscii = 0
            Beep()
        End If

        If iKeyAscii = 0 Then e.Handled = True
    End Sub

End Class
