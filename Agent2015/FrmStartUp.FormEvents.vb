#Region " Imports "
Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports System
Imports BQReportDll2015
Imports BQRegistery
Imports Infragistics.Win.UltraWinTabControl

#End Region

''' -----------------------------------------------------------------------------
''' Project	 : BillQuick Agent 2015
''' Class	 : FrmStartUp
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Display the start-up form to the user
''' </summary>
''' -----------------------------------------------------------------------------
Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

#Region " Controls "
#End Region

#Region " Local Variables "
    'Vars to store the current values in the registry file. They used to compare if the user
    'changed these vales

    ' Local Variables 

#End Region

#Region " Form Events "

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Subject: Handles the routine on the closing of this dialog
    'Intent: Don't allow the dialog to close while an old Agent DB is in use
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FrmStartUp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' If we have and old Agent DB then don't allow the user to close this dialog
        If IsAgentDBOLD() Then

            ' Closing is blocked only on these tab keys. On any other tab the form closes even
            ' with an old Agent DB. Keep this list the same as the one in btnCancel_Click.
            Select Case UltraTabControl1.SelectedTab.Key
                Case "Welcome", "DBType", "BQDF", "CoName", "LicReg", "AgentDF"
                    MessageBox.Show("The Agent Database you have selected is old. Please complete the Wizard.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Don't close the form
                    e.Cancel = True
            End Select
        End If

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Subject: Load routine for the Start Up Form
    'Intent: 
    '       A   - Setup the form locations and sizes
    '       B   - Process all the toolbar icons with the universal toolbar process
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub FrmStartUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Panel1.BackColor = gc_formColor
        Me.BackColor = gc_formColor
        gp_SetTabs(UltraTabControl1)
        gp_ProcessTB(TB)

        ' Added product specific information
        gs_ProdFlavor = "ENT"
        ' These product values are assigned on every load and replace whatever was set before the
        ' form opened.
        gs_ProdCode = "AG2015E"
        gs_ProdName = "BillQuick Agent Enterprise"
        gs_ProdAppendChars = "2015V160"
        gvi_NumOfPaidUsers = 5

        ' Retrieve the EmailSetting from the registry
        Dim ptSQL As String = gf_GetRegSetting("AG2015", "GENERAL", "EmailUsing", "")

        ' Any stored value other than "MAPI", including an empty or missing setting, selects SMTP,
        ' so exactly one option is always checked.
        If ptSQL = "MAPI" Then
            optUseMAPI.Checked = True
            optUseSMTP.Checked = False
            gs_EmailUsing = "MAPI"
        Else
            optUseSMTP.Checked = True
            optUseMAPI.Checked = False
            gs_EmailUsing = "SMTP"
        End If

        'Disable "Back" And "Finish" Tools

        TB.Tools("kBack").SharedProps.Enabled = False
        TB.Tools("kFinish").SharedProps.Enabled = False

        ' Get the File Connection settings
        ls_ConnectString = gs_ConnectString
        ' These copies keep the settings as they were on entry, so later changes can be compared
        ' against them.
        ls_Provider = gs_Provider
        ls_DataProvider = gs_DataProvider
        li_askforDatafile = gi_askforDatafile
        lb_fileOK = gb_fileOK
        ls_DBDir = gs_DBDir
        ls_DBName = gs_DBName

        ' Get the report's DB
        ls_ConnectReports = ls_ConnectStringForReports

        ' Set the UltraTabControl style
        UltraTabControl1.Style = UltraTabControlStyle.Wizard

        ' If the current culture is set to finnish get right days text.
        If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
            ' The names are replaced only when the culture name is exactly "fi-FI". Every other
            ' culture keeps the designer text.
            chkDaySun.Text = "Sunnuntai"
            chkDayMon.Text = "Maanantai"
            chkDayTue.Text = "Tiistai"
            chkDayWed.Text = "Keskiviikko"
            chkDayThur.Text = "Torstai"
            chkDayFri.Text = "Perjantai"
            chkDaySat.Text = "Lauantai"
        End If

        A.Visible = True
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Subject: Routine to Handle the Click of the Cmd Browse
    'Intent: Autobrows to get access to BillQuick mdb in the system
    '       subsequently gives the user to ability to point to his database in his system
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub cmdbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowse.Click

        Dim lo_dialog As OpenFileDialog
        Dim ls_dbstring As String
        Dim ls_Holdstring As String
        Try
            ' Next is enabled as soon as Browse is clicked, even if the dialog is then cancelled.
            If TB.Tools("kNext").SharedProps.Enabled = False Then TB.Tools("kNext").SharedProps.Enabled = True

            ls_Holdstring = txtBQFile.Text

            lo_dialog = New OpenFileDialog

            lo_dialog.Filter = "BillQuick Files(*.mdb)|*.mdb"
            lo_dialog.Title = "Open BillQuick database"

            lo_dialog.InitialDirectory = "C:\Program Files\BillQuick2015"

            lo_dialog.DefaultExt = ".mdb"
            lo_dialog.ShowDialog()
            ' The dialog result is not checked. A cancelled dialog is recognised only by an empty
            ' FileName.
            ls_dbstring = lo_dialog.FileName
            If ls_dbstring = "" Then
                ' On cancel the box shows the stored database directory rather than the file
                ' picked before.
                txtBQFile.Text = ls_DBDir
            Else
                Dim ls_dbNew As String
                ' Only a path with a prefix before its first backslash is converted. For
                ' "Z:\Data\BQ.mdb" the drive "Z:" is passed to GetUNCFromMappedDrive and
                ' "\Data\BQ.mdb" is appended to the result. A path starting with a backslash, such
                ' as "\\server\share\BQ.mdb", has IndexOf 0 and is kept as it is.
                If ls_dbstring.IndexOf("\") > 0 Then
                    ls_dbNew = GetUNCFromMappedDrive(ls_dbstring.Substring(0, ls_dbstring.IndexOf("\")))
                    ls_dbNew = ls_dbNew & ls_dbstring.Substring(ls_dbstring.IndexOf("\"))
                Else
                    ls_dbNew = ls_dbstring
                End If
                ls_dbstring = ls_dbNew
                txtBQFile.Text = ls_dbstring
            End If
            lo_dialog.Dispose()
            ' If the stored directory is also empty, the text from before the dialog is restored,
            ' so the box is not left blank.
            If txtBQFile.Text = "" Then
                txtBQFile.Text = ls_Holdstring
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try

    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Handles the Help Button Clicked on the form
    '
    'Calls standard help function to display the start-up topic
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnHelp_Click()
        Try
            gp_ShowHelp(2, Me)
        Catch e As Exception
            gp_ExceptionHandler(e, False, "BillQuick Agent", True)
        End Try
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Subject: Routine to Handle the cancel Clicks on the form
    'Intent: Close the dialog and exit to Agent
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub btnCancel_Click()
        ' If we have and old Agent DB then don't allow the user to cancel this dialog
        If IsAgentDBOLD() Then
            ' This must match the tab list in FrmStartUp_FormClosing. Exiting here leaves
            ' gb_restart unchanged.
            Select Case UltraTabControl1.SelectedTab.Key
                Case "Welcome", "DBType", "BQDF", "CoName", "LicReg", "AgentDF"
                    MessageBox.Show("The Agent Database you have selected is old. Please complete the Wizard.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
            End Select
        End If

        ' Me.Close raises FormClosing, which checks IsAgentDBOLD again. On the listed tabs this
        ' method has already returned, so that check only repeats the same result.
        gb_restart = False
        Me.Close()

    End Sub

#End Region


End Class
