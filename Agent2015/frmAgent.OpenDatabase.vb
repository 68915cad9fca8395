' Lets the user switch the agent to a different database, either through the frmOpenDataBase
' dialog or by picking a file that is then used with the JET provider. It also opens the user
' management dialog, reuses the splash form as an information window, and records when Windows
' asks to end the session. The open routines coordinate through the shared flags gb_restart,
' gb_settings and gb_DBChanged: gb_restart decides whether fp_Restart runs, and gb_settings is set
' only for that restart.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports DataControl
Imports BQInstrument2015
Imports InfragisticsHelper2015.GridFormatter


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents txtNotifyMinutes As System.Windows.Forms.TextBox
    Public WithEvents chkEnblExpMonitoring As System.Windows.Forms.CheckBox
    Public WithEvents txtExpGraceHrs As System.Windows.Forms.TextBox
    Public WithEvents chkIncludeRemb As System.Windows.Forms.CheckBox
    Public WithEvents txtELMaxEmail As System.Windows.Forms.TextBox
    Public WithEvents chkRequiresSubmission As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Once set, systemShutdown is never cleared in this code.
    ''' </summary>
    Private Shared WM_QUERYENDSESSION As Integer = &H11 '17
    Shared systemShutdown As Boolean = False
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_QUERYENDSESSION Then
            systemShutdown = True
        End If
        ' The base call still runs after the flag is set, so the form's normal handling of the
        ' message is unchanged.
        MyBase.WndProc(m)
    End Sub
#Region "Show Licensing Console"
    Private Sub ShowLicensingConsole()
        Try
            ' The help IDs below are Shared fields, so they apply to every frmUserManagment
            ' instance, not just this one.
            Dim oUserMagnt As New BQUserManagment2015.frmUserManagment("AG2015", "Software\BRINOMEX\AG2015", gsHelpFilePath, "")
            oUserMagnt.connectionString = gs_ConnectString
            oUserMagnt.gs_prodVersion = "2015"
            oUserMagnt.gs_ProdCode = "AG"
            BQUserManagment2015.frmUserManagment.gi_SetupVelroVioUsersHelpID = 5
            BQUserManagment2015.frmUserManagment.gi_ActivateVelroVioHelpID = 5
            BQUserManagment2015.frmUserManagment.gi_EmployeeGroupHelpID = 6
            BQUserManagment2015.frmUserManagment.gi_LicenseHelpID = 5
            BQUserManagment2015.frmUserManagment.gi_UserHelpID = 5
            oUserMagnt.gsDwData = 5
            oUserMagnt.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly here.
            oUserMagnt.Dispose()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Sub
#End Region


    'Open another file
    Private Function fp_OpenSQL() As Object
        Try
            Dim myfrm As New frmOpenDataBase
            myfrm.ShowDialog()
            ' gb_restart is expected to be set by frmOpenDataBase when the user picked a different
            ' database.
            If gb_restart = True Then
                gb_settings = True
                System.Windows.Forms.Application.DoEvents()
                fp_Restart(True)
            End If
            gb_settings = False
            gb_DBChanged = True
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        Finally
            ' This runs even when the dialog or the restart throws, so the global connection is
            ' always requested again with reconnect set to True.
            Dim lbReconnect As Boolean = True
            gp_CNGlobal(lbReconnect, "")
        End Try
    End Function

    'Open Access file
    Private Function fp_OpenAccessFile() As Object

        Try

            ' The last query time and the current folder and provider are saved so they can be
            ' restored later.
            Dim fs_lastQueryTime As Object = fv_lastQueryTime
            Dim lsvDBDir As String = gs_DBDir, lsvProvider As String = gs_DataProvider
            GenDeclerations.fs_dbdir = Trim(gf_OpenFile(1, Nothing, "Open VelroVio Agent Database"))
            ' An empty path returns before any global state changes.
            If GenDeclerations.fs_dbdir = "" Then Exit Function
            gs_DataProvider = "JET"
            ' The comparison is trimmed and ignores case, so "C:\A.MDB" and "c:\a.mdb " count as
            ' the same file and cause no reconnect.
            If GenDeclerations.fs_dbdir.Trim.ToUpper <> gs_DBDir.Trim.ToUpper Then
                ' gb_restart is set before validation, so the restart below also runs when the new
                ' file is rejected.
                gb_restart = True
                gp_CNGlobal(False, "")
                ' A valid file is saved to the registry as a JET, non-SQL Server database with the
                ' Standard server type, and the form then closes.
                If gf_CheckValidDB(GenDeclerations.fs_dbdir, False, "") = True Then
                    gs_DBDir = GenDeclerations.fs_dbdir
                    gs_SecurityOn = isSecurityOn()
                    frmLogin.chkremember.CheckState = CheckState.Unchecked
                    gp_WritetoReg("DataBase", gs_DBDir)
                    gp_WritetoReg("DataProvider", "JET")
                    gp_WritetoReg("CHKSQLSERVER", "0")
                    gp_WritetoReg("SERVERTYPE", "Standard")
                    Me.Close()
                Else

                    ' A rejected file restores the saved folder and provider and closes cnGlobal.
                    ff_CheckPassword(gs_DBDir)
                    gs_DataProvider = lsvProvider
                    gs_DBDir = lsvDBDir
                    cnGlobal.Close()
                    System.Windows.Forms.Application.DoEvents()
                End If
            End If
            If gb_restart = True Then
                ' The flag is cleared before restarting so that a later call does not restart
                ' again.
                gb_restart = False
                gb_settings = True
                fp_Restart(True)
            End If
            gb_settings = False
            gb_DBChanged = True
            ' This puts back the query time that was captured on entry.
            fv_lastQueryTime = fs_lastQueryTime
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Function

    Private Sub fp_ShowInfo()
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The splash's default instance is reused, with the progress bar and label hidden and
            ' the version label shown.
            Dim oSplash As frmsplash = frmsplash.DefInstance
            If Not oSplash Is Nothing Then
                With oSplash
                    .isCalledFromMenu = True
                    .pbar.Visible = False
                    .lblProgress.Visible = False
                    .lblVersion.Visible = True

                    .Visible = True
                    .Show()
                    .BringToFront()
                End With
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent", True)
        End Try
    End Sub

End Class
