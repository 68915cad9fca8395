' Fills a Crystal Reports document's parameters from values saved in AGSTable, and turns stored
' date shortcut phrases into concrete dates relative to today. fp_SendCrystalParam reads the saved
' rows whose names start with the query ID. It resolves date values through
' gp_selStaticDateWrapper or ff_MakeDateLiteral, pushes each value into the report's parameter
' controller and, when printing, deletes those rows afterwards. Both routines swallow exceptions:
' the loader closes its reader and stops, and the date builder falls back to today.
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.DateAndTime
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

Partial Module Repdeclarations


    ''' <summary>
    ''' Each stored value holds the report parameter name and its value separated by Chr(254), with
    ''' an optional third part that marks the value as a date shortcut.
    ''' </summary>
    Private Sub fp_SendCrystalParam(ByRef pRpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal pQueryID As String, ByVal pIsPrint As Boolean)
        Dim xRd As OleDbDataReader = Nothing
        Try
            Dim xCmd As New OleDbCommand
            xCmd.Connection = ConAG
            Dim xSQLString As String
            ' Doubling single quotes keeps pQueryID inside the SQL literal, and INSTR(...) = 1 is
            ' a prefix test: "Q7" matches "Q7_From" but not "XQ7_From" or "Q70_From".
            xSQLString = "SELECT ParamName,ParamValue FROM AGSTable WHERE INSTR(ParamName,'" & Replace(pQueryID, "'", "''") & "_') = 1 ;"
            xCmd.CommandText = xSQLString

            xRd = xCmd.ExecuteReader
            Dim xRptDoc As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
            Dim xParam() As String
            Dim EndDate As Date
            Dim StartDate As Date
            If xRd.HasRows Then
                ' The report client document is fetched only when there is at least one row to
                ' apply.
                xRptDoc = pRpt.ReportClientDocument
                While xRd.Read
                    Dim xParamStr As String = xRd.Item("ParamValue").ToString
                    xParam = xParamStr.Split(Chr(254))
                    ' Three parts mean name, date shortcut and selector. START sends StartDate and
                    ' END sends EndDate after the wrapper call, and any other selector converts
                    ' the shortcut alone. The resulting Date is stored back into the string array,
                    ' so it is sent in string form.
                    If xParam.Length = 3 Then
                        gp_selStaticDateWrapper(xParam(1), StartDate, EndDate, xRd, Nothing)
                        If xParam(2) = "START" Then
                            xParam(1) = StartDate
                        ElseIf xParam(2) = "END" Then
                            xParam(1) = EndDate
                        Else
                            xParam(1) = ff_MakeDateLiteral(xParam(1))
                        End If
                    End If
                    ' With fewer than two parts, reading xParam(1) throws, and the catch ends the
                    ' whole load.
                    xRptDoc.DataDefController.ParameterFieldController.SetCurrentValue("", xParam(0), xParam(1))
                End While
            End If
            ' The reader is closed before the delete so the shared ConAG connection is free to run
            ' another command.
            xRd.Close()
            ' Without printing, the saved rows stay in AGSTable and are read again next time.
            If pIsPrint Then
                ' This uses the same INSTR filter as the select, so it removes exactly the rows
                ' just read.
                xSQLString = "DELETE FROM AGSTable WHERE INSTR(ParamName,'" & Replace(pQueryID, "'", "''") & "_') = 1 ;"
                gf_ExecuteQuery(xSQLString, ConAG)
            End If
        Catch ex As Exception
            ' Values already set stay on the report, and the delete is skipped when the failure
            ' comes before it.
            If xRd IsNot Nothing AndAlso Not xRd.IsClosed Then xRd.Close()
        End Try
    End Sub

    ''' <summary>
    ''' An unrecognised phrase, or a week-start name that matches no weekday, leaves xMakeDate at
    ''' its default Date value, and that value is returned. Any exception returns Today instead.
    ''' </summary>
    Private Function ff_MakeDateLiteral(ByVal pDateShorcut As String) As Date
        Try
            Dim xMakeDate As Date
            Dim xDateValue As Date
            Dim xRefDate As Date
            Select Case pDateShorcut
                Case "Last Day of the Month"
                    ' The first of next month minus one day gives the last day, so a 30-day month
                    ' yields the 30th.
                    xRefDate = DateAdd(DateInterval.Month, 1, New Date(Today.Year, Today.Month, 1))
                    xMakeDate = DateAdd(DateInterval.Day, -1, xRefDate)
                Case "Last Weekend of the Month"
                    Dim xWeekStartDay As String
                    ' gs_WeekDay names the day weeks start on, and an empty value means SUNDAY. It
                    ' is compared with the uppercased WeekdayName, so it must be spelled the same
                    ' way.
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = DateAdd(DateInterval.Month, 1, New Date(Today.Year, Today.Month, 1))
                    xRefDate = DateAdd(DateInterval.Day, -1, xRefDate)
                    ' Walking back up to seven days from the month's last day always reaches each
                    ' weekday once. The result is the day before the last week start: with Sunday
                    ' starts and the last Sunday on the 27th, it is the 26th.
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, -xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            xMakeDate = DateAdd(DateInterval.Day, -1, xDateValue)
                            Exit For
                        End If
                    Next
                Case "First Weekend of the Month"
                    Dim xWeekStartDay As String
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = New Date(Today.Year, Today.Month, 1)
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            ' This is the day before the first week start on or after the 1st. If
                            ' the 1st is itself that day, the result falls on the previous month's
                            ' last day.
                            xMakeDate = DateAdd(DateInterval.Day, -1, xDateValue)
                            Exit For
                        End If
                    Next
                Case "Second Weekend of the Month"
                    Dim xWeekStartDay As String
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = New Date(Today.Year, Today.Month, 1)
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            ' Six days after the first week start is the end of that week: a first
                            ' Sunday on the 3rd gives the 9th.
                            xMakeDate = DateAdd(DateInterval.Day, 6, xDateValue)
                            Exit For
                        End If
                    Next
                Case "Third Weekend of the Month"
                    Dim xWeekStartDay As String
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = New Date(Today.Year, Today.Month, 1)
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            ' Thirteen days after the first week start gives the 16th in the same
                            ' example.
                            xMakeDate = DateAdd(DateInterval.Day, 13, xDateValue)
                            Exit For
                        End If
                    Next
                Case "Fourth Weekend of the Month"
                    Dim xWeekStartDay As String
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = New Date(Today.Year, Today.Month, 1)
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            ' Twenty days after the first week start gives the 23rd in the same
                            ' example.
                            xMakeDate = DateAdd(DateInterval.Day, 20, xDateValue)
                            Exit For
                        End If
                    Next
                Case "1st of the Month", "2nd of the Month", "3rd of the Month", "4th of the Month", "5th of the Month", "6th of the Month", "7th of the Month", "8th of the Month", "9th of the Month", "10th of the Month", "11th of the Month", "12th of the Month", "13th of the Month", "14th of the Month", "15th of the Month", "16th of the Month", "17th of the Month", "18th of the Month", "19th of the Month", "20th of the Month", "21st of the Month", "22nd of the Month", "23rd of the Month", "24th of the Month", "25th of the Month", "26th of the Month", "27th of the Month", "28th of the Month", "29th of the Month", "30th of the Month", "31st of the Month"
                    Dim xTempDate As String
                    Dim xDateDay As Integer
                    ' "1st" yields "1s", which is not numeric, so one digit is read, while "10th"
                    ' yields "10".
                    If IsNumeric(pDateShorcut.Substring(0, 2)) Then
                        xDateDay = pDateShorcut.Substring(0, 2)
                    Else
                        xDateDay = pDateShorcut.Substring(0, 1)
                    End If
                    xTempDate = Today.Year & "," & Today.Month & "," & xDateDay
                    ' A day past the month's end is lowered until the string forms a valid date,
                    ' so "31st" in a 30-day month gives the 30th.
                    If Not IsDate(xTempDate) Then
                        Dim xCnt As Integer = 0
                        While Not IsDate(xTempDate)
                            xCnt += 1
                            xTempDate = Today.Year & "," & Today.Month & "," & (xDateDay - xCnt)
                        End While
                        xMakeDate = New Date(Today.Year, Today.Month, xDateDay - xCnt)
                    Else
                        xMakeDate = New Date(Today.Year, Today.Month, xDateDay)
                    End If
                Case "Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"
                    Dim xWeekStartDay As String
                    xWeekStartDay = gs_WeekDay
                    If xWeekStartDay = "" Then
                        xWeekStartDay = "SUNDAY"
                    End If
                    xRefDate = New Date(Today.Year, Today.Month, 1)
                    For xCnt = 0 To 7
                        xDateValue = DateAdd(DateInterval.Day, xCnt, xRefDate)
                        If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = xWeekStartDay Then
                            ' The DateDiff from xDateValue cancels its own offset, so the result
                            ' is Today plus seven minus today's Sunday-based weekday number. That
                            ' is the Saturday ending today's week: on a Wednesday (4) it is three
                            ' days ahead. Nothing is set unless gs_WeekDay matches a weekday
                            ' first.
                            xMakeDate = DateAdd(DateInterval.Day, DateDiff(DateInterval.Day, xDateValue, Today, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + (7 - Weekday(Today, FirstDayOfWeek.Sunday)), xDateValue)
                            ' Stepping back from that Saturday to the named day keeps the result
                            ' inside today's Sunday-to-Saturday week: "Monday" on a Wednesday
                            ' gives two days earlier.
                            For xWeekCnt = 0 To 7
                                xDateValue = DateAdd(DateInterval.Day, -xWeekCnt, xMakeDate)
                                If WeekdayName(Weekday(xDateValue), , FirstDayOfWeek.Sunday).ToUpper = pDateShorcut.ToUpper Then
                                    xMakeDate = xDateValue
                                    Exit For
                                End If
                            Next
                            Exit For
                        End If
                    Next
                Case "First Day of the Year"
                    xMakeDate = New Date(Today.Year, 1, 1)
                Case "Last Day of the Year"
                    xMakeDate = New Date(Today.Year, 12, 31)
            End Select
            ff_MakeDateLiteral = xMakeDate
        Catch ex As Exception
            ' Today is the fallback for any failure while building the date.
            ff_MakeDateLiteral = Today
        End Try

    End Function

End Module
