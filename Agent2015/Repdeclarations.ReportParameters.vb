' Prepares Crystal Reports documents before they are shown. One function loads a report file to
' check that a bracketed table.field name used as a filter exists among its database tables.
' Another turns each table of a filter DataSet into a hidden, discrete, multi-value report
' parameter with current values. A private routine rewrites date and currency formatting on fields
' and text in a report and its subreports. The parameter and formatting routines work on an
' already loaded ReportDocument through its ReportClientDocument, while the filter check loads and
' closes its own copy. The two functions report failure by returning False.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportAppServer.ClientDoc
Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports CrystalDecisions.ReportAppServer.DataDefModel

Partial Module Repdeclarations

    ''' <summary>
    ''' Loads the report, strips the outer brackets from FieldName, splits it at the first dot into
    ''' a table alias and a field name, then looks the field up among that table's data fields. The
    ''' result is True unless Find returns -1. If the report has no tables, the lookup is skipped
    ''' and iFieldIndex keeps its initial 0, so the result is True. Because FieldName is ByRef, the
    ''' caller's variable holds the stripped name afterwards.
    ''' </summary>
    Function ff_CheckFilterCrystalNET(ByRef ReportFile As String, ByRef FieldName As String, ByRef EasyName As String) As Boolean
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        'Name:          ff_CheckFilterCrystalNET
        '
        'Description:   This function checks if a field which is used in 
        '               filter is available in the report
        '
        'Parameters:    ByRef ReportFile As String, ByRef FieldName As String
        '
        'Returns:       True or False
        '
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        '+++ Start
        If FieldName = vbNullString Then
            ' vbNullString compares equal to both Nothing and an empty string here. Either one
            ' jumps straight to the exit, and the function returns its default False with no
            ' report loaded and no message.
            GoTo EXIT_FUNCTION
        End If
        '+++ End

        '+++ VB6 to VB.NET [OK] [7/24/2006 11:59:12 AM]
        On Error GoTo ERROR_HANDLER
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim iClientDoc As ISCDReportClientDocument
        Dim tables As CrystalDecisions.ReportAppServer.DataDefModel.Tables
        Dim iTable As CrystalDecisions.ReportAppServer.DataDefModel.Table
        Dim iIndex As Short
        Dim iFieldIndex As Short
        Dim strTableName As String
        Dim strFieldName As String

        ' A load failure goes to ERROR_HANDLER, which closes rpt and returns False.
        rpt.Load(ReportFile)

        iClientDoc = rpt.ReportClientDocument

        'Deletes the brackets in the field name
        FieldName = FieldName.Substring(1, FieldName.Length - 2)

        ' The stripped name must still contain text. A FieldName shorter than two characters makes
        ' the Substring above throw, which also ends in ERROR_HANDLER.
        If iClientDoc.DatabaseController.Database.Tables.Count > 0 Then
            'Finds the out table name
            iIndex = FieldName.IndexOf(".")
            ' The split is at the first dot. For {Projects.Name}, the stripped text Projects.Name
            ' gives iIndex 8, table alias Projects and field Name (start 9, length 13-8-1=4). With
            ' no dot, IndexOf returns -1 and Substring(0, -1) throws.
            strTableName = FieldName.Substring(0, iIndex)
            strFieldName = FieldName.Substring(iIndex + 1, FieldName.Length - iIndex - 1)

            'Selects all report tables
            tables = iClientDoc.DatabaseController.Database.Tables

            'Finds the needed table by its name 
            Dim defTable As Int16 = tables.FindByAlias(strTableName)
            ' The table is matched by its alias, so the filter text must use the alias the report
            ' gives the table.
            iTable = tables.Item(defTable)

            'Finds the needed field
            iFieldIndex = iTable.DataFields.Find(strFieldName, CrystalDecisions.ReportAppServer.DataDefModel.CrFieldDisplayNameTypeEnum.crFieldDisplayNameName, CrystalDecisions.ReportAppServer.DataDefModel.CeLocale.ceLocaleEnglish)

        End If

        ' A value of -1 means the field is not among the table's data fields. The user is told the
        ' filter will be ignored, with EasyName as the readable field name, and False lets the
        ' caller drop that filter.
        If iFieldIndex = -1 Then
            MessageBox.Show("The report cannot be filtered by '" & EasyName & "' field. This filter will be ignored. ", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ff_CheckFilterCrystalNET = False
        Else
            ff_CheckFilterCrystalNET = True
        End If

        ' The report was loaded only for this check, so it is closed on the normal path before
        ' returning.
        rpt.Close()
        rpt = Nothing

        Exit Function
ERROR_HANDLER:
        ' Any runtime error after the On Error line lands here. The message shows the VB error
        ' number and text, the report is closed if it exists, and control falls through to
        ' EXIT_FUNCTION, so the function returns False.
        MessageBox.Show(Err.Number & " " & Err.Description & ".", My.Resources.ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        If rpt IsNot Nothing Then rpt.Close()

EXIT_FUNCTION:
    End Function

    ''' <summary>
    ''' Each DataTable in pDSFilters becomes one report parameter. Every table needs at least one
    ''' row, because row 0 of its last three columns holds the parameter name suffix (Count-3), the
    ''' range flag (Count-2) and the numeric flag (Count-1). The value columns come first. The
    ''' function returns True after all tables are applied, and False when the row limit check exits
    ''' early or any exception reaches the Catch.
    ''' </summary>
    Function gp_SetParameters_RASAPI(ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal pDSFilters As DataSet) As Boolean

        Dim m_iNewArea_top As Integer
        Dim dtFilters As DataTable
        Dim f As CrystalDecisions.CrystalReports.Engine.FieldObject
        Dim k, iArea As Integer
        Dim bRangeFilter As Boolean
        Dim discreteVal As CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
        Dim paramName As String
        Dim paramField As CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
        Dim lTableIndex, lColumnIndex, lRange As Integer
        Dim rangeVals As CrystalDecisions.ReportAppServer.DataDefModel.Values
        Dim bIsNumeric As Boolean

        Dim g As Guid
        ' Each object is created new; the Guid before it names its COM class.
        g = New Guid("59014BBC-B7AC-4320-95D1-8CE01872C196")
        paramField = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
        g = New Guid("DE663703-0A3B-4A9E-85C1-785C3FD8C61A")
        discreteVal = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue
        g = New Guid("BCAEDADC-7B32-4A0D-B01F-D220B34B7EA9")
        rangeVals = New CrystalDecisions.ReportAppServer.DataDefModel.Values

        dtFilters = New DataTable

        Dim iClientDoc As ISCDReportClientDocument

        Try
            iClientDoc = rpt.ReportClientDocument

            ' Each pass creates a new ParameterField and Values object, so current values never
            ' carry over from one filter table to the next.
            For lTableIndex = 0 To pDSFilters.Tables.Count - 1
                g = New Guid("59014BBC-B7AC-4320-95D1-8CE01872C196")
                paramField = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterField
                g = New Guid("BCAEDADC-7B32-4A0D-B01F-D220B34B7EA9")
                rangeVals = New CrystalDecisions.ReportAppServer.DataDefModel.Values

                ' For example, a table with columns Code, Name, Id, IsRange, IsNumeric whose first
                ' row has 7 in Id yields the parameter name PARAM7. The suffix is read only from
                ' row 0.
                paramName = "PARAM" & pDSFilters.Tables(lTableIndex).Rows(0).Item(pDSFilters.Tables(lTableIndex).Columns.Count - 3).ToString


                'Set new parameter
                paramField.AllowCustomCurrentValues = True
                paramField.AllowNullValue = False
                paramField.Description = "BRINOMEX_RUNTIME_PARAMETER"
                ' The parameter is a discrete report parameter that accepts custom values but not
                ' null. Both type branches below allow multiple values, so every row can become a
                ' current value.
                paramField.ParameterType = CrParameterFieldTypeEnum.crParameterFieldTypeReportParameter
                paramField.ValueRangeKind = CrParameterValueRangeKindEnum.crParameterValueRangeKindDiscrete
                paramField.Name = paramName

                ' The text in row 0 of the last column must convert to Boolean, such as True or
                ' False, or the conversion throws into the Catch. Only the field type differs
                ' between the two branches.
                bIsNumeric = CType(pDSFilters.Tables(lTableIndex).Rows(0).Item(pDSFilters.Tables(lTableIndex).Columns.Count - 1).ToString, Boolean)
                If Not bIsNumeric Then
                    paramField.Type = CrFieldValueTypeEnum.crFieldValueTypeStringField
                    paramField.AllowMultiValue = True
                Else
                    paramField.Type = CrFieldValueTypeEnum.crFieldValueTypeNumberField
                    paramField.AllowMultiValue = True
                End If


                '+++ VB6 to VB.NET [OK] [3/3/2013 3:16:13 PM]


                'Hide parameter value from user
                For iArea = 0 To rpt.ReportDefinition.Areas.Count - 1
                    ' This records the height of section 0 of a Detail area before the parameter
                    ' is added. The loop does not exit early, so with several Detail areas the
                    ' last one's height is kept.
                    If rpt.ReportDefinition.Areas.Item(iArea).Kind = AreaSectionKind.Detail Then
                        m_iNewArea_top = rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).Height
                    End If
                Next

                ' The parameter is first registered and then appended as a result field at the
                ' current end of the result fields. The loop below then looks for a field object
                ' bound to it in the detail section.
                iClientDoc.DataDefController.ParameterFieldController.Add(paramField)
                iClientDoc.DataDefController.ResultFieldController.Add(iClientDoc.DataDefController.DataDefinition.ResultFields.Count, paramField)

                For iArea = 0 To rpt.ReportDefinition.Areas.Count - 1
                    If rpt.ReportDefinition.Areas.Item(iArea).Kind = AreaSectionKind.Detail Then
                        For k = 0 To rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Count - 1
                            If rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k).Kind = ReportObjectKind.FieldObject Then
                                f = CType(rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k), CrystalDecisions.CrystalReports.Engine.FieldObject)
                                ' Only field objects in section 0 of the first Detail area whose
                                ' data source name equals paramName are hidden. Each is
                                ' suppressed, moved to the top and shrunk to zero width and
                                ' height.
                                If f.DataSource.Name = paramName Then
                                    rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k).ObjectFormat.EnableSuppress = True
                                    rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k).Top = 0
                                    rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k).Width = 0
                                    rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).ReportObjects.Item(k).Height = 0
                                End If
                            End If
                        Next
                        ' The section height is reset to the value recorded before the add, so the
                        ' hidden field leaves the detail layout height unchanged. Exit For stops
                        ' after the first Detail area.
                        rpt.ReportDefinition.Areas.Item(iArea).Sections.Item(0).Height = m_iNewArea_top
                        Exit For
                    End If
                Next

                ' dtFilters refers to the DataSet's own table, not a copy, so the Dispose below
                ' acts on the caller's table.
                dtFilters = pDSFilters.Tables(lTableIndex)
                ' The range flag in row 0 of the second-to-last column chooses which column
                ' supplies values: column 1 for a range filter, column 0 otherwise. With IsRange
                ' True, every row's second column becomes a value.
                bRangeFilter = CType(pDSFilters.Tables(lTableIndex).Rows(0).Item(pDSFilters.Tables(lTableIndex).Columns.Count - 2).ToString, Boolean)
                If bRangeFilter Then
                    lRange = 1
                Else
                    'if not range filter - first column
                    lRange = 0
                End If
                'Set parameter value

                If Not bIsNumeric Then
                    ' For string parameters, this exit applies when the data provider setting,
                    ' trimmed and upper-cased, matches the name tested here and the table has more
                    ' than 250 rows. The method then disposes the table, closes the client
                    ' document and returns False without setting values, and later tables are not
                    ' processed. A table of exactly 250 rows still goes through.
                    If GenDeclerations.gs_DataProvider.Trim.ToUpper = "JET" AndAlso dtFilters.Rows.Count > 250 Then
                        dtFilters.Dispose()
                        iClientDoc.Close()
                        gp_SetParameters_RASAPI = False
                        Exit Function
                    End If
                    ' Each row adds one discrete value, taken as text from the chosen column.
                    ' Duplicate rows are added as they come.
                    For lColumnIndex = 0 To dtFilters.Rows.Count - 1
                        g = New Guid("DE663703-0A3B-4A9E-85C1-785C3FD8C61A")
                        discreteVal = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue

                        '+++ VB6 to VB.NET [OK] [3/3/2013 3:20:17 PM]
                        discreteVal.Value = dtFilters.Rows(lColumnIndex).Item(lRange).ToString
                        rangeVals.Add(discreteVal)
                    Next
                    ' All collected values are set in one call as the parameter's current values.
                    iClientDoc.DataDefController.ParameterFieldController.SetCurrentValues("", paramName, rangeVals)
                Else
                    ' Numeric values go through CInt of the text, so 12.5 becomes 12 and 13.5
                    ' becomes 14 by banker's rounding. Text that is not a number throws into the
                    ' Catch.
                    For lColumnIndex = 0 To dtFilters.Rows.Count - 1
                        g = New Guid("DE663703-0A3B-4A9E-85C1-785C3FD8C61A")
                        discreteVal = New CrystalDecisions.ReportAppServer.DataDefModel.ParameterFieldDiscreteValue

                        '+++ VB6 to VB.NET [OK] [3/3/2013 3:20:53 PM]
                        discreteVal.Value = CInt(dtFilters.Rows(lColumnIndex).Item(lRange).ToString)
                        rangeVals.Add(discreteVal)
                    Next
                    iClientDoc.DataDefController.ParameterFieldController.SetCurrentValues("", paramName, rangeVals)
                End If


            Next lTableIndex

            ' True is returned only after every table in the DataSet has been turned into a
            ' parameter.
            gp_SetParameters_RASAPI = True
            Exit Function

        Catch ex As Exception
            ' The exception is passed to gp_ExceptionHandler, and the function returns its default
            ' False. Parameters added before the failure stay on the report.
            gp_ExceptionHandler(ex, False, "BillQuick Agent", True)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Walks every report object of the loaded report and of each subreport object found in it.
    ''' Currency fields get a trailing, floating currency symbol. Date and date-time fields show
    ''' day.month.year with leading zeros, a four-digit year and the date part only, so a day of 5
    ''' in month 3 shows as 05.03. followed by the year. All edits go through the client document's
    ''' ReportObjectController.
    ''' </summary>
    Private Sub gp_AdaptFinnishInvoices(ByRef prpt As ReportDocument)

        Dim reportObjects As CrystalDecisions.ReportAppServer.ReportDefModel.ReportObjects
        Dim reportObject As CrystalDecisions.ReportAppServer.ReportDefModel.ReportObject
        Dim fieldObject As CrystalDecisions.ReportAppServer.ReportDefModel.FieldObject
        Dim iClientDoc As ISCDReportClientDocument
        Dim pg As CrystalDecisions.ReportAppServer.ReportDefModel.Paragraph
        Dim pgs As CrystalDecisions.ReportAppServer.ReportDefModel.Paragraphs
        Dim pt As CrystalDecisions.ReportAppServer.ReportDefModel.TextObject
        Dim pe As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphElement
        Dim pes As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphElements
        Dim pfe As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphFieldElement

        Dim reportObjectsSub As CrystalDecisions.ReportAppServer.ReportDefModel.ReportObjects
        Dim reportObjectSub As CrystalDecisions.ReportAppServer.ReportDefModel.ReportObject
        Dim fieldObjectSub As CrystalDecisions.ReportAppServer.ReportDefModel.FieldObject
        Dim pgSub As CrystalDecisions.ReportAppServer.ReportDefModel.Paragraph
        Dim pgsSub As CrystalDecisions.ReportAppServer.ReportDefModel.Paragraphs
        Dim ptSub As CrystalDecisions.ReportAppServer.ReportDefModel.TextObject
        Dim peSub As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphElement
        Dim pesSub As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphElements
        Dim pfeSub As CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphFieldElement
        Dim subReportObj As CrystalDecisions.ReportAppServer.ReportDefModel.SubreportObject
        Dim subReport As CrystalDecisions.ReportAppServer.Controllers.SubreportClientDocument

        Try
            iClientDoc = prpt.ReportClientDocument

            reportObjects = iClientDoc.ReportDefController.ReportObjectController.GetAllReportObjects
            For Each reportObject In reportObjects
                If reportObject.Kind = CrReportObjectKindEnum.crReportObjectKindField Then
                    'Make Fields Paramaterized
                    fieldObject = CType(reportObject, CrystalDecisions.ReportAppServer.ReportDefModel.FieldObject)
                    ' Only currency and date or date-time fields are changed, and other field
                    ' types are left as they are. Each edit is committed with Modify, which passes
                    ' the edited object as both the old and the new version.
                    If fieldObject.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeCurrencyField Then
                        fieldObject.FieldFormat.NumericFormat.CurrencyPosition = CrCurrencyPositionFormatEnum.crCurrencyPositionFormatTrailingCurrencyInsideNegative
                        fieldObject.FieldFormat.NumericFormat.CurrencySymbolFormat = CrCurrencySymbolTypeEnum.crCurrencySymbolTypeFloatingSymbol

                        '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:22 PM]
                        iClientDoc.ReportDefController.ReportObjectController.Modify(fieldObject, fieldObject)
                    ElseIf fieldObject.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeDateField Or fieldObject.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeDateTimeField Then
                        ' The order is day, month, four-digit year, separated by dots and not
                        ' using system defaults. The date-time order set below keeps only the date
                        ' part of date-time values.
                        fieldObject.FieldFormat.DateFormat.DateFirstSeparator = "."
                        fieldObject.FieldFormat.DateFormat.DateSecondSeparator = "."
                        fieldObject.FieldFormat.DateFormat.DayFormat = CrDayFormatEnum.crDayFormatLeadingZeroNumericDay
                        fieldObject.FieldFormat.DateFormat.YearFormat = CrystalDecisions.ReportAppServer.ReportDefModel.CrYearFormatEnum.crYearFormatLongYear
                        fieldObject.FieldFormat.DateFormat.MonthFormat = CrMonthFormatEnum.crMonthFormatLeadingZeroNumericMonth
                        fieldObject.FieldFormat.DateFormat.DateOrder = CrDateOrderEnum.crDateOrderDayMonthYear
                        fieldObject.FieldFormat.DateFormat.SystemDefaultType = CrDateSystemDefaultTypeEnum.crDateSystemDefaultTypeNotUsingDefaults

                        fieldObject.FieldFormat.DateTimeFormat.DateTimeOrder = CrDateTimeOrderEnum.crDateTimeOrderDateOnly

                        '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:54 PM]
                        iClientDoc.ReportDefController.ReportObjectController.Modify(fieldObject, fieldObject)
                    End If
                ElseIf reportObject.Kind = CrReportObjectKindEnum.crReportObjectKindText Then
                    'Make Formulas Paramaterized
                    pt = CType(reportObject, CrystalDecisions.ReportAppServer.ReportDefModel.TextObject)
                    pgs = pt.Paragraphs
                    For Each pg In pgs
                        pes = pg.ParagraphElements
                        For Each pe In pes
                            If pe.Kind = CrParagraphElementKindEnum.crParagraphElementKindField Then
                                ' Every field element in every paragraph gets both the date and
                                ' the currency settings, whatever its value type. Modify is called
                                ' for the whole text object once per field element.
                                pfe = CType(pe, CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphFieldElement)
                                pfe.FieldFormat.DateFormat.DateFirstSeparator = "."
                                pfe.FieldFormat.DateFormat.DateSecondSeparator = "."
                                pfe.FieldFormat.DateFormat.DayFormat = CrDayFormatEnum.crDayFormatLeadingZeroNumericDay
                                pfe.FieldFormat.DateFormat.YearFormat = CrystalDecisions.ReportAppServer.ReportDefModel.CrYearFormatEnum.crYearFormatLongYear
                                pfe.FieldFormat.DateFormat.MonthFormat = CrMonthFormatEnum.crMonthFormatLeadingZeroNumericMonth
                                pfe.FieldFormat.DateFormat.SystemDefaultType = CrDateSystemDefaultTypeEnum.crDateSystemDefaultTypeNotUsingDefaults
                                pfe.FieldFormat.DateTimeFormat.DateTimeOrder = CrDateTimeOrderEnum.crDateTimeOrderDateOnly
                                pfe.FieldFormat.DateFormat.DateOrder = CrDateOrderEnum.crDateOrderDayMonthYear
                                pfe.FieldFormat.NumericFormat.CurrencyPosition = CrCurrencyPositionFormatEnum.crCurrencyPositionFormatTrailingCurrencyInsideNegative
                                pfe.FieldFormat.NumericFormat.CurrencySymbolFormat = CrCurrencySymbolTypeEnum.crCurrencySymbolTypeFloatingSymbol

                                '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:42 PM]
                                iClientDoc.ReportDefController.ReportObjectController.Modify(pt, pt)
                            End If
                        Next pe
                    Next pg
                ElseIf reportObject.Kind = CrReportObjectKindEnum.crReportObjectKindSubreport Then
                    subReportObj = CType(reportObject, CrystalDecisions.ReportAppServer.ReportDefModel.SubreportObject)
                    ' The subreport is fetched by name, and its objects are edited through the
                    ' subreport's own ReportDefController rather than the main one. Only objects
                    ' directly in that subreport are visited.
                    subReport = iClientDoc.SubreportController.GetSubreport(subReportObj.SubreportName)
                    reportObjectsSub = subReport.ReportDefController.ReportObjectController.GetAllReportObjects
                    For Each reportObjectSub In reportObjectsSub
                        If reportObjectSub.Kind = CrReportObjectKindEnum.crReportObjectKindField Then
                            'Make Fields Paramaterized
                            fieldObjectSub = CType(reportObjectSub, CrystalDecisions.ReportAppServer.ReportDefModel.FieldObject)
                            ' Same currency and date rules as the main report fields above,
                            ' committed through the subreport's controller.
                            If fieldObjectSub.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeCurrencyField Then
                                fieldObjectSub.FieldFormat.NumericFormat.CurrencyPosition = CrCurrencyPositionFormatEnum.crCurrencyPositionFormatTrailingCurrencyInsideNegative
                                fieldObjectSub.FieldFormat.NumericFormat.CurrencySymbolFormat = CrCurrencySymbolTypeEnum.crCurrencySymbolTypeFloatingSymbol

                                '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:42 PM]
                                subReport.ReportDefController.ReportObjectController.Modify(fieldObjectSub, fieldObjectSub)
                            ElseIf fieldObjectSub.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeDateField Or fieldObjectSub.FieldValueType = CrFieldValueTypeEnum.crFieldValueTypeDateTimeField Then
                                fieldObjectSub.FieldFormat.DateFormat.DateFirstSeparator = "."
                                fieldObjectSub.FieldFormat.DateFormat.DateSecondSeparator = "."
                                fieldObjectSub.FieldFormat.DateFormat.DayFormat = CrDayFormatEnum.crDayFormatLeadingZeroNumericDay
                                fieldObjectSub.FieldFormat.DateFormat.YearFormat = CrystalDecisions.ReportAppServer.ReportDefModel.CrYearFormatEnum.crYearFormatLongYear
                                fieldObjectSub.FieldFormat.DateFormat.MonthFormat = CrMonthFormatEnum.crMonthFormatLeadingZeroNumericMonth
                                fieldObjectSub.FieldFormat.DateFormat.DateOrder = CrDateOrderEnum.crDateOrderDayMonthYear
                                fieldObjectSub.FieldFormat.DateFormat.SystemDefaultType = CrDateSystemDefaultTypeEnum.crDateSystemDefaultTypeNotUsingDefaults

                                fieldObjectSub.FieldFormat.DateTimeFormat.DateTimeOrder = CrDateTimeOrderEnum.crDateTimeOrderDateOnly

                                '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:54 PM]
                                subReport.ReportDefController.ReportObjectController.Modify(fieldObjectSub, fieldObjectSub)
                            End If
                        ElseIf reportObjectSub.Kind = CrReportObjectKindEnum.crReportObjectKindText Then
                            'Make Formulas Paramaterized
                            ptSub = CType(reportObjectSub, CrystalDecisions.ReportAppServer.ReportDefModel.TextObject)
                            pgsSub = ptSub.Paragraphs
                            For Each pgSub In pgsSub
                                pesSub = pgSub.ParagraphElements
                                For Each peSub In pesSub
                                    If peSub.Kind = CrParagraphElementKindEnum.crParagraphElementKindField Then
                                        ' As in the main report, each field element in a subreport
                                        ' text object gets both date and currency settings.
                                        pfeSub = CType(peSub, CrystalDecisions.ReportAppServer.ReportDefModel.ParagraphFieldElement)
                                        pfeSub.FieldFormat.DateFormat.DateFirstSeparator = "."
                                        pfeSub.FieldFormat.DateFormat.DateSecondSeparator = "."
                                        pfeSub.FieldFormat.DateFormat.DayFormat = CrDayFormatEnum.crDayFormatLeadingZeroNumericDay
                                        pfeSub.FieldFormat.DateFormat.YearFormat = CrystalDecisions.ReportAppServer.ReportDefModel.CrYearFormatEnum.crYearFormatLongYear
                                        pfeSub.FieldFormat.DateFormat.MonthFormat = CrMonthFormatEnum.crMonthFormatLeadingZeroNumericMonth
                                        pfeSub.FieldFormat.DateFormat.SystemDefaultType = CrDateSystemDefaultTypeEnum.crDateSystemDefaultTypeNotUsingDefaults
                                        pfeSub.FieldFormat.DateTimeFormat.DateTimeOrder = CrDateTimeOrderEnum.crDateTimeOrderDateOnly
                                        pfeSub.FieldFormat.DateFormat.DateOrder = CrDateOrderEnum.crDateOrderDayMonthYear
                                        pfeSub.FieldFormat.NumericFormat.CurrencyPosition = CrCurrencyPositionFormatEnum.crCurrencyPositionFormatTrailingCurrencyInsideNegative
                                        pfeSub.FieldFormat.NumericFormat.CurrencySymbolFormat = CrCurrencySymbolTypeEnum.crCurrencySymbolTypeFloatingSymbol

                                        '$$$+++ VB6 to VB.NET [OK] [8/30/2011 1:31:42 PM]
                                        subReport.ReportDefController.ReportObjectController.Modify(ptSub, ptSub)
                                    End If
                                Next peSub
                            Next pgSub
                        End If
                    Next reportObjectSub
                End If
            Next reportObject

        Catch ex As Exception
            ' Any exception ends the walk without a message. Objects already modified keep their
            ' new formatting, and the rest stay unchanged.
            Exit Sub
        End Try

    End Sub

End Module
