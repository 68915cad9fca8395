' The Agent program's start path, run through its own code: a new Agent database (gf_CreateNewFile),
' the Agent database checks (gf_CheckAgentVersion, CheckAgentDB, IsAgentDBOLD), the upgrade of an
' older Agent database (ConvertAgentDBTo2010), the billing database checks (gf_CheckValidDB, the
' version check gf_checkversion4) against the billing database stand-in, the switch to a SQL Server
' catalog (frmOpenDataBase), the start-up wizard, and the time lock's refusal of a stored licence.
Imports System.Diagnostics
Imports System.IO
Imports Xunit
Imports Agent2015

' The Agent program's globals (connections, paths) and the registry are shared, so these tests run
' one at a time with any other test class of the same collection.
<Collection("Agent2015 globals")>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "starttests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If GenDeclerations.ConAG.State <> ConnectionState.Closed Then GenDeclerations.ConAG.Close()
        If GenDeclerations.cnGlobal.State <> ConnectionState.Closed Then GenDeclerations.cnGlobal.Close()
        Directory.Delete(_folder, True)
    End Sub



    ''' <summary>A new Agent database made by the program (in the program's path form, folder\Agent.mdb).</summary>
    Private Function MakeAgentDB() As String
        Dim ls_Agent As String = _folder & "\Agent.mdb"
        GenDeclerations.gs_AgentDir = ls_Agent
        Assert.True(GenDeclerations.gf_CreateNewFile())
        Return ls_Agent
    End Function

    Private Shared Function AgentConnect(ByVal pPath As String) As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & pPath & ";Jet OLEDB:Database Password=admin"
    End Function

    ' Creating a new Agent database: all its tables in their current form, so it is of version 2015,
    ' passes the start's check and is not old; its path is in the settings.
    <Fact>
    Public Sub NewAgentDatabaseIsCurrent()
        Dim ls_Agent As String = MakeAgentDB()
        Assert.True(File.Exists(ls_Agent.Replace("\", "/")))
        Assert.Equal("2015", mdlMain.gf_CheckAgentVersion(AgentConnect(ls_Agent)))
        Assert.True(mdlMain.CheckAgentDB(AgentConnect(ls_Agent), False, False))
        Assert.False(GenDeclerations.IsAgentDBOLD())
        Assert.Equal(ls_Agent, AgentAlertDll2015.regDeclarations.gf_GetRegSetting("AgentDatabase", ""))
        For Each ls_Table As String In New String() {"Agent", "AGSTable", "Report", "ReportGroup", "AutoRunSettings", "EmailTracking", "ExpenseMonitor"}
            Assert.Equal(0, CInt(GenDeclerations.gf_ExecuteQueryScalar("SELECT COUNT(*) FROM " & ls_Table, GenDeclerations.ConAG)))
        Next
    End Sub

    ' The version ladder: each table an older version lacks makes the database that version, and
    ' the start's check refuses one without EmailTracking; a billing database is no Agent database.
    <Fact>
    Public Sub AgentVersionFollowsTheTables()
        Dim ls_Agent As String = MakeAgentDB()
        GenDeclerations.gf_ExecuteQuery("DROP TABLE ExpenseMonitor", GenDeclerations.ConAG)
        Assert.Equal("2010", mdlMain.gf_CheckAgentVersion(AgentConnect(ls_Agent)))
        Assert.True(GenDeclerations.IsAgentDBOLD())
        Assert.True(mdlMain.CheckAgentDB(AgentConnect(ls_Agent), False, False))

        GenDeclerations.gf_ExecuteQuery("DROP TABLE EmailTracking", GenDeclerations.ConAG)
        Assert.Equal("2009", mdlMain.gf_CheckAgentVersion(AgentConnect(ls_Agent)))
        Assert.False(mdlMain.CheckAgentDB(AgentConnect(ls_Agent), False, False))

        Assert.Equal("", mdlMain.gf_CheckAgentVersion(AgentConnect(MakeBillingDB(_folder))))
    End Sub

    ' Upgrading an older (2010) Agent database: the program copies it to Agent2015.mdb and adds
    ' what is missing, so the copy is current and becomes the Agent database; the old file stays.
    ' The start hands the upgrade the global Agent database path; an old AlertDB.mdb beside it
    ' without AlertDetails brings no alerts and leaves that path naming the copy.
    <Fact>
    Public Sub OlderAgentDatabaseIsUpgraded()
        Dim ls_Agent As String = MakeAgentDB()
        GenDeclerations.gf_ExecuteQuery("DROP TABLE ExpenseMonitor", GenDeclerations.ConAG)
        If GenDeclerations.ConAG.State <> ConnectionState.Closed Then GenDeclerations.ConAG.Close()
        File.WriteAllBytes(Path.Combine(_folder, "AlertDB.mdb"), New Byte() {})

        Using New DialogCloser()
            Assert.True(mdlMain.ConvertAgentDBTo2010(GenDeclerations.gs_AgentDir, 2010))
        End Using
        Dim ls_Path As String = GenDeclerations.gs_AgentDir
        Assert.Equal(_folder & "\Agent2015.mdb", ls_Path)
        Assert.Equal("2015", mdlMain.gf_CheckAgentVersion(AgentConnect(ls_Path)))
        Assert.Equal("2010", mdlMain.gf_CheckAgentVersion(AgentConnect(ls_Agent)))
    End Sub

    ' The billing database checks: the stand-in (version 16.00) is taken; an Agent database or a
    ' billing database of another version is refused.
    <Fact>
    Public Sub BillingDatabaseMustBeOfVersion16()
        Dim ls_Bill As String = MakeBillingDB(_folder)
        GenDeclerations.gs_DataProvider = "JET"
        Assert.True(mdlMain.gf_CheckValidDB(ls_Bill))
        Assert.Equal("16.00", Repdeclarations.gs_versionNum)

        Assert.False(mdlMain.gf_CheckValidDB(MakeAgentDB(), True))

        Using lcn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & ls_Bill)
            lcn.Open()
            Using lCmd As New Mono.Data.Sqlite.SqliteCommand("UPDATE Miscellaneous SET VersionNum = @v", lcn)
                lCmd.Parameters.AddWithValue("@v", "15.00")
                lCmd.ExecuteNonQuery()
            End Using
        End Using
        Dim ls_Connect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Bill & ";Jet OLEDB:Database Password="
        Assert.Equal(0S, mdlMain.gf_checkversion4(ls_Bill, ls_Connect, True, ""))
    End Sub

    ' Switching the billing database to a SQL Server catalog in frmOpenDataBase (its OK tool): the
    ' billing catalog is taken and stored; a catalog that is no billing database is refused and
    ' leaves the logged-in user as it was.
    <Fact>
    Public Sub BillingDatabaseIsSwitchedToASqlCatalog()
        MakeBillingDB(_folder)
        File.Copy(MakeAgentDB().Replace("\", "/"), Path.Combine(_folder, "sql", "Other.db"))
        Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Path.Combine(_folder, "sql"))
        GenDeclerations.gs_DataProvider = "JET"
        GenDeclerations.gi_ReturnStatus = False

        Dim lForm As frmOpenDataBase = frmOpenDataBase.DefInstance
        lForm.txtServerName.Text = "localhost"
        lForm.chkUseWinAuth.Checked = True
        lForm.cmbDatabase.Text = "Sample"
        ClickTool(lForm, "kOK")
        Assert.True(GenDeclerations.gi_ReturnStatus)
        Assert.Equal("SQL", GenDeclerations.gs_DataProvider)
        Assert.Equal("Sample", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("Database", ""))
        Assert.Equal("1", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("CHKSQLSERVER", ""))

        GenDeclerations.gi_ReturnStatus = False
        GenDeclerations.gs_UserID = "EMP01"
        lForm = frmOpenDataBase.DefInstance
        lForm.cmbDatabase.Text = "Other"
        Using New DialogCloser()
            ClickTool(lForm, "kOK")
        End Using
        Assert.False(GenDeclerations.gi_ReturnStatus)
        Assert.Equal("Sample", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("Database", ""))
        Assert.Equal("EMP01", GenDeclerations.gs_UserID)
        lForm.Dispose()
    End Sub

    ''' <summary>A click of a toolbar tool of frmOpenDataBase, as its toolbar hands it to the form.</summary>
    Private Shared Sub ClickTool(ByVal pForm As frmOpenDataBase, ByVal pKey As String)
        Dim lHandler As Reflection.MethodInfo = GetType(frmOpenDataBase).GetMethod("TB_ToolClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        lHandler.Invoke(pForm, New Object() {pForm.TB, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(pForm.TB.Tools(pKey))})
    End Sub

    ' The start-up wizard run to Finish as a user would: Access, the billing database, the new
    ' Agent database, a user with daily reminders and Saturday hours. Finish stores the settings
    ' and adds the user's Agent row. Next on the company step runs the licence check, so the test
    ' goes from there to the Agent database step itself.
    <Fact>
    Public Sub StartupWizardFinishStoresSettingsAndUser()
        Dim ls_Bill As String = MakeBillingDB(_folder)
        MakeAgentDB()
        Dim lForm As New FrmStartUp
        Using New DialogCloser()
            lForm.Show()
            ClickWizard(lForm, "kNext")
            lForm.optOpenAccess.Checked = True
            ClickWizard(lForm, "kNext")
            lForm.txtBQFile.Text = ls_Bill
            ClickWizard(lForm, "kNext")
            Assert.Equal("CoName", lForm.UltraTabControl1.SelectedTab.Key)
            lForm.UltraTabControl1.SelectedTab = lForm.UltraTabControl1.Tabs("AgentDF")
            ClickWizard(lForm, "kNext")
            lForm.cmbAPUsers.Text = "EMP02"
            ClickWizard(lForm, "kNext")
            lForm.chkDaily.Checked = True
            lForm.txtDailyGrace.Text = "2"
            ClickWizard(lForm, "kNext")
            lForm.chkDaySat.Checked = True
            lForm.txtSatHrs.Text = "4"
            For li_Step As Integer = 1 To 4
                ClickWizard(lForm, "kNext")
            Next
            Assert.Equal("Finish", lForm.UltraTabControl1.SelectedTab.Key)
            ClickWizard(lForm, "kFinish")
        End Using
        Assert.Equal(ls_Bill, AgentAlertDll2015.regDeclarations.gf_GetRegSetting("Database", ""))
        Assert.Equal("JET", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("DataProvider", ""))
        Assert.Equal("1", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("Load_Wizard", "0"))
        Assert.Equal("EMP02", AgentAlertDll2015.regDeclarations.gf_GetRegSetting("UserID", ""))
        Dim lRows As DataTable = mdlMain.gf_GetDataTable("SELECT EmployeeID, frequency, DailyGrace, WeeklyGrace, wdSaturday, HrsOnSat, HrsOnMon FROM Agent", GenDeclerations.ConAG)
        Assert.Equal(1, lRows.Rows.Count)
        Assert.Equal("EMP02|3|2|24|1|4|8", String.Join("|", lRows.Rows(0).ItemArray))
    End Sub

    ''' <summary>A click of a toolbar tool of the start-up wizard, as its toolbar hands it to the form.</summary>
    Private Shared Sub ClickWizard(ByVal pForm As FrmStartUp, ByVal pKey As String)
        Dim lHandler As Reflection.MethodInfo = GetType(FrmStartUp).GetMethod("TB_ToolClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        lHandler.Invoke(pForm, New Object() {pForm.TB, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(pForm.TB.Tools(pKey))})
    End Sub

    ' The wizard's automatic updates step: the user opens the update folder picker (cmdAutoUpdate)
    ' and cancels it, so the update folder stored before stays.
    <Fact>
    Public Sub StartupWizardKeepsTheUpdateFolderOnCancel()
        AgentAlertDll2015.regDeclarations.gf_SaveRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", _folder)
        Dim lForm As New FrmStartUp
        Using New DialogCloser()
            lForm.Show()
            lForm.UltraTabControl1.SelectedTab = lForm.UltraTabControl1.Tabs("AutoUpdates")
            lForm.cmdAutoUpdate.PerformClick()
        End Using
        Assert.Equal(_folder, AgentAlertDll2015.regDeclarations.gf_GetRegSetting("AG2015", "GENERAL", "UPDATE_FOLDER", ""))
        lForm.Dispose()
    End Sub

    ' "Agent database not found" > Yes at the start, right after the wizard stored the billing
    ' database: the start's branch (gf_CreateNewFile, then gp_SaveData), before the start has built
    ' the billing connection, gives the new database the default Agent row of the first employee of
    ' the product, with no error box.
    <Fact>
    Public Sub NewAgentDatabaseAtTheStartGetsItsAgentRow()
        Dim ls_Bill As String = MakeBillingDB(_folder)
        For Each ls_Pair As String() In New String()() {New String() {"Database", ls_Bill}, New String() {"DataProvider", "JET"}, New String() {"CHKSQLSERVER", "0"}}
            AgentAlertDll2015.regDeclarations.gp_WritetoReg(ls_Pair(0), ls_Pair(1))
        Next
        GenDeclerations.gs_ConnectString = ""
        TimeLockRegLicProc.gs_ProdCode = Nothing
        AgentAlertDll2015.clsBQAlert.pConnectString = ""
        Using lCloser As New DialogCloser()
            MakeAgentDB()
            mdlMain.gp_SaveData()
            Assert.Empty(lCloser.Texts)
        End Using
        Dim lRows As DataTable = mdlMain.gf_GetDataTable("SELECT EmployeeID, Frequency, WeeklyGrace, wdMonday, HrsOnFri, wdSaturday FROM Agent", GenDeclerations.ConAG)
        Assert.Equal("EMP01|2|24|1|8|0", String.Join("|", lRows.Rows(0).ItemArray))
    End Sub

    ' File > Registration with a licence key stored in the billing database: the licence check asks
    ' the time lock, which refuses, so the program says the product must be licensed first (no
    ' exception box).
    <Fact>
    Public Sub RegistrationWithAStoredLicenceIsRefused()
        Dim ls_Bill As String = MakeBillingDB(_folder)
        Using lcn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & ls_Bill)
            lcn.Open()
            Using lCmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO BQLicense (ProductCode, LicKey) VALUES (@p, @k)", lcn)
                lCmd.Parameters.AddWithValue("@p", "AG2015E")
                lCmd.Parameters.AddWithValue("@k", "KEY-1234")
                lCmd.ExecuteNonQuery()
            End Using
        End Using
        GenDeclerations.gp_cnGlobal(True, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Bill & ";Jet OLEDB:Database Password=")
        GenDeclerations.gp_GetCompanyInfo(GenDeclerations.cnGlobal)
        Dim lForm As New frmAgent
        Using lCloser As New DialogCloser()
            Dim lHandler As Reflection.MethodInfo = GetType(frmAgent).GetMethod("TB_ToolClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            lHandler.Invoke(lForm, New Object() {lForm.TB, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(lForm.TB.Tools("mnuRegistration"))})
            Assert.Contains("Licensing cannot be validated! To Register product needs to be licensed first.", lCloser.Texts)
        End Using
        lForm.Dispose()
    End Sub

End Class
