' Builds the account-type ranking expression that report queries sort by, and loads decimal-place
' settings from BQSTable into module-level number formats. gf_SetAccountOrderBy returns a SQL
' fragment. Its two flags choose one of three rank tables, and gs_DataProvider chooses between JET
' syntax and CASE syntax. gp_SetDecFormat reads three parameters through gf_ExecuteQueryScalar on
' the given connection. It then derives NumberFormat, CurrencyFormat and three NumberFormatInfo
' copies from the current culture, so those fields hold their values only after it has run.
#Region "Imports"

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource

Imports CrystalDecisions.ReportAppServer.ReportDefModel
Imports CrystalDecisions.ReportAppServer
Imports CrystalDecisions.ReportAppServer.ConvertDotNetToReport
Imports CrystalDecisions.ReportAppServer.DataDefModel
#End Region
Partial Module Repdeclarations

#Region "Token Construction"


    ''' <summary>
    ''' Returns only a sort-key expression, not a full ORDER BY clause. The expense flag is tested
    ''' first, so when both flags are True the expense ranking wins. An account type missing from
    ''' the chosen table gets no rank, because SWITCH and CASE both yield Null for it. Any exception
    ''' is swallowed, and the function then returns Nothing.
    ''' </summary>
    Public Function gf_SetAccountOrderBy _
    (Optional ByVal lb_ExpAccountIsPriorty As Boolean = False, Optional ByVal lb_IncomeAccountIsPriorty As Boolean = False) As String
        '------------------------------------------------------------------------
        'Function will set the order of the account in reports for the accounts
        'with no ParentAccountID (just after they are sorted by AccountType)
        '------------------------------------------------------------------------

        Try
            '************************************************
            'for expense and inome detail report
            '************************************************
            If lb_ExpAccountIsPriorty Then
                ' JET has no CASE, so the rank is built as IIF(type in first group, SWITCH giving
                ' ranks 0-9, SWITCH giving ranks 10-15). Splitting the table this way gives the
                ' same ranks as the CASE form below.
                If gs_DataProvider.ToUpper = "JET" Then
                    gf_SetAccountOrderBy = "IIF(AccountList.AccountTypeID=6 OR AccountList.AccountTypeID=2 OR AccountList.AccountTypeID=1 " & _
                                       "OR AccountList.AccountTypeID=11 OR AccountList.AccountTypeID=12 OR AccountList.AccountTypeID=7 " & _
                                       "OR AccountList.AccountTypeID=0 OR AccountList.AccountTypeID=4 " & _
                                       "OR AccountList.AccountTypeID=13 OR AccountList.AccountTypeID=9,"

                    gf_SetAccountOrderBy = gf_SetAccountOrderBy & _
                                          "SWITCH (AccountList.AccountTypeID=6,0,AccountList.AccountTypeID=2,1," & _
                                          "AccountList.AccountTypeID=1,2,AccountList.AccountTypeID=11,3,AccountList.AccountTypeID=12,4,AccountList.AccountTypeID=7,5," & _
                                          "AccountList.AccountTypeID=0,6,AccountList.AccountTypeID=4,7" & ",AccountList.AccountTypeID=13,8" & _
                                          ",AccountList.AccountTypeID=9,9),"


                    ' This second IIF branch is reached only for types outside the list above. For
                    ' example, type 3 yields 12 and so sorts after every type in the first group.
                    gf_SetAccountOrderBy = gf_SetAccountOrderBy & "SWITCH(AccountList.AccountTypeID=5,10" & _
                                           ",AccountList.AccountTypeID=8,11"
                    gf_SetAccountOrderBy = gf_SetAccountOrderBy & _
                                              ",AccountList.AccountTypeID=3,12" & _
                                              ",AccountList.AccountTypeID=15,13" & _
                                              ",AccountList.AccountTypeID=14,14" & _
                                              ",AccountList.AccountTypeID=10,15))" 'Order of the accounts when accounts
                Else
                    ' Puts type 6 first (rank 0) and type 10 last (rank 15). For example, a type 7
                    ' account gets 5 and sorts before a type 0 account, which gets 6.
                    gf_SetAccountOrderBy = "CASE AccountList.AccountTypeID WHEN 6 THEN 0 WHEN 2 THEN 1 WHEN 1 THEN 2 WHEN 11 THEN 3 " & _
                    "WHEN 12 THEN 4 WHEN 7 THEN 5 WHEN 0 THEN 6 WHEN 4 THEN 7 WHEN 13 THEN 8 WHEN 9 THEN 9 " & _
                    "WHEN 5 THEN 10 WHEN 8 THEN 11 WHEN 3 THEN 12  WHEN 15 THEN 13 WHEN 14 THEN 14 WHEN 10 THEN 15 END"
                End If
                ' Leaving here keeps the income and default tables below from overwriting the
                ' expense result.
                Exit Function
            End If

            '************************************************
            'for expense and income summary report
            '************************************************
            If lb_IncomeAccountIsPriorty Then
                ' Type 8 moves to the front with rank -1 and type 15 follows at 0. Ranks 11 and 14
                ' are unused, which changes nothing because only the relative order of the ranks
                ' matters.
                If gs_DataProvider.ToUpper = "JET" Then
                    gf_SetAccountOrderBy = "IIF(AccountList.AccountTypeID=8 OR AccountList.AccountTypeID=15 OR " & _
                                       "AccountList.AccountTypeID=2 OR AccountList.AccountTypeID=1 " & _
                                       "OR AccountList.AccountTypeID=11 OR AccountList.AccountTypeID=12 OR AccountList.AccountTypeID=7 " & _
                                       "OR AccountList.AccountTypeID=0 OR AccountList.AccountTypeID=4 " & _
                                       "OR AccountList.AccountTypeID=13 OR AccountList.AccountTypeID=9 OR AccountList.AccountTypeID=5,"

                    gf_SetAccountOrderBy = gf_SetAccountOrderBy & _
                                          "SWITCH (AccountList.AccountTypeID=8,-1,AccountList.AccountTypeID=15,0,AccountList.AccountTypeID=2,1," & _
                                          "AccountList.AccountTypeID=1,2,AccountList.AccountTypeID=11,3,AccountList.AccountTypeID=12,4,AccountList.AccountTypeID=7,5," & _
                                          "AccountList.AccountTypeID=0,6,AccountList.AccountTypeID=4,7" & ",AccountList.AccountTypeID=13,8" & _
                                          ",AccountList.AccountTypeID=9,9" & _
                                          ",AccountList.AccountTypeID=5,10),"


                    ' Holds types 3, 6, 14 and 10 only, since every other listed type is caught by
                    ' the IIF condition. Type 6 gets 13 here but 0 in the expense table.
                    gf_SetAccountOrderBy = gf_SetAccountOrderBy & "SWITCH(AccountList.AccountTypeID=3,12" & _
                                              ",AccountList.AccountTypeID=6,13" & _
                                              ",AccountList.AccountTypeID=14,15" & _
                                              ",AccountList.AccountTypeID=10,16))" 'Order of the accounts when accounts
                Else
                    ' This CASE form ranks type 8 first (-1) and type 10 last (16), with type 15 at
                    ' 0, the same ranks as the JET form above.
                    gf_SetAccountOrderBy = "CASE AccountList.AccountTypeID WHEN 8 THEN -1 WHEN 15 THEN 0 WHEN 2 THEN 1 WHEN 1 THEN 2 WHEN 11 THEN 3 " & _
                                          "WHEN 12 THEN 4 WHEN 7 THEN 5 WHEN 0 THEN 6 WHEN 4 THEN 7 WHEN 13 THEN 8 WHEN 9 THEN 9 " & _
                                          "WHEN 5 THEN 10 WHEN 3 THEN 12 WHEN 6 THEN 13 WHEN 14 THEN 15 " & _
                                          "WHEN 10 THEN 16 END"
                End If
                ' Leaving here keeps the default ranking below from replacing the income result.
                Exit Function
            End If

            ' Default ranking when neither flag is set. It starts at 1 for type 2, so no type gets
            ' rank 0, and after type 5 it continues with types 8, 3, 6, 15, 14 and 10.
            If gs_DataProvider.ToUpper = "JET" Then
                gf_SetAccountOrderBy = "IIF(AccountList.AccountTypeID=2 OR AccountList.AccountTypeID=1 " & _
                                   "OR AccountList.AccountTypeID=11 OR AccountList.AccountTypeID=12 OR AccountList.AccountTypeID=7 " & _
                                   "OR AccountList.AccountTypeID=0 OR AccountList.AccountTypeID=4 " & _
                                   "OR AccountList.AccountTypeID=13 OR AccountList.AccountTypeID=9 OR AccountList.AccountTypeID=5,"

                gf_SetAccountOrderBy = gf_SetAccountOrderBy & _
                                      "SWITCH (AccountList.AccountTypeID=2,1," & _
                                      "AccountList.AccountTypeID=1,2,AccountList.AccountTypeID=11,3,AccountList.AccountTypeID=12,4,AccountList.AccountTypeID=7,5," & _
                                      "AccountList.AccountTypeID=0,6,AccountList.AccountTypeID=4,7" & ",AccountList.AccountTypeID=13,8" & _
                                      ",AccountList.AccountTypeID=9,9" & _
                                      ",AccountList.AccountTypeID=5,10),"


                ' Unlike the income table, type 8 sits near the end at 11 and type 15 at 14. The
                ' first group therefore ends at type 5 with rank 10.
                gf_SetAccountOrderBy = gf_SetAccountOrderBy & "SWITCH(AccountList.AccountTypeID=8,11" & _
                                                          ",AccountList.AccountTypeID=3,12" & _
                                                          ",AccountList.AccountTypeID=6,13" & _
                                                          ",AccountList.AccountTypeID=15,14" & _
                                                          ",AccountList.AccountTypeID=14,15" & _
                                                          ",AccountList.AccountTypeID=10,16))" 'Order of the accounts
            Else
                ' Uses the same ranks as the JET default form. For example, a type 15 account gets
                ' 14 and sorts just before type 14 at 15.
                gf_SetAccountOrderBy = "CASE AccountList.AccountTypeID WHEN 2 THEN 1 WHEN 1 THEN 2 WHEN 11 THEN 3 " & _
                                       "WHEN 12 THEN 4 WHEN 7 THEN 5 WHEN 0 THEN 6 WHEN 4 THEN 7 WHEN 13 THEN 8 WHEN 9 THEN 9 " & _
                                       "WHEN 5 THEN 10 WHEN 8 THEN 11 WHEN 3 THEN 12 WHEN 6 THEN 13 WHEN 15 THEN 14 WHEN 14 THEN 15 " & _
                                       "WHEN 10 THEN 16 END"
            End If
        Catch ex As Exception
        End Try
    End Function

