' Turns a report selection formula built from {table.field} references into a readable filter
' summary, one line per condition. The method first normalizes keywords, spacing and brackets so
' that each condition sits in its own parenthesized group. It then cuts the groups out and drops
' any group the summary does not cover. For each group left it reads the table, the field and the
' start and end values, then tab-pads the field label to a width measured on screen. The lines are
' joined with "^", and any exception in this path makes the method return an empty string.
Option Strict Off
Option Explicit On

Partial Module Repdeclarations


    ''' <summary>
    ''' Returns the "^"-joined summary, or String.Empty when any step throws. An empty or
    ''' unparseable formula gives no filter groups, so it also ends in String.Empty. pDSFilters is
    ''' needed only when the formula holds " {?PARAM" IN conditions.
    ''' </summary>
    Public Function fp_MakeFilterString(ByVal Sel_Formula As String, Optional ByVal pDSFilters As DataSet = Nothing) As String
        Try
            Dim I, J As Integer
            Dim SDate, EDate As Date
            Dim Filters() As String
            Dim FieldName() As String
            Dim TableName() As String
            Dim FString() As String
            Dim StartValue() As String
            Dim EndValue() As String
            Dim fld1 As String
            Dim fld2 As String
            Dim ReportTitleFld As String
            Dim g As Graphics
            Dim F As Font
            Dim Selectedparam As Integer
            Dim size As System.Drawing.SizeF
            Dim StDt As String

            'correct bad formula

            If Sel_Formula <> "" Then

                'check for wrap All in brackets
                Sel_Formula = Sel_Formula.Trim()
                If Not Sel_Formula.StartsWith("(") Then
                    Sel_Formula = "(" & Sel_Formula & ")"
                End If
            End If

            ' Quote characters are removed, so string literals come out as bare values in the
            ' extracted start and end values.
            Sel_Formula = Sel_Formula.Replace("'", "")

            ' Mixed-case keywords are mapped to upper case because every later search and split
            ' looks only for the upper-case forms with their exact spacing.
            Sel_Formula = Sel_Formula.Replace(" and ", " AND ")

            Sel_Formula = Sel_Formula.Replace(" And ", " AND ")
            Sel_Formula = Sel_Formula.Replace(")and ", ") AND ")
            Sel_Formula = Sel_Formula.Replace(")And ", ") AND ")
            Sel_Formula = Sel_Formula.Replace(" or ", " OR ")

            Sel_Formula = Sel_Formula.Replace(" Or ", " OR ")

            Sel_Formula = Sel_Formula.Replace(")or ", ") AND ")
            Sel_Formula = Sel_Formula.Replace(")Or ", ") AND ")

            Sel_Formula = Sel_Formula.Replace(" in ", " IN ")
            Sel_Formula = Sel_Formula.Replace(" In ", " IN ")
            Sel_Formula = Sel_Formula.Replace(")in ", " IN ")
            Sel_Formula = Sel_Formula.Replace(")In ", " IN ")
            Sel_Formula = Sel_Formula.Replace("}in ", "} IN ")


            Sel_Formula = Sel_Formula.Replace(" date ", " DATE ")
            Sel_Formula = Sel_Formula.Replace(" Date ", " DATE ")
            Sel_Formula = Sel_Formula.Replace("Date(", " DATE(")
            Sel_Formula = Sel_Formula.Replace(" to ", " TO ")
            Sel_Formula = Sel_Formula.Replace(" To ", " TO ")
            Sel_Formula = Sel_Formula.Replace(")to ", ") AND ")
            Sel_Formula = Sel_Formula.Replace(")To ", ") AND ")

            ' These passes collapse doubled spaces around AND so that the fixed-width Substring
            ' checks in the loop below line up.
            Sel_Formula = Sel_Formula.Replace("   AND  ", " AND ")
            Sel_Formula = Sel_Formula.Replace("  AND ", " AND ")
            Sel_Formula = Sel_Formula.Replace("  AND  ", " AND ")
            Sel_Formula = Sel_Formula.Replace("  AND ", " AND ")
            Sel_Formula = Sel_Formula.Replace(" AND  ", " AND ")
            Sel_Formula = Sel_Formula.Replace(")AND ", ") AND ")
            ' Splits an " AND " into two groups only when it joins conditions on different fields.
            ' For example, "({a.x} = 1 AND {b.y} = 2)" becomes "({a.x} = 1 ) AND ({b.y} = 2)". A
            ' range such as "{t.f} >= 1 AND {t.f} <= 5" stays in one group, so the later parse can
            ' read both ends from it.
            If Sel_Formula.Contains(" AND ") Then
                For I = 0 To Sel_Formula.Length - 1
                    If I + 7 <= Sel_Formula.Length - 1 Then
                        If Sel_Formula.Substring(I + 1, 5) = " AND " Then
                            If Sel_Formula.Substring(I, 7) <> ") AND (" Then
                                J = I

                                ' Walks left from the AND to the nearest "{" and takes the text
                                ' through the next "}" as the left field. If no "{" comes before,
                                ' the index goes negative and the outer Catch returns an empty
                                ' string.
                                While True
                                    If Sel_Formula.Substring(J, 1) = "{" Then
                                        fld1 = Sel_Formula.Substring(J, Sel_Formula.IndexOf("}", J) - Sel_Formula.IndexOf("{", J) + 1)
                                        Exit While
                                    End If
                                    J -= 1
                                End While
                                J = I
                                ' Walks right from the same point to the next "{" to get the field
                                ' named after the AND.
                                While True
                                    If Sel_Formula.Substring(J, 1) = "{" Then
                                        fld2 = Sel_Formula.Substring(J, Sel_Formula.IndexOf("}", J) - Sel_Formula.IndexOf("{", J) + 1)
                                        Exit While
                                    End If
                                    J += 1
                                End While
                                If fld1 <> fld2 Then
                                    Sel_Formula = Sel_Formula.Remove(I + 1, 5)
                                    Sel_Formula = Sel_Formula.Insert(I + 1, " ) AND (")
                                End If

                            End If
                        End If
                    End If

                Next
            End If
            fld1 = ""
            fld2 = ""
            I = 0
            J = 0

            ' Every " OR " that is not already between groups is split, whatever the fields, so
            ' each alternative becomes its own summary line.
            If Sel_Formula.Contains(" OR ") Then
                For I = 0 To Sel_Formula.Length - 1
                    If I + 6 <= Sel_Formula.Length - 1 Then
                        If Sel_Formula.Substring(I + 1, 4) = " OR " Then
                            If Sel_Formula.Substring(I, 6) <> ") OR (" Then

                                Sel_Formula = Sel_Formula.Remove(I + 1, 4)
                                Sel_Formula = Sel_Formula.Insert(I + 1, " ) OR (")
                            End If
                        End If
                    End If

                Next
            End If
            ' An "(" that does not follow a space, such as one after DATE, is turned into a space.
            ' After this only group-opening brackets remain for the parse below.
            For I = 0 To Sel_Formula.Length - 1
                If Sel_Formula.Substring(I, 1) = "(" And (I <> 0) Then
                    If Sel_Formula.Substring(I - 1, 1) <> " " Then
                        Sel_Formula = Sel_Formula.Remove(I, 1)
                        Sel_Formula = Sel_Formula.Insert(I, " ")
                    End If
                End If


                ' A ")" is kept only when it is followed by " AND (" or " OR ", or sits within the
                ' last few characters. A ")" followed by " AND {" joins two conditions on one
                ' field, so it becomes a space and the range stays in one group.
                If Sel_Formula.Substring(I, 1) = ")" And (I <> Sel_Formula.Length - 1) Then
                    If (I + 6 <= Sel_Formula.Length - 1) Then
                        If Sel_Formula.Substring(I + 1, 5) <> " AND " And Sel_Formula.Substring(I + 1, 4) <> " OR " Then
                            Sel_Formula = Sel_Formula.Remove(I, 1)
                            Sel_Formula = Sel_Formula.Insert(I, " ")
                        ElseIf (Sel_Formula.Substring(I + 1, 6) = " AND {") Or (Sel_Formula.Substring(I + 1, 5) = " OR {") Then
                            Sel_Formula = Sel_Formula.Remove(I, 1)
                            Sel_Formula = Sel_Formula.Insert(I, " ")
                        End If
                    End If
                End If

            Next

            ' Spacing is normalized again because the bracket replacements above add extra spaces
            ' around keywords and operators.
            Sel_Formula = Sel_Formula.Replace("   AND  ", " AND ")
            Sel_Formula = Sel_Formula.Replace("  AND  ", " AND ")
            Sel_Formula = Sel_Formula.Replace("  AND ", " AND ")
            Sel_Formula = Sel_Formula.Replace(" AND  ", " AND ")

            Sel_Formula = Sel_Formula.Replace("   OR  ", " OR ")
            Sel_Formula = Sel_Formula.Replace("  OR  ", " OR ")
            Sel_Formula = Sel_Formula.Replace("  OR ", " OR ")
            Sel_Formula = Sel_Formula.Replace(" OR  ", " OR ")

            Sel_Formula = Sel_Formula.Replace("   IN  ", " IN ")
            Sel_Formula = Sel_Formula.Replace("  IN  ", " IN ")
            Sel_Formula = Sel_Formula.Replace("  IN ", " IN ")
            Sel_Formula = Sel_Formula.Replace(" IN  ", " IN ")
            Sel_Formula = Sel_Formula.Replace("}IN ", "} IN ")

            Sel_Formula = Sel_Formula.Replace("   DATE ", " DATE ")
            Sel_Formula = Sel_Formula.Replace("  DATE  ", " DATE ")
            Sel_Formula = Sel_Formula.Replace("  DATE ", " DATE ")
            Sel_Formula = Sel_Formula.Replace(" DATE  ", " DATE ")


            Sel_Formula = Sel_Formula.Replace("   TO ", " TO ")
            Sel_Formula = Sel_Formula.Replace("  TO  ", " TO ")
            Sel_Formula = Sel_Formula.Replace("  TO ", " TO ")
            Sel_Formula = Sel_Formula.Replace(" TO  ", " TO ")

            Sel_Formula = Sel_Formula.Replace("   >= ", " >= ")
            Sel_Formula = Sel_Formula.Replace("  >=  ", " >= ")
            Sel_Formula = Sel_Formula.Replace("  >= ", " >= ")
            Sel_Formula = Sel_Formula.Replace(" >=  ", " >= ")
            Sel_Formula = Sel_Formula.Replace("   >= ", " >= ")
            Sel_Formula = Sel_Formula.Replace("  >=  ", " >= ")
            Sel_Formula = Sel_Formula.Replace("  >= ", " >= ")
            Sel_Formula = Sel_Formula.Replace(" >=  ", " >= ")
            Sel_Formula = Sel_Formula.Replace("   <= ", " <= ")
            Sel_Formula = Sel_Formula.Replace("  <=  ", " <= ")
            Sel_Formula = Sel_Formula.Replace("  <= ", " <= ")
            Sel_Formula = Sel_Formula.Replace(" <=  ", " <= ")

            ' Makes sure ">=" and "<=" have a space on each side, because the value extraction
            ' skips exactly three characters past these operators.
            J = 0
            While J < Sel_Formula.Length - 1

                If Sel_Formula.Substring(J, 2) = ">=" Or Sel_Formula.Substring(J, 2) = "<=" Then

                    ' When a space is inserted before the operator, J moves on by one so it still
                    ' points at the operator for the check after it.
                    If Sel_Formula.Substring(J - 1, 1) <> " " Then
                        Sel_Formula = Sel_Formula.Insert(J, " ")
                        J += 1
                    End If
                    If Sel_Formula.Substring(J + 2, 1) <> " " Then
                        Sel_Formula = Sel_Formula.Insert(J + 2, " ")
                    End If

                End If
                J += 1
            End While

            'parse filters
            J = 0
            ' Each "(" starts a filter whose text runs to the next ")".
            For I = 0 To Sel_Formula.Length - 1
                If Sel_Formula.Substring(I, 1) = "(" Then
                    ReDim Preserve Filters(J)

                    Filters(J) = (Sel_Formula.Substring(I + 1, Sel_Formula.IndexOf(")", I) - 1 - (I)))
                    ' A group holding any of these markers is dropped. J is not advanced and the
                    ' array shrinks back, so the next kept group reuses the slot. If nothing is
                    ' kept, Filters stays Nothing and the loop below throws, which ends in an
                    ' empty result.
                    If Filters(J).Contains("{@") Or Filters(J).Contains("<>") Or Filters(J).ToUpper.Contains("ISNULL") Or Filters(J).ToUpper.Contains(" LIKE ") Or Filters(J).ToUpper.Contains("PAYID") Or Filters(J).ToUpper.Contains("TRANSACTIONID") Or Filters(J).ToUpper.Contains("VENDORBILL.VENDORBILLID") Or Filters(J).ToUpper.Contains(" SPLIT ") Then
                        If J <> 0 Then
                            ReDim Preserve Filters(J - 1)
                        Else
                            Filters = Nothing
                        End If

                    Else
                        J += 1
                    End If
                End If
            Next
            I = 0
            J = 0

            ' A Graphics object for the handle of Child.CrystalReportViewer1 and an Arial 10 font
            ' are used only to measure label widths for the tab padding.
            g = Graphics.FromHwnd(Child.CrystalReportViewer1.Handle)
            F = New Font("Arial", 10.0!, System.Drawing.FontStyle.Regular)
            ' The Finally below frees the font and the Graphics object even when parsing throws,
            ' before the outer Catch turns the error into an empty string.
            Try

            For I = 0 To Filters.Length - 1
                ReDim Preserve FString(J)

                ReDim Preserve TableName(J)
                ReDim Preserve FieldName(J)
                ReDim Preserve StartValue(J)
                ReDim Preserve EndValue(J)
                ' The three-space defaults remain when a branch below cannot find a value.
                StartValue(J) = "   "
                EndValue(J) = "   "
                ' The table is the text between "{" and the first ".", and the field is the text
                ' from there up to "}". For example, "{T.Amt} >= 10" gives T and Amt.
                TableName(J) = Filters(I).Substring(Filters(I).IndexOf("{") + 1, Filters(I).IndexOf(".") - Filters(I).IndexOf("{") - 1)
                FieldName(J) = Filters(I).Substring(Filters(I).IndexOf(".") + 1, Filters(I).IndexOf("}") - Filters(I).IndexOf(".") - 1)

                ' A ">=" group is a range. In the non-date case, "{T.Amt} >= 10 AND {T.Amt} <= 50"
                ' gives 10 and 50, because the value starts three characters past each operator
                ' and the start value stops at " AND ".
                If Filters(I).Contains(">=") Then
                    If Filters(I).Contains(" DATE ") Then
                        ' The text between " DATE " and " AND " is assigned to a Date variable.
                        ' With Option Strict Off this converts implicitly, and text that does not
                        ' convert throws.
                        If Filters(I).IndexOf(" AND ") - (Filters(I).IndexOf(" DATE ") + 6) > 0 Then
                            SDate = Filters(I).Substring(Filters(I).IndexOf(" DATE ") + 6, Filters(I).IndexOf(" AND ") - (Filters(I).IndexOf(" DATE ") + 6))
                        End If
                        If Filters(I).IndexOf(" <= DATE ") >= 0 AndAlso Filters(I).Length - Filters(I).IndexOf(" <= DATE ") - 9 <> 0 Then
                            EDate = Filters(I).Substring(Filters(I).IndexOf(" <= DATE ") + 9, Filters(I).Length - (Filters(I).IndexOf(" <= DATE ") + 9))
                        End If

                        ' SDate and EDate are declared once, outside the loop. A part that is not
                        ' found therefore keeps the value from an earlier date group, or the
                        ' default Date.
                        StartValue(J) = SDate
                        EndValue(J) = EDate
                    Else
                        If Filters(I).IndexOf(" AND ") - (Filters(I).IndexOf(">=") + 3) > 0 Then
                            StartValue(J) = Filters(I).Substring(Filters(I).IndexOf(">=") + 3, Filters(I).IndexOf(" AND ") - (Filters(I).IndexOf(">=") + 3))
                        End If
                        If Filters(I).IndexOf("<=") >= 0 AndAlso Filters(I).Length - (Filters(I).IndexOf("<=") + 3) > 0 Then
                            EndValue(J) = Filters(I).Substring(Filters(I).IndexOf("<=") + 3, Filters(I).Length - (Filters(I).IndexOf("<=") + 3))
                        End If
                    End If

                ElseIf Filters(I).Contains("<") Then
                    ' A "<" group without ">=" has only an upper bound. For dates the start is
                    ' fixed at 1/1/1900, and the end is read after " DATE ".
                    If Filters(I).Contains(" DATE ") Then
                        If Filters(I).Length - (Filters(I).IndexOf(" DATE ") + 6) > 0 Then
                            SDate = #1/1/1900#
                            EDate = Filters(I).Substring(Filters(I).IndexOf(" DATE ") + 6, Filters(I).Length - (Filters(I).IndexOf(" DATE ") + 6))
                        End If
                        StartValue(J) = SDate
                        EndValue(J) = EDate
                    Else
                        ' For other values the start is shown as " --- ". The end is everything
                        ' after "<" with leading "=" and spaces trimmed, which also covers "<=".
                        If Filters(I).Length - (Filters(I).IndexOf("<") + 1) > 0 Then
                            StartValue(J) = " --- "
                            EndValue(J) = Filters(I).Substring(Filters(I).IndexOf("<") + 1).TrimStart("="c, " "c)
                        End If
                    End If
                ElseIf Filters(I).Contains("=") Then
                    Filters(J) = Filters(I).Replace("= ", "=")
                    Filters(J) = Filters(I).Replace(" =", "=")
                    ' An equality is shown as a one-value range: the text after the first "="
                    ' becomes both the start and the end value.
                    If Filters(I).Length - (Filters(I).IndexOf("=") + 1) > 0 Then
                        StartValue(J) = Filters(I).Substring(Filters(I).IndexOf("=") + 1, Filters(I).Length - (Filters(I).IndexOf("=") + 1))
                        EndValue(J) = StartValue(J)
                    End If
                ElseIf Filters(I).Contains(" IN ") Then
                    ' A date IN range is read between " DATE " and " TO ", and then after " TO
                    ' DATE ".
                    If Filters(I).Contains(" IN DATE ") Then
                        If Filters(I).IndexOf(" TO ") - (Filters(I).IndexOf(" DATE ") + 6) > 0 Then
                            SDate = Filters(I).Substring(Filters(I).IndexOf(" DATE ") + 6, Filters(I).IndexOf(" TO ") - (Filters(I).IndexOf(" DATE ") + 6))
                        End If
                        If Filters(I).Length - (Filters(I).IndexOf(" TO DATE ") + 9) > 0 Then
                            EDate = Filters(I).Substring(Filters(I).IndexOf(" TO DATE ") + 9, Filters(I).Length - (Filters(I).IndexOf(" TO DATE ") + 9))
                        End If

                        StartValue(J) = SDate
                        EndValue(J) = EDate
                    ElseIf Filters(I).Contains(" {?PARAM") Then

                        ' A parameter list is summarized only by its item count. Selectedparam
                        ' advances on each such group, so the k-th parameter group counts the rows
                        ' of table k in pDSFilters.
                        StartValue(J) = "Selected Items  (" & pDSFilters.Tables(Selectedparam).Rows.Count.ToString() & ")"
                        EndValue(J) = ""
                        Selectedparam += 1
                    Else
                        ' A plain IN range takes the text between " IN " and " TO " as its start
                        ' and the text after " TO " as its end.
                        If Filters(I).IndexOf(" TO ") - (Filters(I).IndexOf(" IN ") + 4) > 0 Then
                            StartValue(J) = Filters(I).Substring(Filters(I).IndexOf(" IN ") + 4, Filters(I).IndexOf(" TO ") - (Filters(I).IndexOf(" IN ") + 4))
                        End If
                        If Filters(I).Length - (Filters(I).IndexOf(" TO ") + 4) > 0 Then
                            EndValue(J) = Filters(I).Substring(Filters(I).IndexOf(" TO ") + 4, Filters(I).Length - (Filters(I).IndexOf(" TO ") + 4))
                        End If
                    End If
                End If
                ' Except for the parameter count, both values are passed through
                ' fp_MakeEasyFieldValue together with the field and table they belong to.
                If Not StartValue(J).Contains("Selected Items  (") Then
                    StartValue(J) = fp_MakeEasyFieldValue(FieldName(I), StartValue(J), TableName(I))
                    EndValue(J) = fp_MakeEasyFieldValue(FieldName(I), EndValue(J), TableName(I))
                End If

                ' The raw field name is replaced with the name gf_GetReportFieldEasyName returns
                ' for the full "{table.field}" reference.
                FieldName(J) = gf_GetReportFieldEasyName("{" & TableName(I) & "." & FieldName(I) & "}", "")

                If FieldName(J).Length > 14 Then
                    FString(J) = FieldName(J) & ": " & Chr(9) & StartValue(J) & "  to  " & EndValue(J)
                Else
                    FString(J) = FieldName(J) & ": " & Chr(9) & Chr(9) & StartValue(J) & "  to  " & EndValue(J)
                End If

                ' Tabs are appended until the label measures more than 164 in the Graphics
                ' object's units. This lines the values up in one column whatever the label
                ' length.
                FieldName(J) &= ": "

                size = g.MeasureString(FieldName(J), F)

                Do Until size.Width > 164
                    FieldName(J) &= Chr(9)

                    size = g.MeasureString(FieldName(J), F)

                Loop

                ' Labels containing "Client ID" get one more tab than the measurement alone gives.
                If FieldName(J).Contains("Client ID") Then
                    FieldName(J) &= Chr(9)
                End If

                ' Parameter groups have no end value, so the "  to  " joiner is left out for them.
                If Filters(I).Contains(" {?PARAM") Then
                    StDt = ""
                Else
                    StDt = "  to  "
                End If


                FString(J) = FieldName(J) & StartValue(J) & StDt & EndValue(J)


                J += 1
            Next

            Finally
                ' Both drawing objects are created above this inner Try, so they exist whenever
                ' this cleanup runs.
                F.Dispose()
                g.Dispose()
            End Try
            I = 0

            ' The lines are joined with "^" between them and no trailing separator.
            For I = 0 To FString.Length - 1
                If I <> FString.Length - 1 Then
                    ReportTitleFld = ReportTitleFld & FString(I) & "^"
                Else
                    ReportTitleFld = ReportTitleFld & FString(I)
                End If
            Next

            Return ReportTitleFld
        Catch ex As Exception
            ' Any failure, including a missing pDSFilters, a bad date or a malformed formula,
            ' gives an empty summary instead of an exception.
            Return String.Empty
        End Try
    End Function


End Module
