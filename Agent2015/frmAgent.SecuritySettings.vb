' Builds default per-module permission strings, saves them per employee, and runs the agent form's
' tray menu, refresh and close behavior. gf_getDefaultSecuritySettings returns a pipe-delimited
' string of 1/0 flags chosen by user level and module. gf_setSecuritySettings writes such a string
' to SecurityTable over the shared connection cnGlobal, updating the employee's row for that
' module or inserting one. Closing is coordinated through shared flags: the exit menu sets
' fb_OKtoClose and systemShutdown before calling Close, and the Closing handler cancels any close
' that lacks them, hiding the form to the tray icon instead.
Option Strict Off
Option Explicit On
Imports BQInstrument
Imports Agent2015.GenDeclerations
Imports System.Data.OleDb
Imports AgentAlertDll2015

Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form
	
    Public WithEvents mpoprestore As System.Windows.Forms.MenuItem
    Public WithEvents mpopexit As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Stopped by the exit handler before the form closes, so no further ticks start during
    ''' shutdown.
    ''' </summary>
    Public WithEvents tmrTC As System.Windows.Forms.Timer
	
    ''' <summary>
    ''' Returns Nothing, the default for an unassigned String function result, when the level is not
    ''' S or H, when it is M or L, or when the module is not listed. Only the Orders string is
    ''' prefixed with empID; the others are flags alone. Example: empID "E1", level " h ", module
    ''' Orders gives "E1|1|1|...|1|".
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String, ByVal moduleID As Integer) As String
        ' Trimming and uppercasing make inputs such as " s" or "h " match the single-letter cases.
        Select Case level.Trim.ToUpper
            Case "S" 'System Admin
                Select Case moduleID
                    Case ModuleIDs.Orders
                        ' Unlike the H level, the first flag after the employee ID is 0 here;
                        ' every later flag is 1.
                        gf_getDefaultSecuritySettings = empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|" 'Last 1 for Auto Rate in SO
                    Case ModuleIDs.Lists : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Reports : gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case ModuleIDs.Import : gf_getDefaultSecuritySettings = "1|1|1|"
                    Case ModuleIDs.PO : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Invoke : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Customer_Service : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Labels : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.BillingInvoices : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.ChequeManager : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.CustomerDeposit : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.ProcessShippingManifest : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case ModuleIDs.tbShippers : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case ModuleIDs.mnuProducts : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.mnuCollectionNotice : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case ModuleIDs.mnuMoveGem : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.Manifest : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.MasterLabels : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_Bluebox : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_MultiPC : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_Envelopes : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Archive : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Inventory : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.DataAnalyzer : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case ModuleIDs.WaybillAttribute : gf_getDefaultSecuritySettings = "1|"
                    Case ModuleIDs.WaybillCustoms : gf_getDefaultSecuritySettings = "1|"
                    Case ModuleIDs.Exchange : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.ProductionMgt : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.ProductionData : gf_getDefaultSecuritySettings = "1|1|1|1|1"
                    Case ModuleIDs.ProductionBins : gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case ModuleIDs.Service : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.BQExplorer : gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select
            Case "H" 'Super User (don't allow them to change system settings)
                Select Case moduleID
                    ' The same layout as the S level for Orders, but the first flag after the
                    ' employee ID is 1.
                    Case ModuleIDs.Orders : gf_getDefaultSecuritySettings = empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|" 'Last 1 for Auto Rate in SO
                    Case ModuleIDs.Lists : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Reports : gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                    Case ModuleIDs.Import : gf_getDefaultSecuritySettings = "1|1|1|"
                    Case ModuleIDs.PO : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Invoke : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Customer_Service : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Labels : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.BillingInvoices : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|" '0 to turn off void button in management form because it was confusing the user
                    Case ModuleIDs.ChequeManager : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    ' The single 0 in this string sits at the same position as the 0 in the
                    ' BillingInvoices string above.
                    Case ModuleIDs.CustomerDeposit : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|"
                    Case ModuleIDs.ProcessShippingManifest : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case ModuleIDs.tbShippers : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|"
                    Case ModuleIDs.mnuProducts : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.mnuCollectionNotice : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case ModuleIDs.mnuMoveGem : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.Manifest : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.MasterLabels : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_Bluebox : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_MultiPC : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Label_Envelopes : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.Archive : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|"
                    Case ModuleIDs.Inventory : gf_getDefaultSecuritySettings = "1|1|1|1|"
                    Case ModuleIDs.DataAnalyzer : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|"
                    Case ModuleIDs.WaybillAttribute : gf_getDefaultSecuritySettings = "1|"
                    Case ModuleIDs.WaybillCustoms : gf_getDefaultSecuritySettings = "1|"
                    Case ModuleIDs.Exchange : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.ProductionMgt : gf_getDefaultSecuritySettings = "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    ' The first flag is 0 here, while the S level gives 1 for the same module.
                    Case ModuleIDs.ProductionData : gf_getDefaultSecuritySettings = "0|1|1|1|1"
                    Case ModuleIDs.ProductionBins : gf_getDefaultSecuritySettings = "1|1|1|1|1| "
                    Case ModuleIDs.Service : gf_getDefaultSecuritySettings = "1|1|"
                    Case ModuleIDs.BQExplorer : gf_getDefaultSecuritySettings = "1|1|1|1|1|"
                End Select
            Case "M"
                Select Case moduleID
                End Select
            Case "L"
                Select Case moduleID
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Performs an upsert: it selects the employee's row for the module, then runs UPDATE if a row
    ''' exists and INSERT otherwise. Returns ReturnCode.Good or ReturnCode.FailGracefully. strErrMsg
    ''' is written only on failure, with the message followed by the stack trace.
    ''' </summary>
    Public Function gf_setSecuritySettings(ByVal moduleID As Integer, ByVal EmpId As String, ByVal strSettings As String, ByRef strErrMsg As String) As Integer

        Dim lo_cmd As OleDbCommand
        Dim lo_rst As OleDbDataReader
        Dim sql_Update As String
        Dim sql_Insert As String
        Dim sql_Select As String

        sql_Select = "Select * from SecurityTable where ModuleID="
        ' moduleID is an Integer, so it is concatenated into the SQL text. The employee ID and
        ' settings text are passed as parameters.
        sql_Select = sql_Select & moduleID
        sql_Select &= " and EmployeeId=?"

        'Code used to save the settings in the table
        sql_Insert = "Insert into SecurityTable(ModuleID,EmployeeID,Settings) values("
        sql_Insert = sql_Insert & moduleID & ","
        ' OleDb binds ? placeholders by position, not by name. The insert therefore needs
        ' EmployeeID added before Settings.
        sql_Insert = sql_Insert & "?,"
        sql_Insert = sql_Insert & "?)"

        'Code used to update the settings in the table
        sql_Update = "Update SecurityTable set Settings="
        ' In the update the order is reversed: Settings fills the first ?, and EmployeeId fills
        ' the second.
        sql_Update = sql_Update & "? where EmployeeId="
        sql_Update = sql_Update & "? and ModuleID="
        sql_Update = sql_Update & moduleID & ""

        Try
            lo_cmd = New OleDbCommand(sql_Select, cnGlobal)
            ' A Nothing employee ID is sent as an empty string. The same rule applies to the
            ' settings text below.
            lo_cmd.Parameters.AddWithValue("@EmployeeId", If(EmpId, String.Empty))
            lo_rst = lo_cmd.ExecuteReader
            ' Only the presence of a row matters; none of its columns are read.
            If lo_rst.Read Then
                ' The reader must be closed before the same command and connection run another
                ' statement.
                lo_rst.Close()
                lo_cmd.CommandText = sql_Update
                lo_cmd.Parameters.Clear()
                ' This parameter order matches the placeholders in sql_Update: Settings first,
                ' then EmployeeId. Swapping it would write the employee ID into Settings.
                lo_cmd.Parameters.AddWithValue("@Settings", If(strSettings, String.Empty))
                lo_cmd.Parameters.AddWithValue("@EmployeeId", If(EmpId, String.Empty))
                Try
                    lo_cmd.ExecuteNonQuery()
                    gf_setSecuritySettings = ReturnCode.Good
                Catch ex As Exception
                    gf_setSecuritySettings = ReturnCode.FailGracefully
                    strErrMsg = ex.Message & vbCrLf & "(" & ex.StackTrace & ")" & vbCrLf
                End Try
            Else
                lo_rst.Close()
                lo_cmd.CommandText = sql_Insert
                lo_cmd.Parameters.Clear()
                ' This order matches sql_Insert, where EmployeeID comes before Settings.
                lo_cmd.Parameters.AddWithValue("@EmployeeId", If(EmpId, String.Empty))
                lo_cmd.Parameters.AddWithValue("@Settings", If(strSettings, String.Empty))
                Try
                    lo_cmd.ExecuteNonQuery()
                    gf_setSecuritySettings = ReturnCode.Good
                Catch ex As Exception
                    gf_setSecuritySettings = ReturnCode.FailGracefully
                    strErrMsg = ex.Message & vbCrLf & "(" & ex.StackTrace & ")" & vbCrLf
                End Try
            End If
            lo_cmd.Dispose()
            ' Clearing the reference stops the Finally block from disposing the command a second
            ' time on the normal path.
            lo_cmd = Nothing
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & "(" & ex.StackTrace & ")" & vbCrLf
            gf_setSecuritySettings = ReturnCode.FailGracefully
        Finally
            ' This cleanup covers failures in the select itself, such as a closed connection,
            ' where the inner handlers never run.
            If Not lo_rst Is Nothing Then lo_rst.Close()
            If Not lo_cmd Is Nothing Then lo_cmd.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Reloads data with fp_FiltersDate and then fp_GetVacSicBill. Two specific connection-failure
    ''' messages are reported under the caption "Refresh Error...", and all other errors under
    ''' "BillQuick Agent".
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        Try
            fp_FiltersDate()
            fp_GetVacSicBill()
        Catch ex As Exception
            If ex.Message = "Connection failure" Or ex.Message = "ExecuteReader requires an open and available Connection. The connection's current state is Closed." Then
                gp_ExceptionHandler(ex, False, "Refresh Error...", True)
            Else
                gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
            End If
        Finally
            ' The cursor goes back to default whether or not the reload succeeded.
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes data only when ff_CheckData returns True; a False result leaves the stored data
    ''' untouched.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If ff_CheckData() = False Then
            Exit Sub
        End If
        fp_UpdateData()
    End Sub

    ''' <summary>
    ''' Opening this menu item clicks it at once, so the exit runs as soon as the item pops up.
    ''' </summary>
    Public Sub mpopexit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpopexit.Popup
        mpopexit.PerformClick()
    End Sub

    Public Sub mpopexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpopexit.Click
        fp_Exit()
        ' A gi_EndApp value of 0 left by fp_Exit cancels the exit, and the form stays open.
        If gi_EndApp = 0 Then Exit Sub
        ' Setting this flag lets frmAgent_Closing allow the close instead of hiding the form.
        fb_OKtoClose = True
        ' Blocks until the timer's work flag clears, showing a wait message on the tray icon
        ' meanwhile.
        Do While gi_TimerinProgress = True
            NotifyIcon1.Text = "Please wait ..."
        Loop
        tmrTC.Stop()
        ' frmAgent_Closing consumes this flag and resets it to False.
        systemShutdown = True
        Me.Close()
        ' The tray icon is hidden only if Close actually disposed the form.
        If Me.IsDisposed = True Then NotifyIcon1.Visible = False

    End Sub
	
	''' <summary>
	''' Opening the restore item clicks it at once, as the exit item does.
	''' </summary>
	Public Sub mpoprestore_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpoprestore.Popup
		mpoprestore.PerformClick()
		
	End Sub

	Public Sub mpoprestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpoprestore.Click
        ' Setting the window state to Normal undoes a minimize; Show undoes the hide done by the
        ' Closing handler.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Show()
	End Sub
	
	''' <summary>
	''' Any close without fb_OKtoClose, such as the window's close button, is cancelled. The form is
	''' then hidden to the tray, unless gb_DBChanged is set.
	''' </summary>
	Private Sub frmAgent_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		If systemShutdown Then
			' The one-shot shutdown request is turned into fb_OKtoClose, so this close proceeds.
			systemShutdown = False
			fb_OKtoClose = True
		End If
		If fb_OKtoClose = False Then
			If gb_DBChanged = False Then
				Me.Hide()
				If Me.WindowState = FormWindowState.Minimized Then
					' Records that the form was minimized when hidden.
					chkhide = True
				End If
			Else
				' When gb_DBChanged is set, the close is still cancelled, but the form stays
				' visible and the flag is reset.
				gb_DBChanged = False
			End If
			e.Cancel = True
		End If
		
	End Sub
    
End Class
