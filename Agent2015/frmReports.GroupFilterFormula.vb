' Builds the Crystal Reports selection-formula pieces and filter data for the two group filters,
' slots 7 and 8, and also connects reports to their database, checks whether a report uses
' parameters, and prepares a report source on a background thread. ff_CheckFilterStringParam_GROUP
' turns a filter slot's combo settings into a clause that tests the report field against the
' parameter {?PARAM7} or {?PARAM8}. fp_MakeGroupDiscreteDataTable queries the group detail tables
' for the member IDs of the chosen groups and stores them in the shared ds_Filters DataSet. It
' reads the user's ticked items from _SelectItem5/_SelectItem6 and writes results to
' _SelectItem10/_SelectItem11. fp_CheckParametrizedReport stores its answer in the form-level
' fParametrizedReport flag.
#Region " Imports "


Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinGrid
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.SqlClient
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Globalization.CultureInfo
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.ReportAppServer.ObjectModel
Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.ClientDoc
Imports CrystalDecisions.ReportAppServer.ConvertDef2ToReportDef
Imports CrystalDecisions.ReportAppServer.ConvertReportDefDef2ToLib
Imports System.ComponentModel

#End Region

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region "Dll Calls"



#End Region

#Region "Constants"

#Region "ENTERPRISE INFO"
#End Region

#End Region

#Region "Private Declarations"

#End Region

#Region "Public Declarations"

#End Region

#Region "Form Initialization Routines"

    ''' <summary>
    ''' Returns one formula fragment for group filter 7 or 8, or an empty string when the slot is
    ''' unused, incomplete or fails validation. firstfilled = -1 means an earlier filter already
    ''' produced text, so this fragment gets a leading AND/OR. Any exception is swallowed by the
    ''' Catch, so the caller then sees the empty string set at the start.
    ''' </summary>
    Private Function ff_CheckFilterStringParam_GROUP(ByRef FilterNum As Short, ByRef firstfilled As Short, ByRef ReportFile As String, ByRef pFilterType As String) As String

        Dim ReportField As String
        Dim FieldFound As Short
        Dim NumericField As Short
        Dim IntegerField As Short
        Try
            Dim fieldFilled As Short = 0
            Dim strFrom As String
            Dim strTo As String
            Dim tmpString As String
            Dim tmpField As String
            Dim filterExp As String
            ' The default result is empty, so every GoTo FillStringComplete exit returns "" rather
            ' than Nothing.
            ff_CheckFilterStringParam_GROUP = ""
            Select Case FilterNum
                Case 7
                    ' Appending "" turns a Nothing from Trim into an empty string, so the
                    ' emptiness tests below work.
                    tmpString = Trim(cmbField7.Text) & ""

                    ' A Checked value of True converts to -1 in a Short and False converts to 0.
                    ' These are the two values matched later to choose AND or OR.
                    fieldFilled = opt7a.Checked
                    ' In discrete mode the slot counts only if a field is chosen and the items box
                    ' no longer shows its placeholder text. In range mode the field and both range
                    ' ends must be filled.
                    If pFilterType <> "Range" Then
                        If tmpString = "" Or txtDiscrete5.Text.Trim = "Select Items" Then GoTo FillStringComplete
                    Else
                        strFrom = cmbFrom7.Text
                        strTo = cmbTo7.Text
                        If tmpString = "" Or strFrom = "" Or strTo = "" Then GoTo FillStringComplete
                    End If
                Case 8
                    tmpString = Trim(cmbField8.Text) & ""

                    fieldFilled = opt8a.Checked
                    If pFilterType <> "Range" Then
                        If tmpString = "" Or txtDiscrete6.Text.Trim = "Select Items" Then GoTo FillStringComplete
                    Else
                        strFrom = cmbFrom8.Text
                        strTo = cmbTo8.Text
                        If tmpString = "" Or strFrom = "" Or strTo = "" Then GoTo FillStringComplete
                    End If
                ' Only slots 7 and 8 are group filters here; any other number yields an empty
                ' fragment.
                Case Else
                    GoTo FillStringComplete
            End Select

            filterExp = ""
            Select Case FilterNum
                Case 7
                    ' The combo's Value, not its display Text, is the key passed to
                    ' gf_GetReportFieldName to look up the report field and its types.
                    tmpField = cmbField7.Value
                Case 8
                    tmpField = cmbField8.Value
            End Select

            Dim CrystalFieldName As String
            Dim ReportFieldType As String = ""
            Dim ProgramFieldType As String = ""
            Dim filterValue As String = ""
            ReportField = gf_GetReportFieldName(tmpField, ProgramFieldType, ReportFieldType, filterValue)
            ' The parameter name is built from the slot number, e.g. FilterNum 7 gives {?PARAM7}.
            ' The report must define a parameter with that exact name.
            CrystalFieldName = "{?PARAM" & FilterNum.ToString & "}"
            If ProgramFieldType = "Boolean" Then
                NumericField = -1
            End If
            If ProgramFieldType = "Integer" Then
                IntegerField = -1
            End If

            ' Worked example: if ReportField is R and FilterNum is 8, the clause is "(R IN
            ' {?PARAM8})". The parameter's values, not literal values, decide which records match.
            filterExp = "(" & ReportField & " IN " & CrystalFieldName & ")"

            '-- Check to see if the report field is valid
            FieldFound = -1 And ff_CheckFilterCrystalNET(ReportFile, ReportField, tmpString)

            '-- Make sure the field is valid
            If FieldFound = -1 Then
                ' Below, FieldFound is -1 And the check result, which keeps the check's own value,
                ' so a True (-1) result alone passes. When a filter is already filled, a ticked
                ' option adds " AND ", e.g. " AND (R IN {?PARAM7})", and an unticked one adds " OR
                ' ". The first filled filter gets no connector.
                If firstfilled = -1 And filterExp <> "" Then
                    Select Case fieldFilled
                        Case -1
                            filterExp = " AND " & filterExp
                        Case 0
                            filterExp = " OR " & filterExp
                    End Select
                End If
            Else
                ' A field the report does not contain gives an empty fragment, so the slot drops
                ' out of the formula instead of breaking it.
                filterExp = ""
            End If
            ff_CheckFilterStringParam_GROUP = filterExp
        Catch
        End Try
