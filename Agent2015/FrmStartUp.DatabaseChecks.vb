' Checks and chooses the database the form connects to: either a SQL Server catalog reached over
' SQLOLEDB or a Jet database file. The database combo is filled on drop-down by probing each
' catalog for a BQSTable table. The drop-down handler probes only while populate is False, and
' editing the server name sets it back to False. gp_GetDBInfost builds the shared
' connection-string and directory globals from the form's fields, then passes control to one of
' two version checkers. Both checkers read Miscellaneous.VersionNum through the shared cnGlobal
' connection and accept only "16.00". The remaining handlers limit what can be typed into the
' database combo and the numeric schedule fields.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Globalization

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills cmbDatabaseName with each catalog on the server that contains a table named BQSTable,
    ''' leaving out system and sample catalogs. It returns without doing anything when the server
    ''' name is blank, or when the user ID is blank and Windows authentication is off. Failures are
    ''' trapped by On Error Resume Next and read back through Err.
    ''' </summary>
    Private Sub fp_populateDBNames()
        Cursor.Current = Cursors.WaitCursor

        If cmbServerName.Text.Trim = "" Then
            Exit Sub
        End If
        If txtUserID.Text.Trim = "" And chkUseWinAuth.CheckState = CheckState.Unchecked Then
            Exit Sub
        End If

        Dim cnm As New OleDbConnection

        ' From here on a failing statement is skipped and execution carries on; only the result of
        ' Open is examined explicitly.
        On Error Resume Next

        If chkUseWinAuth.CheckState = CheckState.Checked Then
            ' With Windows authentication the initial catalog is left empty, so enumeration starts
            ' from the login's default database. The SQL-login branch passes the typed database
            ' name instead, and an unopenable name is handled below.
            cnm.ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim & ";Initial Catalog=;Integrated Security = SSPI;"
        Else
            cnm.ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim & ";Initial Catalog=" & cmbDatabaseName.Text.Trim & ";User ID=" & txtUserID.Text.Trim & ";Password=" & txtpassword.Text.Trim & ";"
        End If

        cnm.Open()

        If Err.Number Then
            Cursor.Current = Cursors.Default

            ' A database name that cannot be opened is cleared without a message, so the user can
            ' drop the list down again. Any other open failure is shown with its number and text.
            If Err.Description.IndexOf("Cannot open database requested") <> -1 Then

                cmbDatabaseName.Text = ""
            Else
                MsgBox("Error Occurred:" & Err.Number & vbNewLine & Err.Description, MsgBoxStyle.Information, "Message")
            End If
            cnm.Close()
            cnm = Nothing
            Exit Sub
        End If

        ' ServerVersion is text in the form ##.##.####, so this is a string comparison. For
        ' example, "07.00.0623" sorts below "08" and is rejected, while "15.00.2000" sorts above
        ' it and passes.
        If cnm.ServerVersion < "08" Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("BillQuick requires server version 8.0 or better", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cnm.Close()
            cnm = Nothing
            Exit Sub
        End If

        Dim dt_Databases As DataTable
        ' The Catalogs schema rowset returns one row per database visible to this login, with the
        ' name in CATALOG_NAME.
        dt_Databases = cnm.GetOleDbSchemaTable(OleDbSchemaGuid.Catalogs, Nothing)

        Dim ls_CatalogName As String
        Dim dt_gettables As DataTable

        Dim cnt As Short
        cmbDatabaseName.Items.Clear()
        For cnt = 0 To dt_Databases.Rows.Count - 1 Step 1
            ls_CatalogName = dt_Databases.Rows(cnt).Item("CATALOG_NAME").ToString
            ' Upper-casing makes the exclusion tests below case-insensitive. The name added to the
            ' combo is re-read from the row, so it keeps the server's casing.
            ls_CatalogName = UCase(ls_CatalogName)
            ' Names ending in ARK are skipped, as are the listed system and sample databases. For
            ' example, CLIENTARK and MASTER are both excluded.
            If ls_CatalogName.Substring(ls_CatalogName.Length - 3) <> "ARK" And ls_CatalogName <> "MASTER" And ls_CatalogName <> "MSDB" And ls_CatalogName <> "MODEL" And ls_CatalogName <> "PUBS" And ls_CatalogName <> "NORTHWIND" Then
                ' The restriction array is catalog, schema, table name, table type. Only catalog
                ' and table name are fixed, so any returned row means this catalog contains
                ' BQSTable.
                dt_gettables = cnm.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {ls_CatalogName, Nothing, "BQSTable", Nothing})
                If dt_gettables IsNot Nothing AndAlso dt_gettables.Rows.Count > 0 Then
                    cmbDatabaseName.Items.Add(dt_Databases.Rows(cnt).Item("CATALOG_NAME").ToString)
                End If
                dt_gettables = Nothing
            End If
        Next
        dt_Databases = Nothing

        cnm.Close()
        cnm = Nothing

        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets the connection globals, closes cnGlobal, and rebuilds ls_ConnectString, ls_DBDir and
    ''' related values from the form according to ls_DataProvider. It then checks the chosen
    ''' database's version and leaves the outcome in lb_fileOK. On the Jet failure paths,
    ''' Exception_Renamed sets li_askforDatafile to -1 and clears ls_DBDir. For SQL, ls_checkSQL
    ''' records whether the version check failed.
    ''' </summary>
    Private Sub gp_GetDBInfost()
        Dim lS_DatabaseName, ls_Server As String
        Dim liRtnVal, b As Short
        Dim lS_DataDir As String


        ls_DBName = ""
        ls_DBDir = ""
        ls_ConnectString = ""
        ls_ConnectReports = ""
        gl_ConnectTimeout = 15
        gl_ConnectMode = 3

        ' Num_of_open_Cn is zeroed on both paths, so later opens through gp_cnGlobal start from a
        ' closed connection and a zero count.
        If cnGlobal.State = ConnectionState.Closed Then
            Num_of_open_Cn = 0
        Else
            cnGlobal.Close()
            Num_of_open_Cn = 0
        End If

        ' The SQL branch needs both a server name and a database name. A missing one is reported
        ' and aborts with li_askforDatafile set to -1.
        Select Case ls_DataProvider.ToUpper
            Case "SQL"
                ls_Server = cmbServerName.Text.Trim
                If ls_Server = "" Then
                    MessageBox.Show("Server name is required.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    li_askforDatafile = -1
                    ls_DBDir = ""
                    Exit Sub
                End If

                lS_DatabaseName = cmbDatabaseName.Text.Trim
                If lS_DatabaseName = "" Then
                    MessageBox.Show("Database name is required. Application aborted!", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    li_askforDatafile = -1
                    ls_DBDir = ""
                    Exit Sub
                End If

                If chkUseWinAuth.Checked Then

                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & ls_Server & ";Initial Catalog=" & lS_DatabaseName & ";Integrated Security = SSPI;"

                Else
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & ls_Server & ";Initial Catalog=" & lS_DatabaseName & ";User ID=" & txtUserID.Text.Trim & ";Password=" & txtpassword.Text.Trim
                End If

                ' Here ls_DBDir becomes a display label rather than a path, for example "SRV1 ::
                ' Books[SQL Server]".
                ls_DBDir = ls_Server & " :: " & lS_DatabaseName & "[SQL Server]"
                ls_Provider = "SQLOLEDB"
            ' Any provider other than SQL is treated as a Jet file whose path comes from
            ' txtBQFile.
            Case Else

                lS_DataDir = txtBQFile.Text.Trim

                ls_DBDir = lS_DataDir

                If ls_DBDir = "" Then
                    GoTo Exception_Renamed
                End If

                ' Dir returns only the file name when the path exists, or an empty string when it
                ' does not; the empty case is reported just below.
                ls_DBName = Dir(ls_DBDir, FileAttribute.Normal).Trim

                If ls_DBName.Trim = "" Then
                    MessageBox.Show("Unable to find the specified database file  " & ls_DBDir & "", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo Exception_Renamed
                End If
                If Not IsDBNull(ls_DBName) Then
                    ' Cuts the name at an embedded null character, if there is one.
                    b = InStr(1, ls_DBName, Chr(0))
                    If b > 0 Then
                        ls_DBName = Strings.Left(ls_DBName, b - 1)
                    End If
                End If

                ' Removes the file name from the end of the path to get the folder. For example,
                ' "C:\Data\Firm.mdb" minus "Firm.mdb" gives "C:\Data\". The settings path then
                ' replaces the last three characters with BQS, giving "C:\Data\Firm.BQS".
                gs_Directory = Strings.Left(ls_DBDir, ls_DBDir.Trim.Length - ls_DBName.Trim.Length)
                gs_SettingsPath = gs_Directory & Strings.Left(ls_DBName.Trim, ls_DBName.Trim.Length - 3) & "BQS"


                ls_TempDBDir = lS_DataDir
                ' The Jet password is looked up from the database path by gf_GetPwd and embedded
                ' in the connection string below.
                gs_DBpwd = gf_GetPwd(ls_TempDBDir)

                ' Overwriting ls_DataProvider with the file path means the second Select
                ' dispatches on that path, so a Jet file takes its Case Else branch.
                ls_DataProvider = lS_DataDir.Trim

                ls_ConnectReports = ""



                gl_CursorLocation = 3
                gl_ConnectTimeout = 15
                gl_ConnectMode = 3


                ls_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                ls_Provider = "Microsoft.Jet.OLEDB.4.0"
        End Select

        ' Lets the form repaint before the version check, which can block while it connects.
        Application.DoEvents()

        Select Case ls_DataProvider.ToUpper
            Case "SQL"   ' SQL databases

                ' The SQL checker opens cnGlobal from the ls_ConnectString built above. A result
                ' of -1 means version 16.00. Any other result leaves lb_fileOK False, sets
                ' ls_checkSQL, and switches the form to the BQDF tab.
                liRtnVal = gf_checkversion3SQLst(lS_DatabaseName)
                If liRtnVal = -1 Then ' version ok
                    ls_checkSQL = False
                    lb_fileOK = True
                    Exit Sub
                End If
                lb_fileOK = False
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")

                ls_checkSQL = True
                Exit Sub

            Case Else
                ' CheckPassword runs on the file and connection string before the version check.
                ' Only a -1 result copies the connection string into ls_ConnectReports.
                CheckPassword(ls_DBDir, ls_ConnectString)
                liRtnVal = gf_checkversionst(ls_DBDir, ls_ConnectString)
                If liRtnVal = -1 Then ' version ok
                    ls_ConnectReports = ls_ConnectString
                    lb_fileOK = True
                    Exit Sub
                End If

                lb_fileOK = False
        End Select

' The Jet branch reaches this label when the path is blank, the file is missing, or the version
' check fails.
Exception_Renamed:

        li_askforDatafile = -1
        ls_DBDir = ""

    End Sub

    ''' <summary>
    ''' Opens cnGlobal through gp_cnGlobal and reads VersionNum from the Miscellaneous table. It
    ''' returns -1 only when the value read trims to "16.00". Any other version shows a message and
    ''' returns 0, and errors also return 0 after a warning chosen by error number. filetocheck is
    ''' used only in messages.
    ''' </summary>
    Public Function gf_checkversionst(ByRef filetocheck As String, Optional ByRef ConnectString As String = "") As Short
        Dim mstr_Version As String
        Dim SetupData As OleDbCommand
        Dim DBReader As OleDbDataReader
        Dim ls_msg As String
        On Error GoTo ErrorHandler
        SetupData = New OleDbCommand

        If ConnectString <> "" Then
            gp_cnGlobal(True, ConnectString)
        Else
            gp_cnGlobal(True, "")
        End If
        With SetupData
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            DBReader = .ExecuteReader
        End With
        ' When there are several rows, the last one's value wins. With no rows mstr_Version stays
        ' Nothing, Trim gives an empty string, and the version check below fails.
        While DBReader.Read
            mstr_Version = DBReader.Item("versionNum")
        End While
        DBReader.Close()
        DBReader = Nothing

        SetupData.Dispose()
        SetupData = Nothing

        ls_msg = "BillQuick Agent has detected that the database: " & vbNewLine & vbNewLine
        ls_msg = ls_msg & filetocheck & vbNewLine & vbNewLine
        ls_msg = ls_msg & "needs to be updated to the Version. (BillQuick Agent" & vbCr
        ls_msg = ls_msg & "can not open this file unless the file is updated." & vbCr
        ls_msg = ls_msg & vbCr
        ls_msg = ls_msg & "Would you like to update your database?" & vbCr
        ls_msg = ls_msg & vbCr & vbCr

        Select Case Trim(mstr_Version)
            Case "16.00"

            Case Else
                MessageBox.Show("Invalid database version " & vbNewLine & _
                                  "Make sure you are using BillQuick 2015 database.", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                gf_checkversionst = 0
                Exit Function
        End Select

        gf_checkversionst = -1
        Exit Function

' Each listed error code gets its own warning, except -2147217865, which returns 0 silently. Codes
' 3356 and 3024 are kept out of the generic message.
ErrorHandler:
        gf_checkversionst = 0

        If Err.Number = 3356 Then
            ls_msg = " An error was detected while trying to open the database." & vbNewLine
            ls_msg = ls_msg & " Seems like the database is open Exclusively by another user" & vbNewLine
            ls_msg = ls_msg & " Error reported by Data Engine is:" & vbNewLine
            ls_msg = ls_msg & ErrorToString(Err.Number)
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If
        If Err.Number = -2147467259 Then
            ls_msg = " BillQuick Agent Can not locate your database.." & vbNewLine
            ls_msg = ls_msg & " File Name: " & filetocheck & vbNewLine
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If
        If Err.Number = -2147217865 Then
            Resume Exception_Renamed
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            ls_msg = " BillQuick Agent Can not open your database.." & vbNewLine
            ls_msg = ls_msg & " File Name: " & filetocheck & vbNewLine
            ls_msg = ls_msg & " Error reported by Data Engine is:" & vbNewLine
            ls_msg = ls_msg & ErrorToString(Err.Number) & vbNewLine
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If

Exception_Renamed:
        ' Cleanup ignores errors, because DBReader is still Nothing when the failure happened
        ' before ExecuteReader.
        On Error Resume Next

        If DBReader.IsClosed = False Then DBReader.Close()

    End Function

    ''' <summary>
    ''' SQL counterpart of gf_checkversionst: opens cnGlobal from ls_ConnectString and accepts only
    ''' version "16.00". On a login failure it connects separately, either with Windows
    ''' authentication or a fixed guest login. It then reads the stored BQDBPassword parameter from
    ''' BQSTable, saves it to the registry, decrypts it, rebuilds ls_ConnectString, and jumps back
    ''' to ReadVersion.
    ''' </summary>
    Public Function gf_checkversion3SQLst(ByRef filetocheck As String) As Integer
        Dim SQLConn As OleDbConnection
        Dim i As Short
        Dim mn_ServerVersion As String

        Dim SetupData As OleDbCommand
        Dim DBReader As OleDbDataReader
        Dim ls_msg As String

        On Error GoTo ErrorHandler
        SetupData = New OleDbCommand

        gp_cnGlobal(True, ls_ConnectString)