#End Region
#Region "Decimal Declarations"
    ''' <summary>
    ''' Sets module-level decimal counts and formats from three BQSTable parameters. A non-empty
    ''' value that is not an integer makes Convert.ToInt16 throw. Nothing here catches it, so the
    ''' exception reaches the caller and the later fields are left unset.
    ''' </summary>
    Public Sub gp_SetDecFormat(ByRef connRpt As OleDb.OleDbConnection)
        Dim ls_Sql As String
        Dim ls_itm As String
        Dim ls_DecFormat As String


        ' Only the ParamValue column is read; the parameter name selects the row.
        ls_Sql = "SELECT ParamValue from BQSTable where ParamName = 'MISC_DECIMAL_PLACES'"
        ls_DecFormat = gf_ExecuteQueryScalar(ls_Sql, connRpt)

        ' An empty value falls back to the culture's currency digits, for example 2 under en-US.
        If ls_DecFormat = "" Then
            ' default decimal places
            DecimalPlaces = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalDigits
        Else
            DecimalPlaces = Convert.ToInt16(ls_DecFormat)
        End If

        ' unite decimalen
        ls_Sql = "SELECT ParamValue from BQSTable where ParamName = 'MISC_DECIMAL_PLACES_UNITS'"
        ls_DecFormat = gf_ExecuteQueryScalar(ls_Sql, connRpt)

        ' Units and rate default to two places whatever the culture.
        If ls_DecFormat = "" Then
            ' default decimal places
            DecimalPlacesUnits = "2"
        Else
            DecimalPlacesUnits = Convert.ToInt16(ls_DecFormat)
        End If

        ' rate decimalen
        ls_Sql = "SELECT ParamValue from BQSTable where ParamName = 'MISC_DECIMAL_PLACES_RATE'"
        ls_DecFormat = gf_ExecuteQueryScalar(ls_Sql, connRpt)

        ' The rate count is read the same way as the units count and feeds only
        ' BQNumberFormatInfoRate.
        If ls_DecFormat = "" Then
            ' default decimal places
            DecimalPlacesRate = "2"
        Else
            DecimalPlacesRate = Convert.ToInt16(ls_DecFormat)
        End If

        ' Decimale separator
        ls_itm = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' The separator comes from the culture, not from BQSTable, so formats follow the user's
        ' regional settings.
        DecimalSeperator = ls_itm

        '  and creating a zero 0.00 strin for formats
        NumberFormat = "0" & ls_itm
        ' Appends one zero per decimal place. With 2 places and "." as the separator, NumberFormat
        ' becomes "0.00", and CurrencyFormat then becomes "$0.00" under en-US. DecimalPlaces must
        ' be set before this loop runs.
        For i As Int16 = 0 To DecimalPlaces - 1
            NumberFormat = NumberFormat & "0"
        Next

        ' creating a currency format
        CurrencyFormat = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol & NumberFormat

        ' and the Curremcy symbol eg $
        CurrencySymbol = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol

        ' create a general Numberformat for use in the program for value columns
        BQNumberFormatInfo = CType(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        ' Clone gives a writable copy, so setting the digits here leaves CurrentCulture unchanged;
        ' the culture's own NumberFormat may be read-only. Both number and currency digits are set
        ' so that "N" and "C" formatting agree.
        BQNumberFormatInfo.NumberDecimalDigits = DecimalPlaces
        BQNumberFormatInfo.CurrencyDecimalDigits = DecimalPlaces

        ' create a general Numberformat for use in the program for units amounts
        BQNumberFormatInfoUnits = CType(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        ' Same pattern with DecimalPlacesUnits, so unit quantities can show a different number of
        ' places than value amounts.
        BQNumberFormatInfoUnits.NumberDecimalDigits = DecimalPlacesUnits
        BQNumberFormatInfoUnits.CurrencyDecimalDigits = DecimalPlacesUnits

        ' create a general Numberformat for use in the program for rate values
        BQNumberFormatInfoRate = CType(System.Globalization.CultureInfo.CurrentCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)
        ' The rate copy takes its place count from DecimalPlacesRate, which defaults to 2 when the
        ' parameter is empty.
        BQNumberFormatInfoRate.NumberDecimalDigits = DecimalPlacesRate
        BQNumberFormatInfoRate.CurrencyDecimalDigits = DecimalPlacesRate

    End Sub

#End Region
End Module