FillStringComplete:
    End Function
    ''' <summary>
    ''' Rebuilds the table of member IDs for group filter 7 or 8 in ds_Filters. In range mode it
    ''' takes every row whose group ID lies between From and To. In discrete mode it takes every
    ''' group ticked in the selection table. Each branch picks the detail table and ID columns by
    ''' matching the field caption to a custom label followed by " Group".
    ''' </summary>
    Private Sub fp_MakeGroupDiscreteDataTable(ByRef pFilterType As String, ByRef pFilterNum As String)
        'sets up connect and sql for different report types
        Dim tmpFieldName As String
        Dim strFrom As String
        Dim strTo As String
        Dim FromText As String
        Dim SelectTable As String
        Dim ComboName As String
        Dim TableName As String
        Dim tmpString As String
        Dim SelectSQL As String
        Dim TempRS As DataTable
        ' Slot 7 reads ticks from _SelectItem5 and writes _SelectItem10. Slot 8 reads ticks from
        ' _SelectItem6 and writes _SelectItem11.
        Select Case pFilterNum
            Case "7"
                SelectTable = "_SelectItem5"
                TableName = "_SelectItem10"
                tmpFieldName = cmbField7.Text
                strFrom = cmbFrom7.Text
                strTo = cmbTo7.Text
                FromText = txtDiscrete5.Text
            Case "8"
                SelectTable = "_SelectItem6"
                TableName = "_SelectItem11"
                tmpFieldName = cmbField8.Text
                strFrom = cmbFrom8.Text
                strTo = cmbTo8.Text
                FromText = txtDiscrete6.Text
        End Select

        If pFilterType = "Range" Then
            ' A half-filled range leaves any existing result table untouched.
            If strFrom = "" Or strTo = "" Then Exit Sub
            Select Case tmpFieldName
                Case gs_Project_CusLabels(0) & " Group"
                    ' Every result row carries SEL = -1, ComboOrder = the slot number, and
                    ' CustomValue and IsNumericValue = 0, so rows from different slots stay
                    ' distinguishable. The range test compares group IDs as text. Single quotes
                    ' are doubled so a value like O'Neil stays inside its SQL literal.
                    SelectSQL = "SELECT ProjectID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ProjectGroupDetail WHERE " & "PGID >='" & strFrom.Replace("'", "''") & "' And PGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    ' A DataSet rejects a second table with the same name, so the old result table
                    ' is removed before the new one is added. This makes repeated calls replace
                    ' the previous result.
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Client_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ClientID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ClientGroupDetail WHERE " & "CGID >='" & strFrom.Replace("'", "''") & "' And CGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_ActivityCode_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ActivityID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ActivityGroupDetail WHERE " & "AGID >='" & strFrom.Replace("'", "''") & "' And AGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_ExpenseCode_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ExpID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ExpenseGroupDetail WHERE " & "XGID >='" & strFrom.Replace("'", "''") & "' And XGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Employee_CusLabels(0) & " Group"
                    SelectSQL = "SELECT EmployeeID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM EmployeeGroupDetail WHERE " & "EGID >='" & strFrom.Replace("'", "''") & "' And EGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Vendor_CusLabels(0) & " Group"
                    SelectSQL = "SELECT EmployeeID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM EmployeeGroupDetail WHERE " & "EGID >='" & strFrom.Replace("'", "''") & "' And EGID <='" & strTo.Replace("'", "''") & "';"
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
            End Select
        Else

            ' The placeholder text means no items were picked, so nothing is queried.
            If FromText = "Select Items" Then Exit Sub
            Dim FilterItemsTempDS As New DataSet
            ' Filtering a copy leaves the DefaultView of the original ds_Filters table unchanged,
            ' whatever is bound to it. The copy's own view only lists the ticked rows.
            FilterItemsTempDS = ds_Filters.Copy
            Dim dv As DataView
            dv = FilterItemsTempDS.Tables(SelectTable).DefaultView
            ' Rows whose Sel is non-zero count as selected. Item(0) of each row is taken as the
            ' group ID.
            dv.RowFilter = "Sel <> 0"
            Select Case tmpFieldName
                Case gs_Project_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ProjectID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ProjectGroupDetail WHERE "
                    ' Builds an OR chain from the selected rows. For ticked IDs A and B the WHERE
                    ' becomes "PGID ='A' OR PGID ='B' ". The first row starts the string and every
                    ' later row appends to it.
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR PGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "PGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Client_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ClientID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ClientGroupDetail WHERE "
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR CGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "CGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_ActivityCode_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ActivityID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ActivityGroupDetail WHERE "
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR AGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "AGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_ExpenseCode_CusLabels(0) & " Group"
                    SelectSQL = "SELECT ExpID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM ExpenseGroupDetail WHERE "
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR XGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "XGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Employee_CusLabels(0) & " Group"
                    SelectSQL = "SELECT EmployeeID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM EmployeeGroupDetail WHERE "
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR EGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "EGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
                Case gs_Vendor_CusLabels(0) & " Group"
                    SelectSQL = "SELECT EmployeeID,-1 AS SEL," & pFilterNum & " AS ComboOrder,0 AS CustomValue,0 As IsNumericValue FROM EmployeeGroupDetail WHERE "
                    For cnt As Integer = 0 To dv.Count - 1
                        If cnt <> 0 Then
                            tmpString += "OR EGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        Else
                            tmpString = "EGID ='" & dv(cnt).Item(0).ToString.Replace("'", "''") & "' "
                        End If
                    Next
                    SelectSQL += tmpString
                    TempRS = gf_GetDataTable(SelectSQL, ls_ConnectStringForReports)
                    TempRS.TableName = TableName
                    If IsNothing(ds_Filters) Then ds_Filters = New DataSet
                    If ds_Filters.Tables(TableName) IsNot Nothing Then ds_Filters.Tables.Remove(TableName)
                    ds_Filters.Tables.Add(TempRS)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Points a report at the database chosen on the form before it runs. A ticked Access option
    ''' uses the JET branch; otherwise the connection is handed to Use_in_proc_RAS. Any failure is
    ''' swallowed, and the report keeps whatever logon state it had.
    ''' </summary>
    Private Sub fp_VerifyCrystalDB(ByRef pRpt As ReportDocument, ByRef pArcStr As String)
        Try
            Dim pDBType As String
            If rbUseAccessDB.Checked Or rbUseBQAccessDB.Checked Then pDBType = "JET" Else pDBType = "SQL"

            If pDBType <> "JET" Then
                Dim SQLServerName As String = txtDBSQLServerName.Text.Trim
                Dim SQLDBName As String = cmbSQLDB.Text.Trim
                ' Assigning the CheckState enum to a String gives its numeric text, e.g. "1" when
                ' Windows authentication is ticked.
                Dim SQLUserID As String = chkUseWinAuth.CheckState
                Dim SQLUserPwd As String = txtSQLUserID.Text.Trim
                Dim SQLUserName As String = txtSQLUserPwd.Text.Trim

                ' The values go to Use_in_proc_RAS in exactly this argument order together with
                ' the report. The last argument is an empty string.
                Use_in_proc_RAS(SQLServerName, SQLDBName, SQLUserID, SQLUserPwd, SQLUserName, pRpt, "")
            Else

                'jet connections
                Dim ci As New ConnectionInfo
                Dim tbl As Table
                Dim li As New TableLogOnInfo

                ' For Access the database file name goes in ServerName. The password is sent with
                ' a line-feed character (Chr(10)) in front of the typed text.
                With ci
                    .ServerName = txtDBName.Text.Trim
                    .Password = Chr(10) & txtPwd.Text.Trim
                End With

                Dim oTables As Tables = pRpt.Database.Tables
                ' Logon info must be applied table by table. A report keeps separate connection
                ' details for each table, so skipping a table would leave it on its old source.
                For Each tbl In oTables
                    li = tbl.LogOnInfo
                    li.ConnectionInfo = ci
                    tbl.ApplyLogOnInfo(li)
                Next tbl

                ' Verification runs after every table has its new logon. It makes the report check
                ' its tables against the database they now point to.
                pRpt.VerifyDatabase()

            End If
            Exit Sub

        Catch
            Exit Sub
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Sets fParametrizedReport to True as soon as one parameter field meets either test. The tests
    ''' are that the parameter appears among the report's result fields, or that its Usage flags
    ''' differ from 2. A report with no parameter fields leaves the flag False.
    ''' </summary>
    Private Sub fp_CheckParametrizedReport(ByRef prpt As ReportDocument)
        Dim clientDoc As ISCDReportClientDocument = prpt.ReportClientDocument
        Dim bFound As Boolean
        ' The loop stops at the first match, so later parameters are not examined.
        For index As Integer = 0 To clientDoc.DataDefController.DataDefinition.ParameterFields.Count - 1
            If clientDoc.DataDefController.DataDefinition.ResultFields.FindIndexOf(clientDoc.DataDefController.DataDefinition.ParameterFields(index)) <> -1 _
                OrElse (clientDoc.DataDefController.DataDefinition.ParameterFields(index).Usage <> 2) Then
                bFound = True
                Exit For
            End If
        Next
        fParametrizedReport = bFound
    End Sub

