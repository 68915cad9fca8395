' Loads the selected Crystal report, prepares its prompt text and, on a first memorize prompt,
' rewrites its date parameters into lists of date shortcuts. It then adds a hidden viewer named
' "OrptViewCtrl" to the form and starts a BackgroundWorker. The worker is passed a list holding
' the report, the query ID, "memorize" or "print", and the date-rewrite flag. When the worker
' completes, BG_RunWorkerCompleted reads the chosen values from that viewer or from the report's
' client document. It replaces the AGSTable rows for the query ID with one row per parameter,
' joining the parameter name and value with Chr(254). Picking "Custom" or a separator entry starts
' the prompt again, and the completion handler's Finally block always removes and disposes the
' viewer and its report.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource

Partial Public Class frmReports
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Two Integer fields in declaration order, the same layout as a Win32 POINT.
	''' </summary>
	Private Structure POINTAPI
		Dim x As Integer
		Dim y As Integer
	End Structure
	
	''' <summary>
	''' Five points in the same order as the Win32 MINMAXINFO structure, so field order matters if
	''' this is ever marshalled.
	''' </summary>
	Private Structure MINMAXINFO
		Dim ptReserved As POINTAPI
		Dim ptMaxSize As POINTAPI
		Dim ptMaxPosition As POINTAPI
		Dim ptMinTrackSize As POINTAPI
		Dim ptMaxTrackSize As POINTAPI
	End Structure
	''' <summary>
	''' e.Result is read by position: 0 is the report document, 1 the query ID, 2 "memorize" or
	''' "print", and 3 whether date shortcuts replaced a date parameter. Any exception is shown in a
	''' message and marks the prompt flow as finished.
	''' </summary>
	Private Sub BG_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
		Try
			Dim OrptViewCtrl As CrystalDecisions.Windows.Forms.CrystalReportViewer = New CrystalDecisions.Windows.Forms.CrystalReportViewer
			' The freshly created viewer is replaced at once by the hidden viewer that
			' fp_GenerateCrystalParameterPrompt added under this name.
			OrptViewCtrl = Me.Controls.Item("OrptViewCtrl")
			
			OrptViewCtrl.ReportSource = e.Result(0)
			
			' After ff_RedoParameters has changed the parameter set, the viewer's parameter list
			' can differ in size from the report's, so the report's list is copied over.
			If e.Result(3) = True Then
				If OrptViewCtrl.ParameterFieldInfo.Count <> e.Result(0).ParameterFields.count Then
					OrptViewCtrl.ParameterFieldInfo = e.Result(0).ParameterFields
				End If
			End If
			
			' Only parameter 0 is tested; it is tested again below to choose between the no-values
			' message and saving.
			If OrptViewCtrl.ParameterFieldInfo.Item(0).HasCurrentValue = False Then
				OrptViewCtrl.RefreshReport()
			End If
			
			Dim sSql As String
			Dim oDiscVal As New CrystalDecisions.Shared.ParameterDiscreteValue
			' Old rows for this query ID are deleted before any new row is written, and before the
			' Custom and separator re-prompts below, so a re-prompt starts with nothing saved.
			' Only rows whose ParamName starts with this ID followed by "_" are removed.
			sSql = "DELETE FROM AGSTable WHERE INSTR(ParamName,'" & Replace(CStr(e.Result(1)), "'", "''") & "_') = 1;"
			gf_ExecuteQuery(sSql, ConAG)
			
			Dim I As Integer
			If OrptViewCtrl.ParameterFieldInfo.Item(0).HasCurrentValue = False Then
				Dim msg As String
				If e.Result(2) = "memorize" Then
					msg = "No parameters provided. Report saved without parameters."
				Else
					msg = "No parameters provided. Report printing aborted."
				End If
				MessageBox.Show(msg, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				' This flag is set on both outcomes, so it marks the prompt flow as finished, not
				' that values were saved. An exception sets it too.
				fb_ParmComplete = True
				Exit Sub
			Else
				If e.Result(3) = False Then
					' Without date shortcuts, each parameter stores only its first current value,
					' CurrentValues.Item(0).
					For I = 0 To OrptViewCtrl.ParameterFieldInfo.Count - 1
						oDiscVal = OrptViewCtrl.ParameterFieldInfo.Item(I).CurrentValues.Item(0)
						' Example: query ID Q7, parameter 1 named Region with value West gives
						' ParamName "Q7_1" and ParamValue "Region" & Chr(254) & "West", with the
						' value first passed through gf_CleanString.
						sSql = "INSERT INTO AGSTable (ParamName,ParamValue) Values ('" & Replace(CStr(e.Result(1)), "'", "''") & "_" & I & "','" & Replace(OrptViewCtrl.ParameterFieldInfo.Item(I).Name, "'", "''") & Chr(254)
						sSql = sSql & gf_CleanString(oDiscVal.Value) & "');"
						gf_ExecuteQuery(sSql, ConAG)
					Next I
				Else
					Dim clsReportClientDocument As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument = e.Result(0).ReportClientDocument
					Dim J, K, Cnt, iDone As Integer
					Dim ClsCrParamField As CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
					Dim ClsCrParamFieldStart As CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
					Dim clsCrParamDiscreteCurVal As CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
					Dim sRangeType As String
					
					For J = 0 To clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Count - 1
						ClsCrParamField = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
						clsCrParamDiscreteCurVal = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
						ClsCrParamField = clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(J)
						clsCrParamDiscreteCurVal = ClsCrParamField.CurrentValues.Item(0)
						
						' Cnt counts every parameter carrying "_Overridden" = "TRUE", so it is the
						' same on each pass of J. With two date parameters ff_RedoParameters marks
						' both, giving Cnt = 2.
						Cnt = 0
						For K = 0 To clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Count - 1
							If clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(K).Attributes.Count > 0 AndAlso clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(K).Attributes("_Overridden").ToString = "TRUE" Then
								Cnt = Cnt + 1
							End If
						Next K
						
						If ClsCrParamField.Attributes.Count > 0 AndAlso ClsCrParamField.Attributes("_Overridden").ToString = "TRUE" Then
							' "Custom" re-prompts with the repeat flag, so ff_RedoParameters is
							' skipped and the original date parameter is prompted as it was. The
							' Finally block still runs before the new prompt's worker completes.
							If clsCrParamDiscreteCurVal.Value.ToString.ToUpper = "CUSTOM" Then
								Me.fp_GenerateCrystalParameterPrompt(e.Result(1), False, True)
								Exit Sub
							End If
							' The separator entries "..." through "......" all contain "...", so
							' choosing one re-prompts with both flags False and the shortcut list
							' is built again. A re-prompt is always in memorize mode.
							If clsCrParamDiscreteCurVal.Value.ToString.IndexOf("...") >= 0 Then
								Me.fp_GenerateCrystalParameterPrompt(e.Result(1), False, False)
								Exit Sub
							End If
							
							' The first overridden field is kept so that a later overridden field
							' can reuse its value.
							If iDone = 0 Then
								ClsCrParamFieldStart = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
								ClsCrParamFieldStart = clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(J)
							End If
							
							' Example with overridden fields at J = 2 and J = 3 and "Last Month"
							' chosen: J = 2 gives Cnt 2, so the row is tagged START. J = 3 gives
							' iDone 1, so the row is tagged END and stores "Last Month" taken from
							' the first field, not the Today value ff_RedoParameters set. A single
							' overridden field is tagged DISCRETE.
							If iDone > 0 Then
								clsCrParamDiscreteCurVal = ClsCrParamFieldStart.CurrentValues.Item(0)
								sRangeType = "END"
							ElseIf Cnt > 1 Then
								sRangeType = "START"
							Else
								sRangeType = "DISCRETE"
							End If
							
							sSql = "INSERT INTO AGSTable (ParamName,ParamValue) Values ('" & Replace(CStr(e.Result(1)), "'", "''") & "_" & J & "','" & Replace(ClsCrParamField.Name, "'", "''") & Chr(254) & gf_CleanString(clsCrParamDiscreteCurVal.Value) & Chr(254) & sRangeType & "');"
							gf_ExecuteQuery(sSql, ConAG)
							iDone = iDone + 1
						Else
							' Parameters that were not overridden keep the two-part value with no
							' range tag.
							sSql = "INSERT INTO AGSTable (ParamName,ParamValue) Values ('" & Replace(CStr(e.Result(1)), "'", "''") & "_" & J & "','" & Replace(ClsCrParamField.Name, "'", "''") & Chr(254) & gf_CleanString(clsCrParamDiscreteCurVal.Value) & "');"
							gf_ExecuteQuery(sSql, ConAG)
						End If
					Next J
				End If
				
				' The print path finishes without a message.
				If e.Result(2) = "memorize" Then
					MessageBox.Show("Report saved successfully", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
				
				fb_ParmComplete = True
				
			End If
			Exit Sub
		Catch ex As Exception
			MessageBox.Show(ex.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			fb_ParmComplete = True
			Exit Sub
		Finally
			' Finally runs on every Exit Sub above, including the catch and the re-prompt exits.
			' It disposes the report document that the viewer holds, then removes and disposes the
			' viewer.
			Dim oViewer As CrystalDecisions.Windows.Forms.CrystalReportViewer = CType(Me.Controls.Item("OrptViewCtrl"), CrystalDecisions.Windows.Forms.CrystalReportViewer)
			oViewer.ReportSource.dispose()
			Me.Controls.Remove(oViewer)
			oViewer.Dispose()
		End Try
	End Sub
	
	''' <summary>
	''' Marking the viewer error as handled stops the viewer from reporting it itself.
	''' </summary>
	Private Sub cRptCtrl_Error(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs)
		e.Handled = True
	End Sub
	
	Private Sub OrptViewCtrl_Refresh(ByVal source As Object, ByVal e As CrystalDecisions.Windows.Forms.ViewerEventArgs)
	End Sub
	
	''' <summary>
	''' Public entry point. It builds the prompt state and returns as soon as the worker starts;
	''' results arrive later in BG_RunWorkerCompleted.
	''' </summary>
	Public Sub fp_GenerateCrystalParameterPrompt(ByVal pQueryID As String, Optional ByVal pIsPrint As Boolean = False, Optional ByVal pIsRepeatPrompt As Boolean = False)
		Dim CRRep As ReportDocument = Nothing
		Try
			Dim sTypeMsg, sPromptText As String
			Dim COrptViewCtrl As CrystalDecisions.Windows.Forms.CrystalReportViewer
			Dim bDate As Boolean
			
			CRRep = New ReportDocument
			' The report path is gs_ReportDir and fs_ReportWanted joined with a backslash.
			CRRep.Load(gs_ReportDir & "\" & fs_ReportWanted)
			fp_VerifyCrystalDB(CRRep, "")
			
			' Index 0 requires at least one parameter. A report without any raises here, and the
			' catch shows the error and ends the call.
			sPromptText = CRRep.ParameterFields(0).PromptText
			' A prompt text that only repeats the parameter name is dropped; otherwise it is kept
			' under two HTML line breaks.
			If sPromptText = CRRep.ParameterFields(0).Name Then
				sPromptText = ""
			Else
				sPromptText = "<br/><br/> " & sPromptText
			End If
			
			bDate = False
			If pIsPrint = False Then
				sTypeMsg = "memorize"
			Else
				sTypeMsg = "print"
			End If
			' The formula 1=2 is never true, so the report selects no records.
			CRRep.RecordSelectionFormula = "1=2"
			' Date parameters are rewritten only on a first memorize prompt. Print runs and
			' "Custom" repeats keep the report's own parameters.
			If pIsPrint = False And pIsRepeatPrompt = False Then
				bDate = ff_RedoParameters(CRRep)
			End If
			
			' When dates were rewritten, the description set by ff_RedoParameters is used, and
			' parameter 0's prompt text is left unchanged.
			If bDate = False Then
				sPromptText = "<B>This is a parameter driven report. Please provide additional parameters below to " & sTypeMsg & " this report.</B>" & sPromptText
				CRRep.ParameterFields(0).PromptText = sPromptText
			End If
			
			COrptViewCtrl = New CrystalDecisions.Windows.Forms.CrystalReportViewer
			' Values entered at the prompt survive a refresh, which the completion handler's
			' RefreshReport relies on.
			COrptViewCtrl.ReuseParameterValuesOnRefresh = True
			COrptViewCtrl.Name = "OrptViewCtrl"
			AddHandler COrptViewCtrl.Error, AddressOf OrptViewCtrl_Error
			AddHandler COrptViewCtrl.ReportRefresh, AddressOf OrptViewCtrl_Refresh
			' The viewer stays hidden; only its parameter handling is used.
			COrptViewCtrl.Visible = False
			Me.Controls.Add(COrptViewCtrl)
			
			'--------------------------------------------------------------------
			Dim BG As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
			
			AddHandler BG.DoWork, AddressOf BG_DoWork
			AddHandler BG.RunWorkerCompleted, AddressOf BG_RunWorkerCompleted
			
			Dim ArgArray As New System.Collections.ArrayList
			ArgArray.Add(CRRep)
			ArgArray.Add(pQueryID)
			ArgArray.Add(sTypeMsg)
			ArgArray.Add(bDate)
			' The list order must match the e.Result positions 0 to 3 that BG_RunWorkerCompleted
			' reads.
			BG.RunWorkerAsync(ArgArray)
			
		Catch ex As Exception
			' A failure before the worker starts closes and disposes the report here, since the
			' completion handler will not run.
			If CRRep IsNot Nothing Then
				CRRep.Close()
				CRRep.Dispose()
			End If
			MessageBox.Show(ex.Message, My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End Try
	End Sub
	
	''' <summary>
	''' Turns the first date parameter into a string parameter with a fixed list of shortcuts and
	''' marks it "_Overridden". The completion handler keys on that mark. Returns True once a
	''' parameter is rewritten, False when the report has no date parameter or any step throws.
	''' </summary>
	Private Function ff_RedoParameters(ByRef prpt As ReportDocument) As Boolean
		Dim clsReportClientDocument As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
		Dim clsCrParamFieldDefinition As CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
		Dim arrDiscreteVals As System.Collections.ArrayList
		Dim sTextVal As String
		Dim clsCrParamDiscreteValues As CrystalDecisions.ReportAppServer.DataDefModel.Values
		Dim clsCrParamDiscreteTemp As CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
		Dim vDiscVal As Object
		Dim clsCrParamDiscCurVal As CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
		Dim I As Integer
		Dim bDateSet, bDateDone As Boolean
		Dim J, Cnt As Integer
		
		Try
			clsReportClientDocument = prpt.ReportClientDocument
			
			For J = 0 To clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Count - 1
				If clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(J).Type = CrystalDecisions.ReportAppServer.DataDefModel.CrFieldValueTypeEnum.crFieldValueTypeDateField Then
					Cnt = Cnt + 1
				End If
			Next J
			
			' With two or more date parameters, the range list is offered; with exactly one, the
			' single-date list is offered.
			If Cnt > 1 Then
				bDateSet = True
			End If
			
			For I = 0 To clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Count - 1 'this is the outerloop
				If clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(I).Type = CrystalDecisions.ReportAppServer.DataDefModel.CrFieldValueTypeEnum.crFieldValueTypeDateField Then
					' bDateDone is set only in the range case, so only the second and later date
					' parameters reach this branch. Each gets Today as a current value and the
					' same mark.
					If bDateDone = True Then
						clsCrParamDiscCurVal = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
						clsCrParamDiscCurVal.Value = Today
						clsReportClientDocument.DataDefController.ParameterFieldController.SetCurrentValue("", clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(I).Name, clsCrParamDiscCurVal)
						clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(I).Attributes.Add("_Overridden", "TRUE")
					Else
						clsCrParamFieldDefinition = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
						clsCrParamFieldDefinition.Name = clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(I).Name
						' The type becomes string so the shortcut text can be chosen as a value.
						clsCrParamFieldDefinition.Type = CrystalDecisions.ReportAppServer.DataDefModel.CrFieldValueTypeEnum.crFieldValueTypeStringField
						
						clsCrParamDiscreteValues = New CrystalDecisions.ReportAppServer.DataDefModel.Values
						arrDiscreteVals = New System.Collections.ArrayList
						
						sTextVal = "<B>This is a parameter driven report. Please provide additional parameters below to memorize this report.</B>"
						
						If bDateSet = True Then
							sTextVal = sTextVal & "<BR></BR>This report uses a date parameter that is provided by the user when the report is previewed."
							sTextVal = sTextVal & "To memorize this report, a broad scope date shortcut needs to be assigned as a filter to this report."
							sTextVal = sTextVal & "<BR></BR>"
							sTextVal = sTextVal & "For example, if you want to use this year to date as a filter, choose 'This Year to Date' range from the list below. "
							sTextVal = sTextVal & "A report memorized with this date shortcut will ascertain the Year To Date Range of the date the report "
							sTextVal = sTextVal & "is previewed/scheduled on and pass that range to the report as a filter."
							bDateDone = True
							arrDiscreteVals.Add("All Dates")
							arrDiscreteVals.Add("This Year to Date")
							arrDiscreteVals.Add("This Quarter to Date")
							arrDiscreteVals.Add("This Month to Date")
							arrDiscreteVals.Add("This Week to Date")
							arrDiscreteVals.Add("Today's Date")
							arrDiscreteVals.Add("Last Week")
							arrDiscreteVals.Add("Last Month")
							arrDiscreteVals.Add("Last Quarter")
							arrDiscreteVals.Add("Last Year")
							arrDiscreteVals.Add("Custom")
						Else
							sTextVal = sTextVal & "<BR></BR>This report uses a date parameter that is provided by the user when the report is previewed."
							sTextVal = sTextVal & "To memorize this report, a broad scope date shortcut needs to be assigned as a filter to this report."
							sTextVal = sTextVal & "<BR></BR>"
							sTextVal = sTextVal & "For example, if you want to use the last day of the month as a filter, choose 'Last Day of the Month' "
							sTextVal = sTextVal & "option from the below list. A report memorized with this date shortcut will ascertain the date of the "
							sTextVal = sTextVal & "last day of the month the report is previewed/scheduled on and pass that date to the report as a filter."
							arrDiscreteVals.Add("Last Day of the Month")
							arrDiscreteVals.Add("Last Weekend of the Month")
							arrDiscreteVals.Add("First Weekend of the Month")
							arrDiscreteVals.Add("Second Weekend of the Month")
							arrDiscreteVals.Add("Third Weekend of the Month")
							arrDiscreteVals.Add("Fourth Weekend of the Month")
							' Entries made only of dots separate groups in the list; choosing one
							' re-prompts, see BG_RunWorkerCompleted.
							arrDiscreteVals.Add("...")
							arrDiscreteVals.Add("1st of the Month")
							arrDiscreteVals.Add("2nd of the Month")
							arrDiscreteVals.Add("3rd of the Month")
							arrDiscreteVals.Add("4th of the Month")
							arrDiscreteVals.Add("5th of the Month")
							arrDiscreteVals.Add("6th of the Month")
							arrDiscreteVals.Add("7th of the Month")
							arrDiscreteVals.Add("8th of the Month")
							arrDiscreteVals.Add("9th of the Month")
							arrDiscreteVals.Add("10th of the Month")
							arrDiscreteVals.Add("11th of the Month")
							arrDiscreteVals.Add("12th of the Month")
							arrDiscreteVals.Add("13th of the Month")
							arrDiscreteVals.Add("14th of the Month")
							arrDiscreteVals.Add("15th of the Month")
							arrDiscreteVals.Add("16th of the Month")
							arrDiscreteVals.Add("17th of the Month")
							arrDiscreteVals.Add("18th of the Month")
							arrDiscreteVals.Add("19th of the Month")
							arrDiscreteVals.Add("20th of the Month")
							arrDiscreteVals.Add("21st of the Month")
							arrDiscreteVals.Add("22nd of the Month")
							arrDiscreteVals.Add("23rd of the Month")
							arrDiscreteVals.Add("24th of the Month")
							arrDiscreteVals.Add("25th of the Month")
							arrDiscreteVals.Add("26th of the Month")
							arrDiscreteVals.Add("27th of the Month")
							arrDiscreteVals.Add("28th of the Month")
							arrDiscreteVals.Add("29th of the Month")
							arrDiscreteVals.Add("30th of the Month")
							arrDiscreteVals.Add("31st of the Month")
							arrDiscreteVals.Add("....")
							arrDiscreteVals.Add("Sunday")
							arrDiscreteVals.Add("Monday")
							arrDiscreteVals.Add("Tuesday")
							arrDiscreteVals.Add("Wednesday")
							arrDiscreteVals.Add("Thursday")
							arrDiscreteVals.Add("Friday")
							arrDiscreteVals.Add("Saturday")
							arrDiscreteVals.Add(".....")
							arrDiscreteVals.Add("First Day of the Year")
							arrDiscreteVals.Add("Last Day of the Year")
							arrDiscreteVals.Add("......")
							arrDiscreteVals.Add("Custom")
						End If
						
						' Each shortcut becomes one default discrete value, in the order added.
						For Each vDiscVal In arrDiscreteVals
							clsCrParamDiscreteTemp = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
							clsCrParamDiscreteTemp.Value = vDiscVal
							clsCrParamDiscreteValues.Add(clsCrParamDiscreteTemp)
						Next
						
						clsCrParamFieldDefinition.Description = sTextVal
						clsCrParamFieldDefinition.DefaultValues = clsCrParamDiscreteValues
						' With custom and null values disallowed, the user must pick from the
						' list.
						clsCrParamFieldDefinition.AllowCustomCurrentValues = False
						clsCrParamFieldDefinition.AllowNullValue = False
						clsCrParamFieldDefinition.Attributes.Add("_Overridden", "TRUE")
						clsReportClientDocument.DataDefController.ParameterFieldController.Modify(clsReportClientDocument.DataDefController.DataDefinition.ParameterFields.Item(I), clsCrParamFieldDefinition)
						ff_RedoParameters = True
					End If
				End If
			Next I 'note that this for loop refers to the main outerloop
		Catch ex As Exception
			' A failure part way returns False even if a parameter was already modified, so the
			' caller then adds its own header text.
			ff_RedoParameters = False
		End Try
	End Function
	
	Private Sub btnPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrinter.Click
		Dim PrintDialog As PrintDialog = New PrintDialog
		Dim sMsg As String
		PrintDialog.AllowCurrentPage = False
		PrintDialog.AllowPrintToFile = False
		PrintDialog.AllowSelection = False
		PrintDialog.AllowSomePages = False
		PrintDialog.PrintToFile = False
		
		sMsg = PrintDialog.ShowDialog()
		' With Option Strict Off, the DialogResult is stored as text and compared numerically.
		' DialogResult.OK is 1, so only OK copies the chosen printer name into txtPrinter.
		If sMsg = 1 Then
			sMsg = PrintDialog.PrinterSettings.PrinterName
			txtPrinter.Text = sMsg
		End If
	End Sub
	
	Private Sub txtDiscrete1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDiscrete1.ValueChanged
		
	End Sub
	
	Private Sub cmbSQLDB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSQLDB.SelectedIndexChanged
		
	End Sub
End Class
