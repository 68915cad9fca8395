' The code's own statements, sent through the OleDb replacement as the code sends them.
Imports System.Data.OleDb
Imports System.IO
Imports Xunit

Public Class OleDbTests
    Implements IDisposable

    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "oledbtests-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _cn As OleDbConnection

    Public Sub New()
        Directory.CreateDirectory(_folder)
        File.WriteAllBytes(Path.Combine(_folder, "Agent.mdb"), New Byte() {})
        _cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(_folder, "Agent.mdb") & ";Jet OLEDB:Database Password=")
        _cn.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _cn.Close()
        Directory.Delete(_folder, True)
    End Sub

    Private Sub Run(ByVal sql As String)
        Dim cmd As New OleDbCommand(sql, _cn)
        cmd.ExecuteNonQuery()
    End Sub

    ' clsAgentService.4.vb: count, insert or update EmailTracking by #date# and EmployeeID.
    <Fact>
    Public Sub EmailTrackingFindsTheRowByUsDate()
        Run("CREATE TABLE EmailTracking (EmployeeID TEXT(15), TrackingDate DATETIME, EmailType SMALLINT, CountofEmailsSent LONG, isActive YESNO)")
        Dim ls_Usdate As String = "05/04/2015"
        Dim li_emailType As Integer = 2
        Dim myCmd As New OleDbCommand("", _cn)
        For Each id As String In New String() {"E1", "e1"}
            Dim ls_Sql As String = "SELECT COUNT(*) FROM EmailTracking WHERE EmployeeID=? AND "
            ls_Sql = ls_Sql & "TrackingDate=#" & ls_Usdate & "# AND EmailType=" & li_emailType
            myCmd.CommandText = ls_Sql
            myCmd.Parameters.Clear()
            myCmd.Parameters.AddWithValue("@EmployeeID", id)
            If myCmd.ExecuteScalar = 0 Then
                myCmd.CommandText = "INSERT INTO EmailTracking(EmployeeID, TrackingDate, EmailType, CountofEmailsSent) VALUES(?, #" & ls_Usdate & "#, " & li_emailType & ", 1);"
            Else
                myCmd.CommandText = "Update EmailTracking SET CountofEmailsSent = CountofEmailsSent + 1 WHERE EmployeeID=? AND TrackingDate=#" & ls_Usdate & "# AND EmailType=" & li_emailType
            End If
            myCmd.ExecuteNonQuery()
        Next
        Dim rd As OleDbDataReader = New OleDbCommand("SELECT * FROM EmailTracking", _cn).ExecuteReader()
        Assert.True(rd.Read())
        Assert.Equal(New DateTime(2015, 5, 4), rd("TrackingDate"))
        Assert.Equal(2, rd("countofemailssent"))
        Assert.False(rd.Read())
        rd.Close()
        Assert.Null(New OleDbCommand("SELECT EmployeeID FROM EmailTracking WHERE EmailType=9", _cn).ExecuteScalar())
    End Sub

    ' Repdeclarations.9.vb, Jet branch: IIF over a yes/no column, stored -1/0, read as Boolean.
    <Fact>
    Public Sub ActivityBillableCaptionsComeFromIIf()
        Run("CREATE TABLE Activity (ActivityID TEXT(15), ActivityBillable YESNO, IsInActive YESNO)")
        Dim ins As New OleDbCommand("INSERT INTO Activity VALUES (?, ?, False)", _cn)
        ins.Parameters.AddWithValue("@a", "A1")
        ins.Parameters.AddWithValue("@b", True)
        ins.ExecuteNonQuery()
        Run("INSERT INTO Activity VALUES ('A2', 0, False)")
        Dim pComboOrder As Integer = 1
        Dim ls_SQL As String = "SELECT DISTINCT IIF(ActivityBillable=-1,'Yes (Billable Activities Only)','No (Non-Billable Activities Only)') AS [Activity Is Billable],ActivityBillable"
        ls_SQL = ls_SQL & ",0 As Sel, " & pComboOrder & " as ComboOrder, " & CStr(-1) & " as CustomValues, " & CStr(-1) & " as IsNumericValue "
        ls_SQL = ls_SQL & "FROM Activity WHERE isInActive=0 ORDER BY ActivityBillable;"
        Dim dt As New DataTable
        Dim da As New OleDbDataAdapter(ls_SQL, _cn)
        da.Fill(dt)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal("Yes (Billable Activities Only)", dt.Rows(0)("Activity Is Billable"))
        Assert.Equal(True, dt.Rows(0)("ActivityBillable"))
        Assert.Equal(-1, dt.Rows(0)("CustomValues"))
    End Sub

    ' mdlMain.vb CheckAgentDB / gf_CheckAgentVersion: text(200) reads MaxLength 200 until
    ' ConvertAgentDBTo2010 turns ParamValue into a memo; the rows stay.
    <Fact>
    Public Sub AlterColumnToMemoKeepsRowsAndWidensTheProbe()
        Run("CREATE TABLE AGSTable (ParamName TEXT(200), ParamValue TEXT(200))")
        Run("INSERT INTO AGSTable VALUES ('7_1', 'Employee')")
        Assert.Equal(200, ProbeWidth())
        Run("ALTER TABLE AGSTable ALTER COLUMN ParamValue MEMO")
        Assert.True(ProbeWidth() > 200)
        Assert.Equal("Employee", New OleDbCommand("SELECT ParamValue FROM AGSTable WHERE INSTR(ParamName,'7_') > 0", _cn).ExecuteScalar())
    End Sub

    Private Function ProbeWidth() As Integer
        Dim dt As New DataTable
        Dim CmdRdr As New OleDbCommand("SELECT * FROM AGSTABLE WHERE 1=2", _cn)
        dt.Load(CmdRdr.ExecuteReader())
        Return dt.Columns(1).MaxLength
    End Function

    ' mdlMain.vb: the upgrade steps are chosen by Jet's wording of a missing table or column.
    <Fact>
    Public Sub MissingTableAndColumnCarryJetsWording()
        Run("CREATE TABLE Report (QueryID COUNTER PRIMARY KEY, QueryName TEXT(50))")
        Dim ex As OleDbException = Assert.Throws(Of OleDbException)(Function() New OleDbCommand("SELECT Count(*) FROM ExpenseMonitor", _cn).ExecuteScalar())
        Assert.Contains("cannot find the input table or query 'ExpenseMonitor'", ex.Message)
        Assert.Equal(-2147217865, ex.ErrorCode)
        ex = Assert.Throws(Of OleDbException)(Function() New OleDbCommand("SELECT COUNT(Q7FieldWanted) FROM Report", _cn).ExecuteScalar())
        Assert.Contains("No value given for one or more required parameters", ex.Message)
        Run("INSERT INTO Report (QueryName) VALUES ('q')")
        Run("ALTER TABLE Report ADD Q7On BIT DEFAULT -1")
        Run("ALTER TABLE Report ADD Q7And BIT NOT NULL")
        Run("ALTER TABLE Report ADD Q7FieldWanted VARCHAR(50) NULL")
        Dim rd As OleDbDataReader = New OleDbCommand("SELECT * FROM Report WHERE Report.Q7On=True", _cn).ExecuteReader()
        Assert.True(rd.Read())
        Assert.Equal(False, rd("Q7And"))
        rd.Close()
    End Sub

    ' FrmStartUp.4.vb: a parameterised select, a command builder and Update on a closed connection;
    ' mdlMain.vb gf_ImportAlertData: explicit values for an autoincrement key.
    <Fact>
    Public Sub CommandBuilderUpdatesAndInsertsRows()
        Run("CREATE TABLE Agent (EmployeeID TEXT(15) NOT NULL PRIMARY KEY, DailyGrace DOUBLE, frequency SMALLINT, wdSunday SMALLINT)")
        Run("INSERT INTO Agent VALUES ('JD', 0, 2, 0)")
        Run("CREATE TABLE AlertDetails (AlertDetailsID COUNTER, AlertName VARCHAR(50), LastModified DATETIME, CONSTRAINT pk PRIMARY KEY (AlertDetailsID))")
        _cn.Close()

        Dim odaAPUser As New OleDbDataAdapter("SELECT * FROM Agent WHERE EmployeeID = ?", _cn)
        odaAPUser.SelectCommand.Parameters.AddWithValue("@EmployeeID", "jd")
        Dim doAPUserCommand As New OleDbCommandBuilder(odaAPUser)
        Dim dsAPUser As New DataSet
        odaAPUser.Fill(dsAPUser, "APUser")
        Dim SelectedRow As DataRow() = dsAPUser.Tables("APUser").Select("EmployeeID='JD'")
        SelectedRow(0).Item("DailyGrace") = Double.Parse("1.5")
        SelectedRow(0).Item("frequency") = 3
        odaAPUser.Update(dsAPUser, "APUser")

        Dim olead As New OleDbDataAdapter("SELECT * FROM AlertDetails", _cn)
        Dim ds As New DataSet
        olead.Fill(ds, "AlertDetails")
        Dim objUpdatecmdBR As New OleDbCommandBuilder(olead)
        Dim drw As DataRow = ds.Tables("AlertDetails").NewRow()
        drw("AlertDetailsID") = 7
        drw("AlertName") = "Hours"
        drw("LastModified") = New DateTime(2015, 5, 4, 13, 30, 0)
        ds.Tables("AlertDetails").Rows.Add(drw)
        olead.Update(ds, "AlertDetails")

        Assert.Equal(ConnectionState.Closed, _cn.State)
        _cn.Open()
        Assert.Equal(1.5, New OleDbCommand("SELECT DailyGrace FROM Agent WHERE frequency=3", _cn).ExecuteScalar())
        Assert.Equal(New DateTime(2015, 5, 4, 13, 30, 0), New OleDbCommand("SELECT LastModified FROM AlertDetails WHERE AlertDetailsID=7", _cn).ExecuteScalar())
    End Sub

    ' FrmStartUp.5.vb lists the SQL Server catalogs that hold BQSTable; Repdeclarations.9.vb's SQL
    ' branch then selects with CASE.
    <Fact>
    Public Sub SqlServerCatalogsAreListedAndAnswerCaseSelects()
        Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", _folder)
        File.WriteAllBytes(Path.Combine(_folder, "Billing.db"), New Byte() {})
        File.WriteAllBytes(Path.Combine(_folder, "Other.db"), New Byte() {})
        Dim cnm As New OleDbConnection("Provider=SQLOLEDB;Data Source=SERVER;Initial Catalog=Billing;Integrated Security = SSPI;")
        cnm.Open()
        Dim cmd As New OleDbCommand("CREATE TABLE BQSTable (ParamName VARCHAR(50), ParamValue VARCHAR(50))", cnm)
        cmd.ExecuteNonQuery()
        cmd.CommandText = "CREATE TABLE Activity (ActivityID VARCHAR(15), ActivityBillable BIT, IsInActive BIT)"
        cmd.ExecuteNonQuery()
        cmd.CommandText = "INSERT INTO Activity VALUES ('A1', -1, 0)"
        cmd.ExecuteNonQuery()
        cnm.Close()

        cnm = New OleDbConnection("Provider=SQLOLEDB;Data Source=SERVER;Initial Catalog=;Integrated Security = SSPI;")
        cnm.Open()
        Assert.False(cnm.ServerVersion < "08")
        Dim dt_Databases As DataTable = cnm.GetOleDbSchemaTable(OleDbSchemaGuid.Catalogs, Nothing)
        Dim listed As New List(Of String)
        For Each row As DataRow In dt_Databases.Rows
            Dim ls_CatalogName As String = UCase(row.Item("CATALOG_NAME").ToString)
            If cnm.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {ls_CatalogName, Nothing, "BQSTable", Nothing}).Rows.Count > 0 Then listed.Add(row.Item("CATALOG_NAME").ToString)
        Next
        cnm.Close()
        Assert.Equal(New String() {"Billing"}, listed.ToArray())

        cnm = New OleDbConnection("Provider=SQLOLEDB;Data Source=SERVER;Initial Catalog=Billing;Integrated Security = SSPI;")
        Dim ls_SQL As String = "SELECT DISTINCT CASE ActivityBillable WHEN -1 THEN 'Yes (Billable Activities Only)' ELSE 'No (Non-Billable Activities Only)' END AS [Activity Is Billable],ActivityBillable"
        ls_SQL = ls_SQL & ",0 As Sel, " & 1 & " as ComboOrder, " & CStr(-1) & " as CustomValues, " & CStr(-1) & " as IsNumericValue "
        ls_SQL = ls_SQL & "FROM Activity WHERE isInActive=0 ORDER BY ActivityBillable;"
        Dim dt As New DataTable
        Dim da As New OleDbDataAdapter(ls_SQL, cnm)
        da.Fill(dt)
        Assert.Equal("Yes (Billable Activities Only)", dt.Rows(0)("Activity Is Billable"))
    End Sub

End Class