#Region "cRptCtrl_Error"
    ''' <summary>
    ''' Marking the event handled stops the viewer's own error handling for the exception.
    ''' </summary>
    Private Sub OrptViewCtrl_Error(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs)
        e.Handled = True
    End Sub
#End Region

#Region "BackGround Worker Thread"

    ''' <summary>
    ''' Runs as the DoWork handler of a BackgroundWorker. e.Argument must be indexable with at least
    ''' four items, and item 0 is the report source. It returns through e.Result an ArrayList of the
    ''' viewer's ReportSource followed by arguments 1 to 3, in that order, for the completion
    ''' handler to unpack.
    ''' </summary>
    Private Sub BG_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim TemprptVwrCtrl As CrystalDecisions.Windows.Forms.CrystalReportViewer
        TemprptVwrCtrl = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        ' The handler is attached before ReportSource is set, so errors raised while the source is
        ' assigned reach cRptCtrl_Error.
        AddHandler TemprptVwrCtrl.Error, AddressOf cRptCtrl_Error
        TemprptVwrCtrl.ReportSource = e.Argument(0)
        Dim InitialReportRead As ArrayList
        InitialReportRead = New ArrayList
        ' The assigned source is read back from the viewer rather than from e.Argument(0), so
        ' whatever the viewer holds after the assignment is what is returned.
        InitialReportRead.Add(TemprptVwrCtrl.ReportSource)
        InitialReportRead.Add(e.Argument(1))
        InitialReportRead.Add(e.Argument(2))
        InitialReportRead.Add(e.Argument(3))
        e.Result = InitialReportRead
    End Sub

#End Region

End Class
