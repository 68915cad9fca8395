' Drives a step-by-step setup wizard: each press of Next runs the case for the currently selected
' tab, which checks that page's input, loads the next page's defaults from the registry or from
' the chosen databases, and then selects the next tab. The main database is chosen first, either
' an Access file or a SQL Server database, and its details are stored in gs_DBCreds. The later
' steps locate, upgrade or create the agent's Access database, open it on ConAG, and read web
' users through cnGlobal. Steps pass state to each other only through form controls and shared
' globals such as gs_AgentDir, li_Version, gb_UserAssigned and ls_DataProvider, so the pages must
' be visited in order. Some cases select the next tab and call this handler again, so one click
' can run the following step as well.
Option Explicit On

Imports System.IO
Imports System.Data.Odbc
Imports System.Security.Cryptography
Imports BQInstrument2015
Imports System.ServiceProcess
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Partial Public Class FrmStartUp
   Inherits System.Windows.Forms.Form


   ''' <summary>
   ''' Advances the wizard by one page. An Exit Sub leaves the wizard on the current tab. Two cases
   ''' call this method again after changing the tab, so any case that does so must change
   ''' SelectedTab before the nested call, or the same case would run again without end.
   ''' </summary>
   Private Sub btnNext_Click()

      Select Case UltraTabControl1.SelectedTab.Key
         Case "Welcome"
            ' Leaving the first page is the point where the kBack tool becomes usable.
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("DBType")
            TB.Tools("kBack").SharedProps.Enabled = True
            B.Visible = True
         Case "DBType"
            ' With neither option checked the step stops here, so the rest of the case can assume
            ' exactly one of the two is checked.
            If optOpenAccess.Checked = False And optOpenSQL.Checked = False Then
               MessageBox.Show("Please select an option to proceed", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Exit Sub
            ElseIf optOpenAccess.Checked = True Then
               UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
               ' ls_DataProvider is only copied to gs_DataProvider on the Finish page, so choosing
               ' the other type on a later pass simply overwrites it.
               ls_DataProvider = "JET"
               ' With ChkBillDatabase checked, the values come from the 2015 product key through
               ' gf_GetfromReg; otherwise they come from gf_GetRegSetting's settings. Both paths
               ' fill the same controls.
               If ChkBillDatabase.Checked = True Then
                  txtBQFile.Text = regDeclarations.gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "Database")
                  Dim lsfile As String
                  lsfile = txtBQFile.Text
                  Dim lsfolder As String
                  ' A path such as "Z:\Data\bq.mdb" has its first "\" at index 2, so "Z:" goes to
                  ' GetUNCFromMappedDrive and "\Data\bq.mdb" is appended to its result. A path
                  ' with no "\" (IndexOf gives -1) or one starting with "\" (index 0, as a UNC
                  ' path does) is kept unchanged.
                  If lsfile.IndexOf("\") > 0 Then
                     lsfolder = GetUNCFromMappedDrive(lsfile.Substring(0, lsfile.IndexOf("\")))
                     lsfolder = lsfolder & lsfile.Substring(lsfile.IndexOf("\"))
                  Else
                     lsfolder = lsfile
                  End If
                  txtBQFile.Text = lsfolder
               Else
                  ' The result is read from ls_ReturnDatabase, not from the return value. An empty
                  ' result leaves whatever txtBQFile already shows.
                  gf_GetRegSetting("Database", "")
                  If ls_ReturnDatabase <> "" Then txtBQFile.Text = ls_ReturnDatabase
               End If
               GrpAccess.Visible = True
               GrpSQL.Visible = False
            ElseIf optOpenSQL.Checked = True Then
               UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
               ls_DataProvider = "SQL"
               If ChkBillDatabase.Checked = True Then
                  ' The stored text becomes a CheckState through Val: "1" gives Checked, while "0"
                  ' or a missing value ("" & "" is "", and Val of that is 0) gives Unchecked. The
                  ' password box is cleared on both paths, so the user must type it again.
                  chkUseWinAuth.CheckState = CType(Val(regDeclarations.gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "UseWinAuth") & ""), System.Windows.Forms.CheckState)
                  cmbServerName.Text = regDeclarations.gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "DataSource") & ""
                  txtUserID.Text = regDeclarations.gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "SQLsaID") & ""
                  txtpassword.Text = ""
                  cmbDatabaseName.Text = regDeclarations.gf_GetfromReg("SOFTWARE\BRINOMEX\BQ2015", "InitialCatalog") & ""
               Else
                  chkUseWinAuth.CheckState = CType(Val(gf_GetRegSetting("UseWinAuth", "")), System.Windows.Forms.CheckState)
                  cmbServerName.Text = gf_GetRegSetting("DataSource", "") & ""
                  txtUserID.Text = gf_GetRegSetting("SQLsaID", "") & ""
                  txtpassword.Text = ""
                  cmbDatabaseName.Text = gf_GetRegSetting("InitialCatalog", "") & ""
               End If
               GrpSQL.Visible = True
               GrpAccess.Visible = False
            End If
            C.Visible = True
         Case "BQDF"
            ' Only the Access layout needs a file name at this point; the SQL fields are checked
            ' after gp_GetDBInfost.
            If GrpAccess.Visible = True Then
               If txtBQFile.Text = "" Then
                  MessageBox.Show("Please select a valid Access database", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                  UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
                  Exit Sub
               End If
            End If
            Cursor.Current = Cursors.WaitCursor
            ' gp_GetDBInfost reports back through li_askforDatafile and lb_fileOK. A -1 in
            ' li_askforDatafile is reset to 0 before the message so the next click starts clean;
            ' lb_fileOK False stops the step with no message.
            gp_GetDBInfost()
            If li_askforDatafile = -1 Then
               li_askforDatafile = 0
               MessageBox.Show("BillQuick Agent cannot function until you select a valid database!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
               Exit Sub
            End If

            If lb_fileOK = False Then

               Exit Sub


            End If

            ' Each of these SQL checks leaves silently and stays on this page. A blank user ID is
            ' accepted only when Windows authentication is checked. fp_openExistingSQLFile must
            ' succeed before the company name is read.
            If GrpSQL.Visible = True Then
               If ls_checkSQL = True Then Exit Sub
               If cmbServerName.Text.Trim() = "" Then Exit Sub

               If txtUserID.Text.Trim() = "" And chkUseWinAuth.CheckState = CheckState.Unchecked Then Exit Sub

               If Trim(cmbDatabaseName.Text) = "" Then Exit Sub
               Cursor.Current = Cursors.WaitCursor
               If fp_openExistingSQLFile() = False Then Exit Sub
               Cursor.Current = Cursors.Default
            End If

            ' After fp_GetCompanyInfo runs, gs_CoName is shown on the next page and is later
            ' passed to the licence check. For Access with a blank path the tab does not change,
            ' but the credentials below are still stored.
            If optOpenAccess.Checked = True Then
               If txtBQFile.Text.Trim() <> "" Then
                  UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
                  fp_GetCompanyInfo()
                  txtCoName.Text = gs_CoName
               Else
                  MessageBox.Show("Please select the database!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
               End If
            Else
               UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
               fp_GetCompanyInfo()
               txtCoName.Text = gs_CoName
            End If


            ' gs_DBCreds is filled by position: 0 is the provider, 1 the file or database name and
            ' 2 the password. The SQL form adds 3 for the server, 4 for the user ID and 5 for the
            ' Windows-auth flag, which CStr turns into "True" or "False". The Access form writes
            ' only indices 0 to 2 and leaves 3 to 5 as they were.
            If optOpenAccess.Checked = True Then
               gs_DBCreds(0) = "JET"
               gs_DBCreds(1) = txtBQFile.Text.Trim()
               gs_DBCreds(2) = gs_DBpwd
            Else
               gs_DBCreds(0) = "SQL"
               gs_DBCreds(1) = cmbDatabaseName.Text
               gs_DBCreds(2) = txtpassword.Text
               gs_DBCreds(3) = cmbServerName.Text
               gs_DBCreds(4) = txtUserID.Text
               gs_DBCreds(5) = CStr(chkUseWinAuth.Checked)
            End If

            D.Visible = True
            Cursor.Current = Cursors.Default

         Case "CoName"
            ' Selecting AgentDF and then calling this method again runs the AgentDF case in full,
            ' and with no web users the UsrLogin case too, before the licence and agent-database
            ' code below. That code therefore runs whichever tab the nested calls left selected.
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AgentDF")
            btnNext_Click()
            ' The saved licence key is shown only when gf_CheckLicensing returns -1 and leaves a
            ' non-empty gs_Lickey; in every other case the box is cleared.
            If TimeLockRegLicProc.gf_CheckLicensing(cnGlobal, gs_CoName, My.Resources.ProductCode, My.Resources.ProductName, My.Resources.ProductAppendCode) = -1 And TimeLockRegLicProc.gs_Lickey <> "" Then
               TxtLicenceKey.Text = TimeLockRegLicProc.gs_Lickey
            Else
               TxtLicenceKey.Text = ""
            End If
            D1.Visible = True

            gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
            ' Everything down to the matching End If runs only when the 2015 agent key is empty.
            ' When a path is already stored there, this case only sets D1 visible.
            If gs_AgentDir = "" Then
               ' Keys are tried newest first, and li_Version is set before each read, so it names
               ' the key that gave the path. If only the 2012 key holds a path, the search stops
               ' with li_Version 2012. If no key holds one, li_Version ends at 2009 (the AG100
               ' key) and gs_AgentDir stays "".
               If gs_AgentDir = "" Then
                  li_Version = 2014

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2014\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2013

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2013\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2012

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2012\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2011

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2011\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2010

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2010\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2009

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
               End If

               ' An older path is kept only if the user agrees and ConvertAgentDBTo2010 returns
               ' True. A refusal or a failed conversion clears gs_AgentDir, so the fallbacks below
               ' take over.
               If gs_AgentDir <> "" Then
                  If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & vbCrLf & "Press Yes, if you wish to upgrade your currently used Agent database" & vbCrLf & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                     Dim bRetConvert As Boolean
                     bRetConvert = ConvertAgentDBTo2010(gs_AgentDir, li_Version, True)
                     If bRetConvert = False Then
                        gs_AgentDir = ""
                     End If
                  Else
                     gs_AgentDir = ""
                  End If
               End If

               ' The chosen path is written to the 2015 key through both gp_WritetoReg and
               ' gp_WritetoReg_Local, so on the next run the first lookup finds it and this search
               ' is skipped.
               If gs_AgentDir <> "" Then
                  gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  txtAgentDb.Text = gs_AgentDir
                  TB.Tools("kNext").SharedProps.Enabled = True
               Else
                  ' The fallback is an Agent.mdb in the application folder. kNext is disabled
                  ' here, but gs_AgentDir is then non-empty, so the Else branch further down
                  ' enables it again.
                  If File.Exists(AppPath & "\Agent.mdb") = True Then
                     gs_AgentDir = AppPath & "\Agent.mdb"
                     gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                     gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                     TB.Tools("kNext").SharedProps.Enabled = False
                  End If
               End If

               ' Yes creates a new file through gf_CreateNewFile. No opens a file dialog; a
               ' cancelled dialog leaves gs_AgentDir empty and kNext disabled, so the wizard
               ' cannot advance.
               If gs_AgentDir = "" Then
                  Dim message1 As String
                  message1 = "BillQuick Agent database not found. Click Yes to create a new " & vbCrLf & _
                           "database or Click No to locate an existing database." & vbCrLf

                  If MessageBox.Show(message1, "Locate BillQuick Agent database?",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                     gf_CreateNewFile()
                     TB.Tools("kNext").SharedProps.Enabled = True
                  Else
                     gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                     If gs_AgentDir <> "" Then
                        gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                        gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                        txtAgentDb.Text = gs_AgentDir
                        TB.Tools("kNext").SharedProps.Enabled = True
                     Else
                        MessageBox.Show("Agent Database is required to proceed!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        TB.Tools("kNext").SharedProps.Enabled = False
                     End If
                  End If
                  txtAgentDb.Text = gs_AgentDir
               Else
                  txtAgentDb.Text = gs_AgentDir
                  TB.Tools("kNext").SharedProps.Enabled = True
               End If

               If gs_AgentDir <> "" Then
                  ' ConAG is opened only when it is closed, so a connection that is already open
                  ' keeps its old connection string even if gs_AgentDir has changed. gs_DBAPpwd
                  ' supplies the Jet database password.
                  gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                  If ConAG.State = ConnectionState.Closed Then
                     With ConAG
                        .ConnectionString = gs_ConnectAgent
                        .Open()
                     End With
                  End If
               End If
            End If

            D1.Visible = True
         Case "LicReg"
            ' Runs the same key search and upgrade prompt as the CoName case. Here, though, the
            ' create-or-locate prompt and the connection code below run even when the 2015 key
            ' already holds a path, and the case ends by moving to the AgentDF tab.
            gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
            If gs_AgentDir = "" Then
               If gs_AgentDir = "" Then
                  li_Version = 2014

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2014\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2013

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2013\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2012

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2012\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2011

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2011\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then
                  li_Version = 2010

                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2010\", "AgentDatabase"))
               End If
               If gs_AgentDir = "" Then

                  li_Version = 2009
                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
               End If

               If gs_AgentDir <> "" Then
                  If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & vbCrLf & "Press Yes, if you wish to upgrade your currently used Agent database" & vbCrLf & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                     Dim bRetConvert As Boolean
                     bRetConvert = ConvertAgentDBTo2010(gs_AgentDir, li_Version, True)
                     If bRetConvert = False Then
                        gs_AgentDir = ""
                     End If
                  Else
                     gs_AgentDir = ""
                  End If
               End If

               If gs_AgentDir <> "" Then
                  gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  txtAgentDb.Text = gs_AgentDir
                  TB.Tools("kNext").SharedProps.Enabled = True
               Else

                  If File.Exists(AppPath & "\Agent.mdb") = True Then
                     gs_AgentDir = AppPath & "\Agent.mdb"
                     gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                     gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  End If

                  ' Unlike the CoName case, kNext is disabled whether or not Agent.mdb exists. The
                  ' non-empty branch below enables it again when the file was found.
                  TB.Tools("kNext").SharedProps.Enabled = False
               End If
            End If

            If gs_AgentDir = "" Then
               Dim message1 As String
               message1 = "BillQuick Agent database not found. Click Yes to create a new " & vbCrLf & _
                        "database or Click No to locate an existing database." & vbCrLf

               If MessageBox.Show(message1, "Locate BillQuick Agent database?",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                  gf_CreateNewFile()
                  TB.Tools("kNext").SharedProps.Enabled = True
               Else
                  gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                  If gs_AgentDir <> "" Then
                     gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                     gp_WritetoReg_Local("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                     txtAgentDb.Text = gs_AgentDir
                     TB.Tools("kNext").SharedProps.Enabled = True
                  Else
                     MessageBox.Show("Agent Database is required to proceed!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                     TB.Tools("kNext").SharedProps.Enabled = False
                  End If
               End If
               txtAgentDb.Text = gs_AgentDir
            Else
               txtAgentDb.Text = gs_AgentDir
               TB.Tools("kNext").SharedProps.Enabled = True
            End If

            If gs_AgentDir <> "" Then
               gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
               If ConAG.State = ConnectionState.Closed Then
                  With ConAG
                     .ConnectionString = gs_ConnectAgent
                     .Open()
                  End With
               End If
            End If
            Ee.Visible = True
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AgentDF")
         Case "AgentDF"


            Dim lsAgentVersion As String = ""
            ' The 2015 path is checked first with gf_CheckAgentVersion. An empty result or 2006,
            ' 2009, 2010, 2011 or 2012 counts as needing an upgrade, and an empty result also
            ' clears the path. Any other value, 2013 and 2014 included, is opened and saved as is.
            ' Any exception inside the Try clears the path.
            gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2015\", "AgentDatabase"))
            Try
               If gs_AgentDir <> "" Then
                  Dim ls_ConnectAgent As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                  Dim ls_AgentVersion As Object = gf_CheckAgentVersion(ls_ConnectAgent)
                  If ls_AgentVersion = "" Or ls_AgentVersion = "2006" Or ls_AgentVersion = "2009" Or ls_AgentVersion = "2010" Or ls_AgentVersion = "2011" Or ls_AgentVersion = "2012" Then
                     lsAgentVersion = CStr(ls_AgentVersion)
                     If lsAgentVersion = "" Then gs_AgentDir = ""
                  Else
                     gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                     If ConAG.State = ConnectionState.Closed Then
                        With ConAG
                           .ConnectionString = gs_ConnectAgent
                           .Open()
                        End With
                     End If
                     gp_SetDBtoRegistry(gs_AgentDir, "")
                  End If
               End If
            Catch ex As Exception
               gs_AgentDir = ""
            End Try

            ' Reached when there is no path or the version is an older one. A known version is
            ' converted to Short for ConvertAgentDBTo2010. Otherwise the 2012 key read by
            ' gf_GetfromReg is opened and saved, and then the 2014 to 2010 keys are searched.
            If gs_AgentDir = "" Or lsAgentVersion <> "" Then
               If lsAgentVersion <> "" Then
                  li_Version = CType(lsAgentVersion, Short)
               Else
                  gs_AgentDir = Trim(regDeclarations.gf_GetfromReg("Software\BRINOMEX\AG2012\", "AgentDatabase"))
                  If gs_AgentDir <> "" And File.Exists(gs_AgentDir) = True Then
                     gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                     If ConAG.State = ConnectionState.Closed Then
                        With ConAG
                           .ConnectionString = gs_ConnectAgent
                           .Open()
                        End With
                     End If
                     gp_SetDBtoRegistry(gs_AgentDir, "")
                  End If

                  ' This assignment replaces whatever the 2012 lookup above put in gs_AgentDir.
                  ' li_Version is set after each read here, so when no key holds a path it ends at
                  ' 2010.
                  gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2014\", "AgentDatabase"))
                  li_Version = 2014
                  If gs_AgentDir = "" Then
                     gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2013\", "AgentDatabase"))
                     li_Version = 2013
                  End If
                  If gs_AgentDir = "" Then
                     gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2012\", "AgentDatabase"))
                     li_Version = 2012
                  End If
                  If gs_AgentDir = "" Then
                     gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2011\", "AgentDatabase"))
                     li_Version = 2011
                  End If
                  If gs_AgentDir = "" Then
                     gs_AgentDir = Trim(regDeclarations.gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG2010\", "AgentDatabase"))
                     li_Version = 2010
                  End If
               End If

               ' File.Exists is required here too, so a stored path to a file that is gone skips
               ' the upgrade prompt and falls through to Agent.mdb.
               If gs_AgentDir <> "" And File.Exists(gs_AgentDir) = True Then
                  If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & vbCrLf & "Press Yes, if you wish to upgrade your currently used Agent database" & vbCrLf & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                     Dim bRetConvert As Boolean
                     bRetConvert = ConvertAgentDBTo2010(gs_AgentDir, li_Version, True)
                     If bRetConvert = False Then
                        gs_AgentDir = ""
                     End If
                  Else
                     gs_AgentDir = ""
                  End If
               End If

               If gs_AgentDir <> "" And File.Exists(gs_AgentDir) = True Then
                  gp_WritetoReg("Software\BRINOMEX\AG2015", "AgentDatabase", gs_AgentDir)
                  gp_SetDBtoRegistry(gs_AgentDir, "")
                  txtAgentDb.Text = gs_AgentDir
                  TB.Tools("kNext").SharedProps.Enabled = True
               Else

                  If File.Exists(AppPath & "\Agent.mdb") = True Then
                     gs_AgentDir = AppPath & "\Agent.mdb"
                     If gs_AgentDir <> "" Then
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        ' An Agent.mdb that fails CheckAgentDB is moved aside and a new file is
                        ' created. The new name joins month, day, four-digit year, hour and minute
                        ' with no padding or separators; month 3, day 5, hour 9 and minute 7 give
                        ' "35", then the year, then "97".
                        If CheckAgentDB(gs_ConnectAgent, True, False) = False Then
                           Dim FC As New FileInfo(AppPath & "\Agent.mdb")
                           Dim ls_Renamefile As String
                           ls_Renamefile = String.Concat(New String(4) {CType(Now.Date.Month, String), CType(Now.Date.Day, String), CType(Now.Date.Year, String), CStr(Now.TimeOfDay.Hours), CStr(Now.TimeOfDay.Minutes)})
                           ls_Renamefile = AppPath & "\Agent" & ls_Renamefile & ".mdb"
                           ' ConAG is closed first so that the connection does not hold the file
                           ' open while it is moved.
                           If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
                           FC.MoveTo(ls_Renamefile)
                           FC = Nothing
                           ls_Renamefile = Nothing


                           gf_CreateNewFile()
                        End If
                        ' This connection string was built from gs_AgentDir before
                        ' gf_CreateNewFile ran.
                        If ConAG.State = ConnectionState.Closed Then
                           With ConAG
                              .ConnectionString = gs_ConnectAgent
                              .Open()
                           End With
                        End If
                     End If
                     gp_SetDBtoRegistry(gs_AgentDir, "")
                     TB.Tools("kNext").SharedProps.Enabled = False
                  Else
                     gs_AgentDir = ""
                  End If
               End If
            End If


            ' Yes creates a new database, and No loops over the file dialog. Declining to upgrade
            ' an older file clears the text box and the saved path, then shows the dialog again.
            ' Cancelling the dialog asks whether to try again, and answering No ends the whole
            ' application.
            If gs_AgentDir = "" Then
               Dim message1 As String
               message1 = "BillQuick Agent database not found. Click Yes to create a new " & vbCrLf & _
                        "database or Click No to locate an existing database." & vbCrLf
               If MessageBox.Show(message1, "Locate BillQuick Agent database?",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                  gf_CreateNewFile()
                  TB.Tools("kNext").SharedProps.Enabled = True
               Else
                  Do
                     gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                     If gs_AgentDir <> "" Then
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                        txtAgentDb.Text = gs_AgentDir
                        TB.Tools("kNext").SharedProps.Enabled = True
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        Dim ls_AgentVersion As Object = gf_CheckAgentVersion(gs_ConnectAgent)
                        ' An empty version only shows the incompatibility message. The loop still
                        ' exits with that path kept, and the CheckAgentDB call further down
                        ' decides whether it stays.
                        If ls_AgentVersion = "" Then
                           MessageBox.Show("Not a compatible BillQuick Agent database.", "Incompatibility..", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else

                           If ls_AgentVersion = "2006" Or ls_AgentVersion = "2009" Or ls_AgentVersion = "2010" Or ls_AgentVersion = "2011" Or ls_AgentVersion = "2012" Then
                              If MessageBox.Show("BillQuick Agent has detected that the selected database is of an older version." & vbCrLf & "Would you like to upgrade the selected Agent database?", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                 Dim bRetConvert As Boolean
                                 bRetConvert = ConvertAgentDBTo2010(gs_AgentDir, CType(ls_AgentVersion, Short), True)
                                 If bRetConvert = False Then
                                    gs_AgentDir = ""
                                 End If
                              Else
                                 txtAgentDb.Text = ""
                                 gp_SetDBtoRegistry("", "")
                                 Continue Do
                              End If

                           End If

                        End If

                        Exit Do
                     Else

                        If (MessageBox.Show("Agent Database is required to proceed." & vbCrLf & "Would you like to select the Agent database?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes) Then

                           End

                        End If
                        TB.Tools("kNext").SharedProps.Enabled = False
                     End If
                  Loop
               End If
               txtAgentDb.Text = gs_AgentDir
            Else
               txtAgentDb.Text = gs_AgentDir
               TB.Tools("kNext").SharedProps.Enabled = True
            End If

            ' Whichever branch produced the path, ConAG is reopened if it is closed and the path
            ' is saved with gp_SetDBtoRegistry.
            If gs_AgentDir <> "" Then
               gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
               If ConAG.State = ConnectionState.Closed Then
                  With ConAG
                     .ConnectionString = gs_ConnectAgent
                     .Open()
                  End With
               End If
               gp_SetDBtoRegistry(gs_AgentDir, "")
            End If
            If txtAgentDb.Text.Trim().Length = 0 Then
               MessageBox.Show("Please select the Agent Database", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

               gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
               ' A database that fails CheckAgentDB is cleared from the variable, the registry and
               ' the text box, and ConAG is closed, which leaves the wizard on this page.
               If CheckAgentDB(gs_ConnectAgent, True, True) = False Then
                  gs_AgentDir = ""
                  gp_SetDBtoRegistry(gs_AgentDir, "")
                  txtAgentDb.Text = gs_AgentDir
                  ConAG.Close()
               Else

                  Dim ls_ChkWebUsers As String
                  Dim cmd As OleDbCommand
                  Dim rdr As OleDbDataReader
                  ls_ChkWebUsers = "SELECT * FROM WebUsers WHERE Left(Misc1,4) = ?"
                  ' The prefix is the first four characters of gs_ProdCode, so gs_ProdCode needs
                  ' at least four characters, or Substring throws before the Try is reached. The
                  ' "?" placeholder is bound by position, so the parameter name is only a label.
                  Dim ls_ProdPrefix As String = TimeLockRegLicProc.gs_ProdCode.Substring(0, 4)
                  ' A read error is reported. The list keeps whatever was added before it, so an
                  ' early error then goes on as having no users.
                  Try
                     cmd = New OleDbCommand(ls_ChkWebUsers, cnGlobal)
                     cmd.Parameters.AddWithValue("@ProdCode", ls_ProdPrefix)
                     cmbAPUsers.Items.Clear()
                     rdr = cmd.ExecuteReader(CommandBehavior.Default)
                     While rdr.Read()
                        cmbAPUsers.Items.Add(rdr.Item("EmployeeID"))
                     End While
                     cmd = Nothing
                  Catch ex As System.Exception
                     MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                  Finally
                     If rdr IsNot Nothing Then rdr.Close()
                     rdr = Nothing
                  End Try

                  ' gb_UserAssigned records whether any matching web user exists. The code below
                  ' and the UsrLogin case use it to decide whether the login page is shown or
                  ' skipped.
                  If cmbAPUsers.Items.Count > 0 Then
                     gb_UserAssigned = True
                     cmbAPUsers.SelectedIndex = 0
                     Label30.Visible = False
                     cmbAPUsers.Enabled = True
                     txtPassID.Enabled = True
                  Else
                     gb_UserAssigned = False
                     Label30.Visible = True
                     cmbAPUsers.Enabled = False
                     txtPassID.Enabled = False
                  End If

                  Dim s As String
                  Dim sp As String

                  ' A non-empty saved user ID replaces the first-item selection. The saved
                  ' password is stored encrypted and shown after DoDecrypt. CHKPWD must be numeric
                  ' text such as "1", which CType turns into Checked.
                  s = gf_GetRegSetting("UserID", "")
                  If s <> "" Then cmbAPUsers.Text = s

                  s = ""
                  sp = gf_GetRegSetting("UserPWD", "")
                  s = DoDecrypt(sp)
                  txtPassID.Text = s
                  s = gf_GetRegSetting("CHKPWD", "")
                  If s <> "" Then ChkIDPAS.CheckState = CType(s, CheckState)
                  UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("UsrLogin")
                  ' With no web users the login page is skipped. The tab is already UsrLogin, so
                  ' the nested call runs the UsrLogin case, which moves on to TCRule.
                  If gb_UserAssigned = False Then
                     G.Visible = True
                     btnNext_Click()
                  Else
                     F.Visible = True
                  End If
               End If
            End If
         Case "UsrLogin"
            ' The auto-start box mirrors whether the Run key holds a value named after the product
            ' code; an empty string means there is no entry.
            Dim s As String = gf_GetfromReg1("Software\Microsoft\Windows\CurrentVersion\Run", My.Resources.ProductCode)
            If s = "" Then
               ChKLoadApp.CheckState = CheckState.Unchecked
            Else
               ChKLoadApp.CheckState = CheckState.Checked
            End If
            ' SkipWarning defaults to "1", so the box is checked unless a stored value other than
            ' 1 is found.
            If gf_GetRegSetting("AG2015", "GENERAL", "SkipWarning", "1") = 1 Then
               ChKWarning.CheckState = CheckState.Checked
            Else
               ChKWarning.CheckState = CheckState.Unchecked
            End If
            fp_showdata()
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("TCRule")
            If gb_UserAssigned = True Then
               G.Visible = True

            End If

         Case "TCRule"
            ' A pending password is written once and then cleared, so a later pass through this
            ' page does not write it again.
            If gs_BQPwdToSave <> "" Then
               gp_WritetoReg("PWD", gs_BQPwdToSave)
               gs_BQPwdToSave = ""
            End If
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("WorkingDays")
            H.Visible = True
         Case "WorkingDays"
            ' NotifyMinutes defaults to "60" when nothing is saved. At least one weekday must be
            ' checked; otherwise focus goes to Sunday and the page stays.
            txtNotifyMinutes.Text = gf_GetRegSetting("NotifyMinutes", "60")
            If chkDaySun.CheckState = CheckState.Unchecked And _
                chkDayMon.CheckState = CheckState.Unchecked And _
                chkDayTue.CheckState = CheckState.Unchecked And _
                chkDayWed.CheckState = CheckState.Unchecked And _
                chkDayThur.CheckState = CheckState.Unchecked And _
                chkDayFri.CheckState = CheckState.Unchecked And _
                chkDaySat.CheckState = CheckState.Unchecked Then
               MessageBox.Show("Please select days.", "Check Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
               chkDaySun.Focus()
               Exit Sub
            End If
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Notify")
            I.Visible = True
         Case "Notify"
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Settings")
            J.Visible = True
         Case "Settings"
            ' Only a stored 0 turns automatic updates off, because a missing value reads as the
            ' "1" default. An empty update folder defaults to the application folder.
            If gf_GetRegSetting("AG2015", "GENERAL", "Auto_Update", "1") = 0 Then
               OptupdateYes.Checked = False
            Else
               OptupdateYes.Checked = True
            End If
            If gf_GetRegSetting("AG2015", "GENERAL", "chkAutoUpdateLoc", "1") = 0 Then
               chkAutoUpdateLoc.CheckState = CheckState.Unchecked
            Else
               chkAutoUpdateLoc.CheckState = CheckState.Checked
            End If
            txtAutoUpdatefolder.Text = gf_GetRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", "")
            If txtAutoUpdatefolder.Text = "" Then
               txtAutoUpdatefolder.Text = AppPath
            End If
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AutoUpdates")
            K.Visible = True
         Case "AutoUpdates"
            ' On the last page kNext is disabled and kFinish is enabled, so further progress goes
            ' through the finish tool.
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Finish")
            TB.Tools("kNext").SharedProps.Enabled = False
            TB.Tools("kFinish").SharedProps.Enabled = True
            L.Visible = True
         Case "Finish"
            L.Visible = True
            ' The provider chosen on the DBType page becomes the global provider only at this
            ' point.
            gs_DataProvider = ls_DataProvider
      End Select

   End Sub


End Class
