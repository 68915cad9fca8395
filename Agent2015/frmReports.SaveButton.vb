' Saves the selected report's query when Save is clicked, first requiring a report and a repeat
' type, then calling fp_SaveQuery in SAVE mode.
Partial Public Class frmReports

#Region "Support Function"

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The checks run in order, so only the first missing choice is reported.
            If fs_ReportWanted = "" Then
                MessageBox.Show("Report name cannot be left blank." & vbCrLf & "Please select it from the list.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf cmbFreq.Text.Trim.Length = 0 Then
                MessageBox.Show("Repeat type cannot be left blank." & vbCrLf & "Please select it from the list.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            fs_SaveType = "SAVE"
            fp_SaveQuery("")

            ' An empty query list is left in its current enabled state.
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            ' Runs on every exit, including the validation returns and exceptions, so the wait
            ' cursor is always reset.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

#End Region


End Class