' The login-recovery code in the error handler jumps back here after rebuilding ls_ConnectString.
ReadVersion:
        SetupData.Connection = cnGlobal
        SetupData.CommandType = System.Data.CommandType.Text
        SetupData.CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
        DBReader = SetupData.ExecuteReader
        With DBReader
            While DBReader.Read
                mn_ServerVersion = DBReader.Item("versionNum")
            End While
        End With
        DBReader.Close()
        DBReader = Nothing

        SetupData.Dispose()
        SetupData = Nothing

        ls_msg = "BillQuick Agent has detected that the database: " & vbCr & vbCr
        ls_msg = ls_msg & filetocheck & vbNewLine & vbNewLine
        ls_msg = ls_msg & "needs to be updated to the Version. (BillQuick Agent" & vbCr
        ls_msg = ls_msg & "can not open this file unless the file is updated." & vbCr
        ls_msg = ls_msg & vbCr
        ls_msg = ls_msg & "CAUTION: Archived data will NOT be updated unless it is " & vbCr & "restored prior to conversion." & vbCr & vbCr
        ls_msg = ls_msg & "Would you like to update your database?" & vbCr
        ls_msg = ls_msg & vbCr & vbCr

        ' A blank or missing version is shown as "Unknown" in the message below.
        If Trim(mn_ServerVersion) = "" Then
            mn_ServerVersion = "Unknown"
        End If

        Select Case Trim(mn_ServerVersion)
            Case "16.00"
            Case Else
                MessageBox.Show("Database indicates version number: " & Trim(mn_ServerVersion) & vbCrLf & _
                                "Make sure you are using BillQuick 2015 database.", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                gf_checkversion3SQLst = 0
                Exit Function
        End Select

        gf_checkversion3SQLst = -1
        Exit Function

ErrorHandler:
        ' i counts login retries. A failure with i from 0 to 3 increments it and runs the recovery
        ' path. The fifth failure arrives with i equal to 4, shows the message, and returns 0.
        If Err.Number = -2147217843 Then  ' error reason 18456
            If i > 3 Then
                MessageBox.Show("Unable to open the database. Incorrect userid or password", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            i = i + 1
            Resume Label_222

Label_222:
            ' Both lookup connections target gs_ServerName, not the form's combo text. The guest
            ' login uses gs_InitialCatalog, while Windows authentication uses no initial catalog.
            If chkUseWinAuth.Checked Then
                ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID= BillQuickGuest ;Password=<GUEST_PASSWORD>"
            End If

            SQLConn = New OleDbConnection(ls_ConnectString)
            SQLConn.Open()

            With SetupData
                .Connection = SQLConn
                .CommandType = CommandType.Text
                .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBPassword'"


                DBReader = .ExecuteReader

            End With

            ' Only the first row is used. The stored value is written under SQLsaPwd and PWD
            ' before it is decrypted, then the reader and lookup connection are closed and control
            ' returns to ReadVersion.
            While DBReader.Read
                gs_DBPassword = DBReader.Item("ParamValue") & ""

                gp_WritetoReg("SQLsaPwd", gs_DBPassword)
                gp_WritetoReg("PWD", gs_DBPassword)
                gs_DBPassword = DoDecrypt((gs_DBPassword))
                If chkUseWinAuth.Checked Then
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
                Else
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=" & gs_DBUserid & ";Password=<DB_PASSWORD>"
                End If

                DBReader.Close()
                SQLConn.Close()
                GoTo ReadVersion
            End While
            ' When there is no password row, the function ends here and returns 0 without a
            ' message.
            DBReader.Close()
            DBReader = Nothing

            SetupData.Dispose()
            SetupData = Nothing

            If SQLConn.State = ConnectionState.Open Then
                SQLConn.Close()
            End If
            Exit Function
        End If

        ' Other errors return 0 with the same code-specific warnings as the Jet checker; the
        ' not-found warning names gs_ServerName.
        gf_checkversion3SQLst = 0
        If Err.Number = 3356 Then
            ls_msg = " An error was detected while trying to open the database." & vbNewLine
            ls_msg = ls_msg & " Seems like the database is open Exclusively by another user" & vbNewLine
            ls_msg = ls_msg & " Error reported by Data Engine is:" & vbNewLine
            ls_msg = ls_msg & ErrorToString(Err.Number)
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If
        If Err.Number = -2147467259 Then
            ls_msg = " BillQuick Agent can not locate your database on [" & gs_ServerName & "] SQL Server.." & vbNewLine
            ls_msg = ls_msg & " Database Name : " & filetocheck & vbNewLine
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If
        If Err.Number = -2147217865 Then
            Resume Exception_Renamed
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            ls_msg = " BillQuick Agent can not open your database.." & vbNewLine
            ls_msg = ls_msg & " Database Name: " & filetocheck & vbNewLine
            ls_msg = ls_msg & " Error reported by Data Engine is:" & vbNewLine & " "
            ls_msg = ls_msg & ErrorToString(Err.Number) & vbNewLine
            MessageBox.Show(ls_msg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume Exception_Renamed
        End If

Exception_Renamed:
        On Error Resume Next

        If Not (DBReader.IsClosed) Then DBReader.Close()

    End Function
    ''' <summary>
    ''' Opens a server-level connection, with no initial catalog, using the form's credentials to
    ''' show that the server is reachable and the login works. It returns False after showing the
    ''' error, or when ServerVersion sorts below "07" by the same text comparison used in
    ''' fp_populateDBNames. Otherwise it returns True.
    ''' </summary>
    Private Function ff_ValidateConnectivity() As Boolean

        Dim cnm As New OleDbConnection

        On Error Resume Next

        If chkUseWinAuth.Checked Then
            cnm.ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim & ";Initial Catalog=;Integrated Security = SSPI;"
        Else
            cnm.ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim & ";Initial Catalog=;User ID=" & txtUserID.Text.Trim & ";Password=" & txtpassword.Text.Trim & ";"
        End If

        cnm.Open()

        If Err.Number Then
            Cursor.Current = Cursors.Default
            MsgBox("Error Occurred:" & Err.Number & vbNewLine & Err.Description, MsgBoxStyle.Information, "Message")
            cnm.Close()
            cnm = Nothing
            Return False
        End If

        If cnm.ServerVersion < "07" Then
            Cursor.Current = Cursors.Default
            MessageBox.Show("BillQuick requires SQL Server version 7.0 or better", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cnm.Close()
            cnm = Nothing
            Return False
        End If

        cnm.Close()
        cnm = Nothing

        Return True
    End Function
    ''' <summary>
    ''' Connects to the selected catalog with the form's credentials. It returns True only when
    ''' VersionNum is exactly "16.00", without trimming. A different version is shown and returns
    ''' False; any exception returns False without a message.
    ''' </summary>
    Private Function isValidDB() As Boolean

        Dim cnm As OleDbConnection
        Dim ls_CurentVersion As String
        Dim s_ConnectionString As String
        Dim s_catalogName As String
        If Me.chkUseWinAuth.CheckState <> CheckState.Unchecked Then
            s_ConnectionString = "Provider=SQLOLEDB;Data Source=" & Me.cmbServerName.Text.Trim & ";Initial Catalog=" & Me.cmbDatabaseName.Text.Trim & ";Integrated Security = SSPI;"
        Else
            s_ConnectionString = "Provider=SQLOLEDB;Data Source=" & Me.cmbServerName.Text.Trim & ";Initial Catalog=" & Me.cmbDatabaseName.Text.Trim & ";User ID=" & Me.txtUserID.Text.Trim & ";Password=" & Me.txtpassword.Text.Trim & ";"
        End If

        s_catalogName = Me.cmbDatabaseName.Text.Trim

        Try

            cnm = New OleDbConnection(s_ConnectionString)
            cnm.Open()

            Dim version_command As New OleDbCommand("SELECT Miscellaneous.VersionNum From Miscellaneous", cnm)
            ' ExecuteScalar takes the first column of the first row, whereas the reader loops in
            ' the other checkers keep the last row.
            ls_CurentVersion = CStr(version_command.ExecuteScalar)
            version_command.Dispose()
            cnm.Close()
            cnm = Nothing

            If ls_CurentVersion = "16.00" Then
                Return True
            Else
                MessageBox.Show("Database indicates version number: " & ls_CurentVersion.Trim & vbCrLf & _
                    "You need to convert your Database file to Ver 16.00. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Return False
            End If

        Catch ex As Exception

            If cnm.State = ConnectionState.Open Then
                cnm.Close()
                cnm = Nothing
            End If

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Any edit to the server name clears populate, so the next drop-down queries the catalog list
    ''' again.
    ''' </summary>
    Private Sub cmbServerName_TextChanged(sender As Object, e As EventArgs) Handles cmbServerName.TextChanged
        populate = False
    End Sub

    Private Sub cmbDatabaseName_DropDown(sender As Object, e As EventArgs) Handles cmbDatabaseName.DropDown
        If populate = True Then Exit Sub

        fp_populateDBNames()
    End Sub
    ''' <summary>
    ''' Checks server connectivity first, then the catalog version. Only when both pass are the
    ''' connection details copied into the underscore fields and _success set. A connectivity
    ''' failure returns the default False.
    ''' </summary>
    Private Function fp_openExistingSQLFile() As Boolean

        If ff_ValidateConnectivity() = False Then Exit Function

        If isValidDB() Then
            _success = True
            _serverName = cmbServerName.Text.Trim
            _dataFileName = cmbDatabaseName.Text.Trim
            _userName = txtUserID.Text.Trim
            _passwd = txtpassword.Text.Trim
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Accepts only backspace (8) and digits. Any other key is dropped with a beep by marking the
    ''' event handled.
    ''' </summary>
    Private Sub txtNotifyMinutes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNotifyMinutes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 8 Then
        ElseIf Not (IsNumeric(Chr(KeyAscii))) Then
            KeyAscii = 0
            Beep()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Every key except Tab (9) is marked handled, so nothing can be typed into the combo and names
    ''' can only be chosen from the list.
    ''' </summary>
    Private Sub cmbDatabaseName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbDatabaseName.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 9 Then
        Else
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Delete is blocked in KeyDown because it produces no KeyPress event.
    ''' </summary>
    Private Sub cmbDatabaseName_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDatabaseName.KeyDown
        If e.KeyCode = Keys.Delete Then e.Handled = True
    End Sub
    Private Sub txtNotifyMinutes_Leave(sender As Object, e As EventArgs) Handles txtNotifyMinutes.Leave
        ' An entry that is exactly empty or "0" falls back to 60.
        If txtNotifyMinutes.Text = "" Or txtNotifyMinutes.Text = "0" Then
            txtNotifyMinutes.Text = "60"
        End If
    End Sub

    Private Sub txtWeeklyGrace_Enter(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Enter
        ' Sets the selection to the text length from the current start; with the caret at the
        ' start, the whole value is selected and typing replaces it.
        txtWeeklyGrace.SelectionLength = txtWeeklyGrace.Text.Length
    End Sub
    Private Sub txtWeeklyGrace_Leave(sender As Object, e As EventArgs) Handles txtWeeklyGrace.Leave
        ' With Option Strict Off, the number 0 is converted to the string "0".
        If txtWeeklyGrace.Text = "" Then txtWeeklyGrace.Text = 0
    End Sub

    Private Sub txtDailyGrace_Enter(sender As Object, e As EventArgs) Handles txtDailyGrace.Enter
        txtDailyGrace.SelectionLength = txtDailyGrace.Text.Length
    End Sub
    ''' <summary>
    ''' Shared filter for the grace and daily-hours fields. Digits and backspace always pass. The
    ''' allowed decimal separator is ',' (44) under the fi-FI culture and '.' (46) under any other,
    ''' so typing ',' under en-US beeps and is dropped.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtWeeklyGrace.KeyPress, txtSatHrs.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtWedHrs.KeyPress, txtTueHrs.KeyPress, txtMonHrs.KeyPress, txtSunHrs.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii = 8 Then
        ElseIf KeyAscii = 8 Then
            ' all ok
        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 46) And (Not CultureInfo.CurrentCulture.Name = "fi-FI") Then
            ' just numbers and . allowed
            KeyAscii = 0
            Beep()
        ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 44) And (CultureInfo.CurrentCulture.Name = "fi-FI") Then
            ' just numbers and , allowed
            KeyAscii = 0
            Beep()
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
