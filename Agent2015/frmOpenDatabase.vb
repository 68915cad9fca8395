' Lets the user point the program at a SQL Server database and records the choice in the registry
' and in shared globals. The load handler fills server, database and credentials from saved
' settings and globals. Opening the database drop-down connects to the server and lists only
' catalogs that hold a BQSTable table. The toolbar's OK, Cancel and Help keys route to handlers:
' OK rebuilds the global connection string and verifies the chosen database, and Cancel puts back
' the connection string captured on the first OK. A separate handler switches to a file database
' through a file picker and reopens the login form.
#Region " Imports Statements"
Imports System.Data
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.Shared
Imports System.IO
Imports SQLDMO
#End Region

Partial Public Class frmOpenDataBase

    Private fi_formLoadCompleted As Short

    Private ls_TempString As String = "" 'to keep previous database connection info
    Private lb_KeepPrevConn As Boolean = True 'to store the gs_Connectstring value only once

#Region " Form Level Constants"
#End Region

#Region " My Old EventProc's"

#Region " Form Level Variable Declarations "

    ''' <summary>
    ''' Backing field for DefInstance; it is replaced whenever the held form is Nothing or has been
    ''' disposed, so callers never get a closed form back.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmOpenDataBase
    Private Shared m_InitializingDefInstance As Boolean

#End Region

    ''' <summary>
    ''' Returns the shared frmOpenDataBase, creating a new one when none exists or the previous one was
    ''' disposed.
    ''' </summary>
    Public Shared Property DefInstance() As frmOpenDataBase
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is True only while the new frmOpenDataBase is being constructed.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOpenDataBase()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the Get's return value, so this returns the
            ' cached or newly built form.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmOpenDataBase)
            m_vb6FormDefInstance = Value
        End Set
    End Property

#Region " Form Preview Dialog Methods "

    ''' <summary>
    ''' Registry values are read first, but for the SQL provider the globals gs_ServerName and
    ''' gs_InitialCatalog then overwrite them. The second registry key is used only when those
    ''' globals are empty.
    ''' </summary>
    Private Sub frmOpenDataBase_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim ls_TempUsrPassword As String
        Try
            Me.BackColor = gc_formColor
            fi_formLoadCompleted = 0
            txtServerName.Text = gf_GetRegSetting("ServerName", "")
            If UCase(gs_DataProvider) = "SQL" Then
                cmbDatabase.Text = gf_GetRegSetting("Database", "")
            End If

            ' A saved State of "2" matches FormWindowState.Maximized's value, so a form last
            ' closed maximized reopens maximized instead of restoring its saved bounds.
            If gf_GetRegSetting("AG2015", Me.Name, "State", "0") <> "2" Then
                ' The saved strings are converted implicitly to the Integer bounds, so a
                ' non-numeric stored value throws and ends up in the Catch block.
                Me.Top = gf_GetRegSetting("AG2015", Me.Name, "Top", Me.Top.ToString)
                Me.Left = gf_GetRegSetting("AG2015", Me.Name, "Left", Me.Left.ToString)
                Me.Width = gf_GetRegSetting("AG2015", Me.Name, "Width", Me.Width.ToString)
                Me.Height = gf_GetRegSetting("AG2015", Me.Name, "Height", Me.Height.ToString)
                Application.DoEvents()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            If UCase(gs_DataProvider) = "SQL" Then
                'to get value from Registry
                ls_TempUsrPassword = gf_GetRegSetting("SQLsaPwd", "")

                ' The stored password is kept encrypted; cmdOk_Click writes it with DoEncrypt, and
                ' this reverses that.
                ls_TempUsrPassword = DoDecrypt(ls_TempUsrPassword)

                ' Concatenating with "" turns a Nothing result into an empty string before it
                ' reaches the text box.
                ls_TempUsrPassword = ls_TempUsrPassword & ""
                txtSQLUserPwd.Text = ls_TempUsrPassword
                txtSQLUserID.Text = gf_GetRegSetting("SQLsaID", "")
                txtServerName.Text = gs_ServerName
                cmbDatabase.Text = gs_InitialCatalog
                ' Seeds the list with the current catalog so it can be shown before the drop-down
                ' fetches the server's list.
                cmbDatabase.Items.Add(gs_InitialCatalog)
                If cmbDatabase.Text = "" Then
                    cmbDatabase.Text = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "InitialCatalog")
                End If
                If txtServerName.Text = "" Then
                    txtServerName.Text = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "DataSource")
                End If
                ' The saved value is the CheckState written by cmdOk_Click ("0" or "1"), converted
                ' implicitly back to the enum.
                chkUseWinAuth.CheckState = gf_GetRegSetting("UseWinAuth", "0")

            End If
        Catch ex As System.Exception
            ' Both branches report the same way; the early Exit Sub still runs the Finally block,
            ' so the cursor is reset either way.
            If ex.Message = "Could not find file '" & gs_AgentDir & "'." Then
                gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
                Exit Sub
            End If
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The current provider and database path are saved first so they can be put back when the
    ''' picked file does not validate.
    ''' </summary>
    Private Sub cmdBQDatafile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim temp As String
        Dim ls_DBProvider As String
        Dim ls_DBName As String
        Try
            ls_DBName = gs_DBDir
            ls_DBProvider = gs_DataProvider
            temp = AppPath
            ' The provider is switched to JET before the picker opens; an empty path means no file
            ' was chosen and the handler ends there.
            gs_DataProvider = "JET"
            gs_DBDir = Trim(gf_OpenFile(1, temp, "Open BillQuick Agent Database"))
            If gs_DBDir = "" Then
                Exit Sub
            End If
            gs_DataProvider = "SQL"
            If gf_CheckValidDB(gs_DBDir, False, "") Then
                ' The result of the logoff call is not acted on; the switch goes ahead either way.
                If gf_UserLog(gs_TempUserID, "LOGOFF") <> 0 Then
                End If
                'restart the program
                frmLogin.chkremember.CheckState = System.Windows.Forms.CheckState.Unchecked
                ' Records a file database as the source in the registry so the restarted login
                ' uses it.
                gp_WritetoReg("DataBase", gs_DBDir)
                gp_WritetoReg("DataProvider", "JET")
                gp_WritetoReg("CHKSQLSERVER", "0")
                gp_WritetoReg("SERVERTYPE", "Standard")
                ' The form closes first, then the login form is shown modally to restart the
                ' session on the new database.
                Me.Close()
                frmLogin.ShowDialog()
            Else
                gs_DataProvider = ls_DBProvider
                gs_DBDir = ls_DBName
                Application.DoEvents()
            End If
            gb_settings = True
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    Private Sub cmbDatabase_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDatabase.DropDown
        ' A failing statement goes to ErrorLabel, which names the error; only error -2147220588
        ' resumes at the next statement, so such a failed connect shows up through the
        ' VersionMajor checks below.
        On Error GoTo ErrorLabel
        Dim ls_ServerName As String
        Dim adoDB As System.Data.OleDb.OleDbConnection
        Dim li_versionMajor As Integer
        Dim oSQLServer As SQLDMO.SQLServer
        Dim dt As DataTable
        Dim dt2 As DataTable
        Dim i As Int16
        Dim ls_DBName As String
        Dim ls_useridPwd As String

        ' gs_ServerName takes the typed name before any check, so even a failed listing leaves the
        ' global set to it.
        ls_ServerName = Trim(txtServerName.Text)
        gs_ServerName = ls_ServerName

        If ls_ServerName = "" Then
            MessageBox.Show("Server name cannot be blank.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtServerName.Select()
            Exit Sub
        End If

        ' A user name is required only without Windows authentication; a blank password is
        ' allowed.
        If chkUseWinAuth.CheckState = CheckState.Unchecked Then
            If txtSQLUserID.Text.Trim = "" Then
                MessageBox.Show("User name cannot be blank.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSQLUserID.Select()
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor


        ' The SQL-DMO object is used only to probe the server and its version; it is closed before
        ' the OLE DB listing below.
        oSQLServer = New SQLDMO.SQLServerClass
        If chkUseWinAuth.Checked = True Then
            With oSQLServer
                .LoginSecure = True
                .Connect(ls_ServerName)
            End With
        Else
            oSQLServer.Connect(ls_ServerName, txtSQLUserID.Text.Trim, txtSQLUserPwd.Text.Trim)
        End If

        ' VersionMajor stays 0 when the connect above failed with error -2147220588; that is the
        ' only signal used to try the second login.
        li_versionMajor = oSQLServer.VersionMajor
        ' When the first login left VersionMajor at 0, a fixed guest login is tried once before
        ' giving up.
        If li_versionMajor = 0 Then
            'Call SQL Server connect Guest User 
            oSQLServer.Connect(ls_ServerName, "BillQuickGuest", "GUEST_PASSWORD")
            li_versionMajor = oSQLServer.VersionMajor
        End If

        If li_versionMajor = 0 Then
            System.Windows.Forms.MessageBox.Show("Unable to access SQL Server.", "Message", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            oSQLServer.Close()
            oSQLServer = Nothing
            If cmbDatabase.Items.Count > 0 Then cmbDatabase.Items.Clear() : cmbDatabase.Text = ""
            Exit Sub
        End If
        ' Servers older than version 7 are refused; for example, a VersionMajor of 6 is rejected
        ' and 8 passes.
        If li_versionMajor < 7 Then
            Cursor.Current = Cursors.Default
            oSQLServer.Close()
            oSQLServer = Nothing
            MessageBox.Show("You need SQL version 7.0 or better.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cmbDatabase.Items.Count > 0 Then cmbDatabase.Items.Clear() : cmbDatabase.Text = ""
            Exit Sub
        End If

        oSQLServer.Close()
        oSQLServer = Nothing
        adoDB = New System.Data.OleDb.OleDbConnection
        ' From here on, errors no longer reach ErrorLabel; each failing statement is skipped and
        ' the next one runs.
        On Error Resume Next

        With adoDB
            If chkUseWinAuth.Checked = True Then
                ' Initial Catalog is left empty because this connection only enumerates catalogs
                ' and does not open a particular database.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtServerName.Text.Trim & ";" &
                    "Initial Catalog=;" &
                    "Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtServerName.Text.Trim & ";" &
                    "Initial Catalog=;" &
                    "User ID=" & txtSQLUserID.Text.Trim & ";" &
                    "Password=" & txtSQLUserPwd.Text.Trim & ";"
            End If
            .Open()
        End With
        ' The Catalogs schema rowset lists the server's databases; the single Nothing restriction
        ' means no filter.
        dt = adoDB.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})
        cmbDatabase.Items.Clear()
        For i = 0 To dt.Rows.Count - 1
            ls_DBName = dt.Rows(i).Item("CATALOG_NAME").ToString
            ls_DBName = ls_DBName.ToUpper

            ' Names are compared in upper case. Names ending in ARK and the listed system and
            ' sample databases are skipped; for example, "SALESARK" is dropped while "ACME" goes
            ' on to the table check.
            If ls_DBName.Substring(ls_DBName.Length - 3) <> "ARK" _
                And ls_DBName <> "MASTER" _
                And ls_DBName <> "MSDB" _
                And ls_DBName <> "MODEL" _
                And ls_DBName <> "PUBS" _
                And ls_DBName <> "NORTHWIND" Then
                'Validate for BQST tables Only
                dt2 = adoDB.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {ls_DBName, Nothing, "BQSTable", Nothing})

                If dt2 IsNot Nothing AndAlso dt2.Rows.Count > 0 Then
                    ' The name is added in its original case, not the upper-cased copy used for
                    ' the comparisons.
                    cmbDatabase.Items.Add(dt.Rows(i).Item("CATALOG_NAME").ToString)
                End If
                dt2 = Nothing
            End If
        Next
        dt = Nothing
        adoDB.Close()
        adoDB = Nothing
        Cursor.Current = Cursors.Default

        Exit Sub
ErrorLabel:
        ' Each recognised error number shows its own message and jumps to label 11, which empties
        ' the list.
        If Err.Number = -2147165949 Then
            System.Windows.Forms.MessageBox.Show("You must upgrade your SQL Enterprise Manager and SQL-DMO (SQLOLE)." & vbCrLf &
                                                    " to SQL Server 2000 (SQLDMO) to connect to this server.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo 11
        End If
        If Err.Number = -2147221504 Then
            System.Windows.Forms.MessageBox.Show("BillQuick Agent can not find the specified SQL server!" & vbCrLf &
                                "Please enter a valid server name and try again.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo 11
        End If

        If Err.Number = -2147203048 Then
            System.Windows.Forms.MessageBox.Show("SQL Server Login failed for user '" & ls_useridPwd & "'. Incorrect UserID or Password.", My.Resources.ApplicationName,
                                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            GoTo 11
        End If

        If Err.Number = -2147220588 Then
            ' Resume Next continues with the statement after the one that failed, which the
            ' VersionMajor checks rely on.
            Resume Next
        Else
            GoTo 11
        End If
11:
        ' As after the checks above, no names from an earlier server are left to pick.
        If cmbDatabase.Items.Count > 0 Then cmbDatabase.Items.Clear() : cmbDatabase.Text = ""
    End Sub
#End Region

#End Region

#Region " My New EventProc's"

    ''' <summary>
    ''' With Windows authentication the user name and password are unused, so the boxes are made
    ''' read-only rather than cleared, and they keep their text.
    ''' </summary>
    Private Sub chkUseWinAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseWinAuth.CheckedChanged
        If chkUseWinAuth.Checked = True Then
            txtSQLUserID.ReadOnly = True
            txtSQLUserPwd.ReadOnly = True
        Else
            txtSQLUserID.ReadOnly = False
            txtSQLUserPwd.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Saves the current provider, server, database and credentials, sets the globals from the
    ''' form, builds gs_ConnectString and verifies the database. On failure the saved values are
    ''' restored; on success they are written to the registry and the form closes.
    ''' </summary>
    Private Sub cmdOk_Click()

        Dim lb_CheckVersion As Boolean
        Dim s_TempDataProvider As String
        Dim ls_TempServerName As String
        Dim ls_TempDatabase As String
        Dim ls_TempUsrID As String
        Dim ls_TempUsrPassword As String
        Dim s_ConnectString As String
        Dim ls_ErrMsg As String

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '--Save the existing values 
            s_TempDataProvider = gs_DataProvider
            ls_TempServerName = gs_ServerName

            ' For a non-JET source the previous values come from the registry, with the password
            ' decrypted so it can be restored as plain text.
            If gs_DataProvider <> "JET" Then
                ls_TempDatabase = gf_GetRegSetting("Database", "")
                ls_TempUsrID = gf_GetRegSetting("SQLsaID", "")
                ls_TempUsrPassword = gf_GetRegSetting("SQLsaPwd", "")
                ls_TempUsrPassword = DoDecrypt(ls_TempUsrPassword)
            Else
                ls_TempDatabase = gs_DBName
                ls_TempUsrID = gs_DBUserid
            End If

            '--Set the Global Variables
            gs_DataProvider = "SQL"
            gs_ServerName = Trim(txtServerName.Text)
            gs_InitialCatalog = Trim(cmbDatabase.Text)
            gs_DBUserid = txtSQLUserID.Text.Trim

            ' to Store the connectstring value only once
            If lb_KeepPrevConn = True Then
                ls_TempString = gs_ConnectString
                lb_KeepPrevConn = False
            End If

            ' Built in the same two forms as the drop-down's listing connection, but with Initial
            ' Catalog set to the chosen database.
            If chkUseWinAuth.Checked = True Then
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";" &
                    "Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";" &
                    "Initial Catalog=" & gs_InitialCatalog & ";" &
                    "User ID=" & txtSQLUserID.Text.Trim & ";" &
                    "Password=" & txtSQLUserPwd.Text.Trim
            End If

            '--Check for Errors
            ls_ErrMsg = "The BillQuick Database file could not be loaded!" & vbCrLf &
                        "If the SQL Server is running, then the database file" & vbCrLf &
                        "may be of incorrect version or corrupted."

            ' Despite its name, this holds the trimmed database name, which is passed to
            ' gf_CheckVersion4SQL.
            s_ConnectString = MyTrim(cmbDatabase.Text)
            'Check the selected database for Error
            If s_ConnectString = "" Then
                System.Windows.Forms.MessageBox.Show("Select the BillQuick Database File.", My.Resources.ApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                Me.Cursor = System.Windows.Forms.Cursors.Default
                ' An empty selection restores the four globals changed above and leaves the
                ' registry untouched.
                gs_DataProvider = s_TempDataProvider
                gs_ServerName = ls_TempServerName
                gs_InitialCatalog = ls_TempDatabase
                gs_DBUserid = ls_TempUsrID
                Exit Sub
            Else
                gs_DBpwd = txtSQLUserPwd.Text.Trim
                ' When the box is empty and Windows authentication is checked, a fixed default
                ' replaces the blank value in gs_DBpwd.
                If gs_DBpwd = "" Then
                    If chkUseWinAuth.CheckState = CheckState.Checked Then
                        gs_DBpwd = "admin"
                    End If
                Else
                    gs_DBpwd = gs_DBpwd
                End If
                lb_CheckVersion = gf_CheckVersion4SQL(s_ConnectString, gs_ConnectString, gs_DBpwd, False)
                ' If verification fails, a previous SQL source gets all five globals back, while a
                ' previous JET source gets back only its provider. gb_restart is cleared so the
                ' caller does not restart.
                If lb_CheckVersion = 0 Then
                    System.Windows.Forms.MessageBox.Show(ls_ErrMsg, My.Resources.ApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    If s_TempDataProvider <> "JET" Then
                        gs_DataProvider = s_TempDataProvider
                        gs_ServerName = ls_TempServerName
                        gs_InitialCatalog = ls_TempDatabase
                        gs_DBUserid = ls_TempUsrID
                        gs_DBpwd = ls_TempUsrPassword
                    Else
                        gs_DataProvider = s_TempDataProvider
                    End If
                    gb_restart = False
                    Exit Sub
                End If
                ' Replace Registry value
                gp_WritetoReg("SERVERNAME", txtServerName.Text.Trim)
                gp_WritetoReg("CHKSQLSERVER", "1")
                gp_WritetoReg("DataProvider", "SQL")
                gp_WritetoReg("UseWinAuth", chkUseWinAuth.CheckState)
                gp_WritetoReg("Database", cmbDatabase.Text.Trim)
                gp_WritetoReg("SQLsaID", txtSQLUserID.Text.Trim)
                gp_WritetoReg("SQLsaPwd", DoEncrypt(txtSQLUserPwd.Text.Trim))
            End If
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Reports reuse the same connection string as the rest of the program.
            ls_ConnectStringForReports = gs_ConnectString
            gbSQLConnectStatusDispalyed = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' gb_restart and gi_ReturnStatus tell the caller that a new database was accepted and
            ' a restart is needed.
            gb_restart = True
            gi_ReturnStatus = True
            Me.Close()
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

    Private Sub cmdCancel_Click()
        ' Restores the connection string captured on the first OK, so an OK that failed after
        ' rebuilding gs_ConnectString is undone; if no OK ran, it is left alone.
        If ls_TempString <> "" Then
            gs_ConnectString = ls_TempString
        End If
        ' lb_KeepPrevConn stays False, so a later OK on this same form instance does not capture
        ' the string again.
        ls_TempString = Nothing
        gi_ReturnStatus = False
        Me.Close()
    End Sub

    Private Sub cmdHelp_Click()
        Try
            ' Topic 21 is the help page passed for this form.
            Call gp_ShowHelp(21, Me)
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
        End Try
    End Sub

#End Region

    Private Sub TB_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick

        ' The toolbar's tool keys are the only route to the OK, Cancel and Help handlers, which
        ' have no event wiring of their own.
        Select Case e.Tool.Key
            Case "kHelp"
                cmdHelp_Click()
            Case "kCancel"
                cmdCancel_Click()
            Case "kOK"
                cmdOk_Click()
        End Select
    End Sub
End Class
