' Applies user-defined label names to the agent form's captions, and handles its notification,
' email, service and exit option controls. Most handlers save a setting to the registry through
' regDeclarations.gp_WritetoReg or set a shared flag in GenDeclerations or mdlMain as the user
' edits a control. fp_Exit reads the shared timer and end-app flags to decide whether the program
' may close, then logs off, saves timer state and may restart the service. The CC and auto-email
' check boxes are linked so that a CC copy is only kept while auto-email is on.
Option Strict Off
Option Explicit On

Imports System.ServiceProcess
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports System.Data.OleDb

Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form
	
	Friend Sub CustomLabels()
		
		' The label arrays must be filled before the captions below read them. Index 0 holds the
		' main singular name for each label group, and indexes 1 and 2 of the employee group name
		' the two other-hours fields.
		Call mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "MAIN", CStr(True), GenDeclerations.gs_ConnectString)
		lblEmpID.Text = mdlGCustomLabels.gs_Employee_CusLabels(0) & " ID"
		Frame1.Text = mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Settings "
		grpbox_Expense.Text = mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " Settings "
		Label5.Text = "Monitor my " & mdlGCustomLabels.gs_Company_CusLabels(0) & " file every"
		TB.Tools("mnuEmployeeHrs").SharedProps.Caption = mdlGCustomLabels.gs_Employee_CusLabels(0) & " &Hours"
		TB.Tools("mnuSelectCompany").SharedProps.Caption = "&Select " & mdlGCustomLabels.gs_Company_CusLabels(0)
		lblOthHrs1.Text = mdlGCustomLabels.gs_Employee_CusLabels(1)
		lblOthHrs2.Text = mdlGCustomLabels.gs_Employee_CusLabels(2)
		chkShowVendor.Text = mdlGCustomLabels.gs_Vendor_CusLabels(0)
		chkCC.Text = "Send a copy of email to " & mdlGCustomLabels.gs_Employee_CusLabels(0) & " manager as well."
        ChkCCEL.Text = "Send a copy of email to " & mdlGCustomLabels.gs_Employee_CusLabels(0) & " manager as well."
	End Sub
	
	Private Sub fp_Exit()
		
		Try
			' A timer run in progress blocks exit completely, with no prompt and no state saved.
			If GenDeclerations.gi_TimerinProgress = True Then
				Exit Sub
			End If
			If chkSkipWarning.CheckState = 1 Then
				GenDeclerations.gi_EndApp = True
			End If
			
			' The confirmation prompt appears only when no earlier step has set the end flag and
			' the database has not changed. Answering No clears the flag and leaves the program
			' running.
			If GenDeclerations.gi_EndApp = 0 And Not mdlMain.gb_DBChanged Then
				If MessageBox.Show("Are you sure you want to exit BillQuick Agent?" & vbCrLf & vbCrLf & "To disable this message in future check the" & vbCrLf & "'Skip Warning on Exit' option located in" & vbCrLf & "the 'Application Info' tab under 'Settings'." & vbCrLf, My.Resources.ApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
					GenDeclerations.gi_EndApp = False
					Exit Sub
				End If
				GenDeclerations.gi_EndApp = True
			Else
				GenDeclerations.gi_EndApp = True
			End If
			
            Call mdlStandard.gf_UserLog(GenDeclerations.gs_TempUserID, "LOGOFF")
			
			Dim tmpDateTime As Date = CDate(fv_lastQueryTime)
			' Stores the last query time as year, month, day, hour, minute and second joined by
			' "?", with no zero padding, so a time of 9:05 is written as 9?5.
			Dim tmpString As String = tmpDateTime.Year & "?" & tmpDateTime.Month & "?" & tmpDateTime.Day & "?" & tmpDateTime.Hour & "?" & tmpDateTime.Minute & "?" & tmpDateTime.Second
			Call regDeclarations.gp_WritetoReg("LastAgentTimerValue", tmpString)
			Call regDeclarations.gp_WritetoReg("LastServiceTimerValue", "")
			
			' When the service option is on, this blocks until the service reports Stopped, with
			' no timeout, and then starts it so it takes over after the program closes.
			If chkService.CheckState = 1 And GenDeclerations.gi_EndApp = True Then
					If IsNothing(GenDeclerations.tmpService) = False Then
						GenDeclerations.tmpService.WaitForStatus(ServiceControllerStatus.Stopped)
						GenDeclerations.tmpService.Start()
					End If
			End If
		Catch e As Exception
			Call mdlStandard.gp_ExceptionHandler(e, False, "BillQuick Agent", True)
		End Try
		
	End Sub
	
	Private Sub epbMain_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs)
		
		Dim ls_temp As String
		ls_temp = e.Item.Key
		
	End Sub
	
	Private Sub chkCC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCC.CheckedChanged
		' Checking CC forces auto-email on, because a manager copy needs an email to be sent. The
		' unchecked case is handled in the auto-email handlers.
		If chkCC.CheckState = 1 Then
			chkSendAutoEmail.CheckState = 1
		End If
	End Sub
	Private Sub chkCCEL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCCEL.CheckedChanged
		If ChkCCEL.CheckState = 1 Then
			chksendAutoEmailEL.CheckState = 1
		End If
	End Sub

	''' <summary>
	''' This also runs when the timer or timestamp boxes change, but it only acts on the auto-email
	''' state. Unchecking auto-email clears CC.
	''' </summary>
	Private Sub chkSendAutoEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimer.CheckedChanged, chkSendAutoEmail.CheckedChanged, chkAppendTStamp.CheckedChanged
		If chkSendAutoEmail.CheckState = 0 Then
			chkCC.CheckState = 0
		End If
	End Sub
	Private Sub chkSendAutoEmailEL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTimer.CheckedChanged, chkAppendTStamp.CheckedChanged, chksendAutoEmailEL.CheckedChanged
		If chksendAutoEmailEL.CheckState = 0 Then
			ChkCCEL.CheckState = 0
		End If
	End Sub

	Private Sub chkRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRun.Click
		If chkRun.CheckState = 1 Then
            ' gb_RunAt mirrors this box, so it is true only while the box is checked.
            mdlMain.gb_RunAt = True
        Else
            mdlMain.gb_RunAt = False
        End If
	End Sub
	
	Private Sub dtpRunAt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRunAt.ValueChanged
		' Changing the run time sets the flag only while the box is checked and never clears it.
		If chkRun.CheckState = 1 Then
            mdlMain.gb_RunAt = True
		End If
	End Sub
	
	Private Sub chkService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkService.Click
		If chkService.CheckState = 1 Then
			MessageBox.Show("You opted to run Agent as a service. In this mode, BillQuick Agent will perform the following tasks:" & vbCrLf & "1. Email incomplete or missing " & mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " or " & mdlGCustomLabels.gs_ExpenseLog_CusLabels(0) & " notifications." & vbCrLf & "2. Email Alerts." & vbCrLf & "3. Email scheduled Reports." & vbCrLf & vbCrLf & "BillQuick Agent Service uses SMTP settings to send these emails. Please make sure SMTP settings are set properly." & vbCrLf & "No screen preview or interaction will be available via Agent Service. However, you can do it by running BillQuick Agent application." & vbCrLf & "In order to run the service, you are required to exit the application first.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
			' "-1" is the numeric value of True in this language, and "0" is False.
			Call regDeclarations.gp_WritetoReg("RunAsService", "-1")
            GenDeclerations.gp_ShowHelp(44, Me)
			' Service mode and start-at-startup are kept mutually exclusive by clearing the
			' startup box.
			chkStartup.CheckState = 0
        Else
            Call regDeclarations.gp_WritetoReg("RunAsService", "0")
		End If
	End Sub
	
	Private Sub txtTCMaxEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTCMaxEmail.KeyPress, txtELMaxEmail.KeyPress
		
		Dim Asc As Short
		Asc = CShort(Microsoft.VisualBasic.Strings.Asc(e.KeyChar))
		' Character code 8 is Backspace, which always passes through. Any other key that is not a
		' digit sets Asc to 0, and setting Handled then keeps the character out of the box.
		If Asc = 8 Then
		Else
			If Not IsNumeric(Chr(Asc)) Then
				Asc = 0
				Beep()
			End If
			If txtNotifyMinutes.Text = "" Then
				
			ElseIf CDbl(Trim(txtNotifyMinutes.Text)) > 34627 Then
				txtNotifyMinutes.Text = ""
			End If
		End If
		If Asc = 0 Then
			e.Handled = True
		End If
		
	End Sub
	
	Private Sub txtTCMaxEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTCMaxEmail.Leave
		
		' Non-numeric text shows a message, clears the box and returns focus before anything else
		' is saved. An empty box is reset to 100 and then saved by the block below.
		If txtTCMaxEmail.Text.Trim <> "" Then
			If IsNumeric(txtTCMaxEmail.Text.Trim) Then
				Call regDeclarations.gp_WritetoReg("MAXTCEMAILS", txtTCMaxEmail.Text)
			Else
				MessageBox.Show("Please enter a valid number in the maximum email limit field.", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				txtTCMaxEmail.Text = ""
				txtTCMaxEmail.Focus()
				Exit Sub
			End If
		Else
			txtTCMaxEmail.Text = CStr(100)
		End If
		' This overwrites the earlier write with the trimmed text.
		If IsNumeric(txtTCMaxEmail.Text.Trim) Then
			Call regDeclarations.gp_WritetoReg("MAXTCEMAILS", txtTCMaxEmail.Text.Trim)
		Else
			Call regDeclarations.gp_WritetoReg("MAXTCEMAILS", "5")
		End If
		
	End Sub
	
	
	Private Sub txtIdleMins_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIdleMins.KeyPress
		
		Dim Asc As Short
		Asc = CShort(Microsoft.VisualBasic.Strings.Asc(eventArgs.KeyChar))
		' Uses the same filter as the max-email boxes: Backspace and digits are accepted, and any
		' other key beeps and is suppressed.
		If Asc = 8 Then
		Else
			If Not IsNumeric(Chr(Asc)) Then
				Asc = 0
				Beep()
			End If
			If txtIdleMins.Text = "" Then
				
			ElseIf CDbl(Trim(txtIdleMins.Text)) > 34627 Then
				txtIdleMins.Text = ""
			End If
		End If
		If Asc = 0 Then
			eventArgs.Handled = True
		End If
		
	End Sub
	
	Private Sub txtIdleMins_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdleMins.Leave
		' If txtIdleMins is empty, non-numeric or above 32767, CShort fails and is skipped.
		' PauseTime then gets the text unchanged.
		On Error Resume Next
		
		' Empty, zero or non-numeric text such as "abc", which Val reads as 0, becomes the default
		' of 5 minutes.
		If txtIdleMins.Text = "" Or Val(txtIdleMins.Text) = 0 Then
			txtIdleMins.Text = "5"
		End If
		' Round-tripping through CShort removes leading zeros, so "007" is saved as "7".
		txtIdleMins.Text = CStr(CShort(txtIdleMins.Text))
		Call regDeclarations.gp_WritetoReg("PauseTime", txtIdleMins.Text)
		
	End Sub
End Class
