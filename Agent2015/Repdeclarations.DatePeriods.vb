' Turns a named reporting period such as "This Month", "Last Fiscal Quarter" or "As Of Last Year"
' into a start date and an end date, written back through the two ByRef Object parameters. Before
' choosing a branch, it reads the default week-start day and the company's fiscal-year start
' through the open connection; the week branches use the first and the fiscal branches use the
' second. Most branches store short-date strings from FormatDateTime, while some store Date values
' instead, for example the "As Of" end date or the "This Year" end date. A frequency that matches
' no branch gets a fixed 1900–2020 range.
Partial Module Repdeclarations
    Public Sub gp_selStaticDate(ByVal Ps_Freq As String, ByRef ld_StaticStartDate As Object, ByRef ld_StaticEndDate As Object, ByRef conn As OleDb.OleDbConnection)

        Dim ls_Day, ls_CoFy As String
        Dim ldt_Date As DateTime
        Dim li_Day As Integer
        Dim WeekStartDate As String
        ' A blank frequency is treated as today's date, so both outputs become today.
        If Ps_Freq = "" Then Ps_Freq = "Today's Date"

        WeekStartDate = "1"
        WeekStartDate = gf_GetDefaultWeekBeginDay(conn)

        Try
            ' Falls back to "1" when the stored week-start day is blank or not numeric, because
            ' the week branches convert this text to FirstDayOfWeek, where 1 is Sunday.
            If WeekStartDate = "" Then
                WeekStartDate = "1"
            ElseIf Not IsNumeric(WeekStartDate) Then
                WeekStartDate = "1"
            End If
        Catch ex As Exception

        End Try

        'Fiscal Year Start Date
        ls_CoFy = gf_ExecuteQueryScalar("SELECT MAX(CoFYBeginDate) FROM Company", conn)

        ' MAX picks the latest CoFYBeginDate in Company. Every fiscal branch parses the converted
        ' result as a Date, so it must be date text when one of those branches runs.
        ls_CoFy = gf_GetCurrentFiscalYearStartDate(ls_CoFy)

        ' 1 Jan 1970 serves as the open-ended start date of every "As Of" range.
        ldt_Date = New DateTime(1970, 1, 1)


        ' Branch matching ignores case and surrounding spaces, so " this month " selects the "THIS
        ' MONTH" branch.
        Dim Ps_FreqUpper As String = Trim(UCase(Ps_Freq))

        If Ps_FreqUpper = "THIS MONTH" Then

            ' Stepping back Day-1 days gives the first of the month, e.g. 17 Aug → 1 Aug. Adding a
            ' month and subtracting a day then gives 31 Aug.
            ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.Day + 1, Today)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)

            ld_StaticEndDate = DateAdd(DateInterval.Month, 1, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)
            ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)


        ElseIf Ps_FreqUpper = "THIS WEEK" Then

            ' Weekday counts from the configured first day, 1 to 7. On a Wednesday with a Sunday
            ' week start, li_Day is 4, so the start is today-3 (Sunday) and the end is start+6
            ' (Saturday).
            li_Day = Weekday(Now, CType(WeekStartDate, FirstDayOfWeek))
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)
            ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -li_Day + 1, ld_StaticEndDate), DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(DateAdd(DateInterval.Day, +6, ld_StaticStartDate), DateFormat.ShortDate)


        ElseIf Ps_FreqUpper = "THIS QUARTER" Then

            Dim li_Month1 As Short

            ' li_Month1 is the month's position inside its calendar quarter, from 1 to 3. For
            ' example, August gives 8 Mod 3 = 2, and June gives 0, which becomes 3.
            If Today.Month > 3 Then
                li_Month1 = Today.Month Mod 3
            Else
                li_Month1 = Today.Month
            End If

            If li_Month1 = 0 Then li_Month1 = 3

            ' For 17 Aug, going back one month gives 17 Jul and then 1 Jul. Adding 3 months minus
            ' a day gives 30 Sep.
            ld_StaticStartDate = DateAdd(DateInterval.Month, -li_Month1 + 1, Today)
            ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, ld_StaticStartDate)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = DateAdd(DateInterval.Month, 3, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)
            ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "THIS WEEK TO DATE" Then

            ' Same week start as "This Week", but the end stops at today instead of the sixth day.
            li_Day = Weekday(Now, CType(WeekStartDate, FirstDayOfWeek))
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)
            ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -li_Day + 1, ld_StaticEndDate), DateFormat.ShortDate)


        ElseIf Ps_FreqUpper = "THIS MONTH TO DATE" Then

            ' The first of the current month through today.
            ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.Day + 1, Today)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "THIS QUARTER TO DATE" Then

            Dim li_Month1 As Short

            If Today.Month > 3 Then
                li_Month1 = Today.Month Mod 3
            Else
                li_Month1 = Today.Month
            End If

            If li_Month1 = 0 Then li_Month1 = 3

            ld_StaticStartDate = DateAdd(DateInterval.Month, -li_Month1 + 1, Today)
            ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, ld_StaticStartDate)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)


        ElseIf Ps_FreqUpper = "THIS YEAR TO DATE" Then
            ' Going back DayOfYear-1 days always lands on 1 Jan of the current year.
            ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.DayOfYear + 1, Today)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)


        ElseIf Ps_FreqUpper = "THIS YEAR" Then
            ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.DayOfYear + 1, Today)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ' 1 Jan plus 12 months minus one day is 31 Dec.
            ld_StaticEndDate = DateAdd(DateInterval.Month, 12, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

        ElseIf Ps_FreqUpper = "THIS FISCAL YEAR TO DATE" Then

            ' Runs from the fiscal-year start through today.
            Dim DTST_CurrentCoFy As DateTime = CType(ls_CoFy, Date)
            ld_StaticStartDate = DTST_CurrentCoFy
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "THIS FISCAL YEAR" Then

            Dim DTE_CurrentCoFy As DateTime = CType(ls_CoFy, Date)
            ld_StaticStartDate = DTE_CurrentCoFy
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ' Twelve months from the fiscal start, less a day, e.g. 1 Apr → 31 Mar of the
            ' following year.
            ld_StaticEndDate = DateAdd(DateInterval.Month, 12, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

        ElseIf Ps_FreqUpper = "LAST WEEK" Then

            li_Day = Weekday(Now, CType(WeekStartDate, FirstDayOfWeek))
            ' Today minus li_Day is the day before the current week began. On a Wednesday with a
            ' Sunday week start, that is last Saturday, and the start is the Sunday six days
            ' earlier.
            ld_StaticEndDate = FormatDateTime(DateAdd(DateInterval.Day, -li_Day, Today), DateFormat.ShortDate)
            ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -6, ld_StaticEndDate), DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "LAST MONTH" Then

            ' For 17 Mar, the start goes to 1 Mar and then 1 Feb. The end is 1 Mar minus a day,
            ' which is the last day of February.
            ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.Day + 1, Today)
            ld_StaticStartDate = DateAdd(DateInterval.Month, -1, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Month, 1, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "LAST QUARTER" Then

            Dim li_Month As Short

            ' Moves back one quarter first, then applies the same position-in-quarter logic as
            ' "This Quarter". For 17 Feb, that gives 17 Nov, where 11 Mod 3 = 2, so the start is 1
            ' Oct and the end is 31 Dec.
            ld_StaticStartDate = DateAdd(DateInterval.Month, -3, Today)

            If ld_StaticStartDate.Month > 3 Then
                li_Month = ld_StaticStartDate.Month Mod 3
            Else
                li_Month = ld_StaticStartDate.Month
            End If

            If li_Month = 0 Then li_Month = 3

            ld_StaticStartDate = DateAdd(DateInterval.Month, -li_Month + 1, ld_StaticStartDate)
            ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, ld_StaticStartDate)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = DateAdd(DateInterval.Quarter, 1, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

        ElseIf Ps_FreqUpper = "LAST YEAR" Then

            ' Builds 1 Jan and 31 Dec of the previous year by parsing text made from that year
            ' number.
            ld_StaticStartDate = DateAdd(DateInterval.Year, -1, Today)
            ls_Day = ld_StaticStartDate.Year
            ld_StaticStartDate = CType("1/1/" & ls_Day, Date)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = CType("December 31 " & ls_Day, Date)
            ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "TODAY'S DATE" Then

            ' Both ends are today's date as a short-date string.
            ld_StaticStartDate = FormatDateTime(Now, DateFormat.ShortDate)
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "AS OF" Then

            ' The range runs from the 1970 floor up to today.
            ld_StaticStartDate = ldt_Date
            ld_StaticEndDate = Today

        ElseIf Ps_FreqUpper = "AS OF TODAY" Then

            ld_StaticStartDate = ldt_Date
            ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "AS OF LAST MONTH" Then

            ld_StaticStartDate = ldt_Date
            ' Finds the last day of the previous month. For 17 Mar, the steps give 17 Feb, then 1
            ' Feb, then 1 Mar, then the last day of February.
            ld_StaticEndDate = DateAdd(DateInterval.Month, -1, Today)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -ld_StaticEndDate.Day + 1, ld_StaticEndDate)
            ld_StaticEndDate = DateAdd(DateInterval.Month, 1, ld_StaticEndDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

        ElseIf Ps_FreqUpper = "AS OF LAST YEAR" Then

            ld_StaticStartDate = ldt_Date
            ' Ends on 31 Dec of the previous year, with the 1970 floor as the start.
            ld_StaticEndDate = DateAdd(DateInterval.Year, -1, Today)
            ls_Day = ld_StaticEndDate.Year
            ld_StaticEndDate = CType("December 31 " & ls_Day, Date)
            ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)

        ElseIf Ps_FreqUpper = "LAST FISCAL YEAR" Then

            Dim dte_Day As DateTime
            dte_Day = CType(ls_CoFy, Date)
            ' Starts one year before the current fiscal start and runs 12 months less a day,
            ' ending the day before the current fiscal year begins.
            ld_StaticStartDate = DateAdd(DateInterval.Year, -1, dte_Day)
            ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            ld_StaticEndDate = DateAdd(DateInterval.Month, 12, ld_StaticStartDate)
            ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

        ElseIf Ps_FreqUpper = "LAST FISCAL QUARTER" Then

            Dim dteLoopDate As DateTime
            Dim intDayDiff As Integer

            dteLoopDate = CType(ls_CoFy, Date)
            ld_StaticStartDate = dteLoopDate

            ' DateDiff counts month boundaries from the fiscal start to today, and each 3-month
            ' bucket picks the quarter before the current one. With a 1 Apr fiscal start and 17
            ' Aug today, the diff is 4, so the result is 1 Apr–30 Jun. A diff under 3, including a
            ' negative one, gives the three months before the fiscal start. A diff of 12 or more
            ' matches no bucket, so the start stays at the fiscal start and the end keeps the
            ' caller's value.
            intDayDiff = CType(DateDiff(DateInterval.Month, CType(dteLoopDate, Date), Today), Integer)

            If intDayDiff < 3 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, -3, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, CType(dteLoopDate, Date))

            ElseIf intDayDiff >= 3 AndAlso intDayDiff < 6 Then
                ld_StaticStartDate = dteLoopDate
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 3, CType(dteLoopDate, Date)))

            ElseIf intDayDiff >= 6 AndAlso intDayDiff < 9 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, 3, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 6, CType(dteLoopDate, Date)))

            ElseIf intDayDiff >= 9 AndAlso intDayDiff < 12 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, 6, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 9, CType(dteLoopDate, Date)))

            End If


        ElseIf Ps_FreqUpper = "THIS FISCAL QUARTER" Then

            Dim dteLoopDate As DateTime
            Dim intDayDiff As Integer

            dteLoopDate = CType(ls_CoFy, Date)
            ld_StaticStartDate = dteLoopDate

            ' Uses the same month count as "Last Fiscal Quarter", but each bucket returns the
            ' quarter containing today. With a 1 Apr start and 17 Aug today, the diff is 4, so the
            ' result is 1 Jul–30 Sep. A diff of 12 or more leaves the end as passed in.
            intDayDiff = CType(DateDiff(DateInterval.Month, CType(dteLoopDate, Date), Today), Integer)

            If intDayDiff < 3 Then
                ld_StaticStartDate = dteLoopDate
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 3, CType(dteLoopDate, Date)))


            ElseIf intDayDiff >= 3 AndAlso intDayDiff < 6 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, 3, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 6, CType(dteLoopDate, Date)))

            ElseIf intDayDiff >= 6 AndAlso intDayDiff < 9 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, 6, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 9, CType(dteLoopDate, Date)))

            ElseIf intDayDiff >= 9 AndAlso intDayDiff < 12 Then
                ld_StaticStartDate = DateAdd(DateInterval.Month, 9, CType(dteLoopDate, Date))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 12, CType(dteLoopDate, Date)))

            End If

        ElseIf Ps_FreqUpper = "CUSTOM" OrElse Ps_FreqUpper = "SELECT..." Then
            ' Custom selections start as a single-day range on today.
            ld_StaticStartDate = Today
            ld_StaticEndDate = Today

        Else
            ' Any unrecognised frequency gets this fixed 1900–2020 range.
            ld_StaticStartDate = CType("01/01/1900", DateTime)
            ld_StaticEndDate = CType("01/01/2020", DateTime)

        End If

    End Sub
End Module
