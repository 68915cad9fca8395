' Handles the startup form's control events. Weekly hour boxes are normalised when focus leaves
' them: a blank becomes 0, a value over 24 is clamped to 24, and unparsable text is reset to 0.
' Settings choices such as the update folder and the email method are written to the registry. The
' agent database browse turns a mapped drive path into its UNC form, shows it and stores it in
' gs_AgentDir. Toolbar clicks are routed by tool key to the wizard's help, next, back, finish and
' cancel routines, while the toolbar list dropdown and left/right arrow keys on the tab control
' are suppressed.
#Region " Imports Statements "

Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports System
Imports System.IO
Imports System.ServiceProcess

Imports Microsoft.Win32
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl

#End Region

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

#Region " Event Handlers "

    ''' <summary>
    ''' txtDailyGrace.Leave is also handled by txtSunHrs_Leave, so both handlers run when the grace
    ''' box loses focus; this one only fills a blank with 0.
    ''' </summary>
    Private Sub txtDailyGrace_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave
        'check to ensure that the grace shift is not blank... 
        If txtDailyGrace.Text = "" Then txtDailyGrace.Text = 0
    End Sub

    ''' <summary>
    ''' Shared leave handler for the seven day boxes and the grace box; assigning the numbers 0 and
    ''' 24 to Text depends on Option Strict Off converting them to strings.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Leave, txtFriHrs.Leave, txtDailyGrace.Leave, txtThuHrs.Leave, txtWedHrs.Leave, txtMonHrs.Leave, txtTueHrs.Leave, txtSatHrs.Leave

        Dim objCtl As TextBox

        objCtl = CType(sender, TextBox)
        If objCtl.Text = "" Then objCtl.Text = 0

        Try
            ' Example: "30" parses to 30, so a warning is shown and the box becomes "24"; "abc"
            ' makes Parse throw, so the Catch sets "0"; "24" itself is left alone.
            If Double.Parse(objCtl.Text) > 24 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                objCtl.Text = 24
            End If
        Catch ex As Exception
            objCtl.Text = 0
        End Try

    End Sub

    Private Sub txtSunHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Enter, txtFriHrs.Enter, txtThuHrs.Enter, txtWedHrs.Enter, txtMonHrs.Enter, txtTueHrs.Enter, txtSatHrs.Enter
        'set highlighted text to cell contents on first click
        Dim objCtl As TextBox
        objCtl = CType(sender, TextBox)
        ' Selects Length characters from the current selection start, so typing can replace the
        ' existing value.
        objCtl.SelectionLength = objCtl.Text.Length
    End Sub

    Private Sub cmdAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoUpdate.Click

        Try
            Dim ofldr As FolderBrowserDialog = New FolderBrowserDialog
            ' Cancelling the folder dialog leaves both the text box and the registry unchanged;
            ' any error in this handler is swallowed.
            If ofldr.ShowDialog() <> DialogResult.OK Then Exit Sub
            txtAutoUpdatefolder.Text = ofldr.SelectedPath

            'Save this location in the registry
            gf_SaveRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdSMTPSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMTPSettings.Click

        Dim ofrmEmailSettings As New frmEmailSettings

        Try
            ofrmEmailSettings.ShowDialog()
        Catch ex As Exception
            'do nothing
        Finally
            ' Close and Dispose run in Finally so the settings form is released even if ShowDialog
            ' throws.
            ofrmEmailSettings.Close()
            ofrmEmailSettings.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Only the checked option writes, so EmailUsing holds whichever option was clicked last.
    ''' </summary>
    Private Sub optUseSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseSMTP.Click
        If Me.optUseSMTP.Checked Then
            gp_WriteToReg("EmailUsing", "SMTP")
        End If
    End Sub

    Private Sub optUseMAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseMAPI.Click
        If Me.optUseMAPI.Checked Then
            gp_WriteToReg("EmailUsing", "MAPI")
        End If
    End Sub

    Private Sub chkUseWinAuth_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkUseWinAuth.CheckedChanged
        ' Windows authentication disables the user ID and password boxes without clearing their
        ' contents.
        If chkUseWinAuth.Checked = True Then
            txtUserID.Enabled = False
            txtpassword.Enabled = False
        Else
            txtUserID.Enabled = True
            txtpassword.Enabled = True
        End If

    End Sub
    Private Sub UltraTabControl1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles UltraTabControl1.KeyDown
        If eventArgs.KeyCode = Keys.Right Or eventArgs.KeyCode = Keys.Left Then
            ' Marking Right/Left as handled stops the tab control from acting on those arrow keys.
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub AgentBrowseButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AgentBrowseButton.Click

        Dim lsDataFile As String
        Dim lsTempDb As String

        Try
            ' Browsing always leaves the kNext tool enabled, whatever the outcome of the dialog.
            If Not TB.Tools("kNext").SharedProps.Enabled Then TB.Tools("kNext").SharedProps.Enabled = True
            ' The previous path is kept so an empty selection can restore it.
            lsTempDb = Me.txtAgentDb.Text.Trim

            Dim ofrm_browse As New OpenFileDialog
            ofrm_browse.Filter = "Agent Files(*.mdb)|*.mdb"
            ofrm_browse.Title = "Open Agent database"
            ofrm_browse.InitialDirectory = Application.StartupPath
            ofrm_browse.DefaultExt = ".mdb"
            ' The dialog result is ignored; a cancel leaves FileName empty, which the length check
            ' below handles.
            ofrm_browse.ShowDialog()
            lsDataFile = ofrm_browse.FileName

            If lsDataFile.Trim.Length = 0 Then
                Me.txtAgentDb.Text = lsTempDb
            Else
                Dim lsBuf As String

                'if this is a mapped path get the actual drive path and pass that back
                If lsDataFile.IndexOf("\") > 0 Then
                    ' Example: "Z:\data\agent.mdb" has its first "\" at index 2, so "Z:" is passed
                    ' to GetUNCFromMappedDrive and "\data\agent.mdb" is appended to its result. A
                    ' path starting with "\" gives index 0 and is used unchanged.
                    lsBuf = GetUNCFromMappedDrive(lsDataFile.Substring(0, lsDataFile.IndexOf("\")))
                    lsBuf += lsDataFile.Substring(lsDataFile.IndexOf("\"))
                Else : lsBuf = lsDataFile
                End If

                lsDataFile = lsBuf
                Me.txtAgentDb.Text = lsDataFile
            End If

            ofrm_browse.Dispose()

            'check that the text is still there if the new selection is invalid...
            If Me.txtAgentDb.Text.Trim.Length = 0 Then
                Me.txtAgentDb.Text = lsTempDb
            End If

            ' gs_AgentDir receives the full text of the box, which is the database file path
            ' rather than just a folder.
            gs_AgentDir = Me.txtAgentDb.Text

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try

    End Sub

    Private Sub TB_BeforeToolbarListDropdown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolbarListDropdownEventArgs) Handles TB.BeforeToolbarListDropdown
        ' The toolbar list dropdown is cancelled every time it is about to open.
        e.Cancel = True
    End Sub

    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        Dim lsTool As String
        lsTool = e.Tool.Key
        ' Tool keys not listed here are ignored.
        Select Case lsTool
            Case "kHelp" : btnHelp_Click()
            Case "kNext" : btnNext_Click()
            Case "kBack" : btnPrevious_Click()
            Case "kFinish" : btnFinish_Click()
            Case "kCancel" : btnCancel_Click()
        End Select
    End Sub

    Private Sub txtAgentDb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAgentDb.TextChanged

    End Sub

    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged

    End Sub
#End Region

End Class
