' Fills one fragment of an HTML land-cover change report by replacing %%...%% placeholders with
' figures from the shared DichiarazioniGeoVIS state (class list, year list, global totals) and
' from the matYear12, matYear23 and matYear34 transition matrices. A caller passes a template
' fragment, plus the class and year being reported when the fragment describes one of them, and
' gets back the filled text. Fragments marked SPECIAL.MATCONF.HEADER or SPECIAL.MATCONF.FOOTER are
' expanded into the header or total row of a class-by-class matrix table and returned at once.
' Every other fragment passes through the General, Global, Class, Year and MatConf sections in
' that order, and each section runs only when its placeholder prefix occurs. Option Compare Text
' makes the plain = string comparisons below, such as the marker tests, ignore case.
Option Compare Text

Namespace GeoVIS
Partial Module ReportChanges
    ''' <summary>
    ''' Returns Testo with its placeholders filled. CurClass and CurYear are optional; any
    ''' placeholder that needs one of them stays as literal text when it is Nothing, and so does any
    ''' placeholder whose section prefix is absent. The statistics in DichiarazioniGeoVIS and the
    ''' matrices are only read here, so they must already be computed before any call.
    ''' </summary>
    Public Function RC_FillReportProcess(ByVal Testo As String, Optional ByVal CurClass As DichiarazioniGeoVIS.ClassStatistics = Nothing, Optional ByVal CurYear As DichiarazioniGeoVIS.YearSettings = Nothing) As String
        ' Working copy of the fragment. Testo itself is reused later as scratch space for single
        ' table cells, so the original fragment survives only here.
        Dim TextProcessed As String = Testo
        Dim CountX As Long
        ' General scratch string, reused for two-line labels, image bars and change lists as well
        ' as for percentages.
        Dim ClassPerc0 As String
        ' Holds the fragment split on carriage returns, for the three table-row layouts.
        Dim CurLine() As String
        ' Font-tag pieces used to build the change lists in the Year section. d1 wraps areas and
        ' the lone "-", n3 wraps class labels, and n4 wraps polygon counts.
        Dim iCld1 As String = "<font class=""d1"">"
        Dim iCn3 As String = "<font class=""n3"">"
        Dim iCn4 As String = "<font class=""n4"">"
        Dim iCe As String = "</font>"

        ' The length check keeps Substring from throwing on short fragments. Header and footer
        ' fragments are split on carriage returns and must give at least six parts: CurLine(1)
        ' opens the row, CurLine(2) is the row-label cell, CurLine(3) a data cell, CurLine(4) a
        ' total cell and CurLine(5) closes the row. With fewer parts, the indexing below throws.
        If Testo.Length > 22 AndAlso Testo.Substring(0, 22) = "SPECIAL.MATCONF.HEADER" Then
            'Table header
            TextProcessed = TextProcessed.Replace("SPECIAL.MATCONF.HEADER", "")
            ' After the marker is removed, CurLine(0) holds whatever followed it on the marker
            ' line, and that text is dropped.
            CurLine = Split(TextProcessed, vbCr)
            ' The header row starts with the opening text and the corner cell, which gets fixed
            ' captions instead of class data.
            TextProcessed = CurLine(1) & vbCr & CurLine(2)

            ' The corner captions place the second time step across the columns and the first down
            ' the rows. This matches the MatConf section, which indexes each matrix by row class
            ' first and column class second.
            TextProcessed = Replace(TextProcessed, "%%MatConfClassCode%%", "Time 2 (right)<br>Time 1 (below)")
            TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel%%", "AREA")
            TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel2%%", "AREA")

            ' One header cell per class, in ClassStatList order. The matrix rows and the footer
            ' walk the same list, and that shared order is what keeps the columns aligned. An
            ' empty list yields a header with only the corner and TOTAL cells.
            For Each Curr As DichiarazioniGeoVIS.ClassStatistics In DichiarazioniGeoVIS.ClassStatList
                Testo = CurLine(2)
                Testo = Replace(Testo, "%%MatConfClassCode%%", Curr.ClassCode)
                Testo = Replace(Testo, "%%MatConfClassUserLabel%%", Curr.ClassUserLabel)
                ' Two-line label: the text before " - " is uppercased, the text after it is
                ' lowercased, and the two are joined by <br>. For example, "Forest - Dense canopy"
                ' becomes "FOREST<br>dense canopy". Any part after a second " - " is dropped.
                If Split(Curr.ClassUserLabel, " - ").Length >= 2 Then
                    ClassPerc0 = UCase(Split(Curr.ClassUserLabel, " - ")(0)) & "<br>" & LCase(Split(Curr.ClassUserLabel, " - ")(1))
                ElseIf Split(Curr.ClassUserLabel, ":").Length >= 2 Then
                    ' Without " - ", a colon splits the label the same way, with both parts
                    ' trimmed, so "Urban: residential" becomes "URBAN<br>residential".
                    ClassPerc0 = UCase(Trim(Split(Curr.ClassUserLabel, ":")(0))) & "<br>" & LCase(Trim(Split(Curr.ClassUserLabel, ":")(1)))
                Else
                    ' A label with neither separator is simply uppercased on one line.
                    ClassPerc0 = UCase(Curr.ClassUserLabel)
                End If
                Testo = Replace(Testo, "%%MatConfClassUserLabel2%%", ClassPerc0)
                TextProcessed = TextProcessed & vbCr & Testo
            Next
            ' The final header cell labels the row-total column. The MatConf rows and the footer
            ' fill that column from the matrices' last column index.
            Testo = CurLine(2)
            Testo = Replace(Testo, "%%MatConfClassCode%%", "BY ROW")
            Testo = Replace(Testo, "%%MatConfClassUserLabel%%", "TOTAL")
            Testo = Replace(Testo, "%%MatConfClassUserLabel2%%", "TOTAL")
            TextProcessed = TextProcessed & vbCr & Testo
            ' The header does not use CurLine(3) or CurLine(4); CurLine(5) closes the row.
            ' Returning here skips every other placeholder section, so other placeholders in a
            ' header fragment stay literal.
            TextProcessed = TextProcessed & vbCr & CurLine(5)
            RC_FillReportProcess = TextProcessed
            Exit Function
        End If

        ' Footer fragments use the same six-part layout as the header. Here the total cell
        ' CurLine(4) is repeated once per class to print the column totals.
        If Testo.Length > 22 AndAlso Testo.Substring(0, 22) = "SPECIAL.MATCONF.FOOTER" Then
            'Table footer
            TextProcessed = TextProcessed.Replace("SPECIAL.MATCONF.FOOTER", "")
            CurLine = Split(TextProcessed, vbCr)
            ' The footer row starts with the opening text and its label cell, which names it as
            ' the per-column total row.
            TextProcessed = CurLine(1) & vbCr & CurLine(2)

            TextProcessed = Replace(TextProcessed, "%%MatConfClassCode%%", "BY COLUMN")
            TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel%%", "TOTAL")
            TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel2%%", "TOTAL")

            ' Column totals for each class, in header order. They are read from each matrix at
            ' first index GetUpperBound(0), the slot that holds totals.
            For Each Curr As DichiarazioniGeoVIS.ClassStatistics In DichiarazioniGeoVIS.ClassStatList
                Testo = CurLine(4)
                ' Each pair of consecutive years has its own matrix, filled only when enough years
                ' are loaded. Two years fill the 12 placeholders, three years add 23, and four add
                ' 34. Placeholders for pairs beyond the loaded years stay as literal text, and
                ' their matrices are not read.
                If DichiarazioniGeoVIS.YearsList.Count >= 2 Then
                    ' The third dimension of each matrix holds four measures: 0 is area, 1 is area
                    ' share, 2 is polygon count and 3 is polygon share. Areas use thousands
                    ' separators and two decimals. Shares use the Percent format, which multiplies
                    ' by 100, so 0.125 prints as 12.50%.
                    Testo = Replace(Testo, "%%MatConf12TotalArea%%", Format(matYear12(matYear12.GetUpperBound(0), Curr.ClassCounter, 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf12TotalAreaPerc%%", Format(matYear12(matYear12.GetUpperBound(0), Curr.ClassCounter, 1), "Percent"))
                    ' Polygon counts are inserted unformatted, turned into text by implicit
                    ' conversion.
                    Testo = Replace(Testo, "%%MatConf12TotalPols%%", matYear12(matYear12.GetUpperBound(0), Curr.ClassCounter, 2))
                    Testo = Replace(Testo, "%%MatConf12TotalPolsPerc%%", Format(matYear12(matYear12.GetUpperBound(0), Curr.ClassCounter, 3), "Percent"))
                End If

                If DichiarazioniGeoVIS.YearsList.Count >= 3 Then
                    Testo = Replace(Testo, "%%MatConf23TotalArea%%", Format(matYear23(matYear23.GetUpperBound(0), Curr.ClassCounter, 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf23TotalAreaPerc%%", Format(matYear23(matYear23.GetUpperBound(0), Curr.ClassCounter, 1), "Percent"))
                    Testo = Replace(Testo, "%%MatConf23TotalPols%%", matYear23(matYear23.GetUpperBound(0), Curr.ClassCounter, 2))
                    Testo = Replace(Testo, "%%MatConf23TotalPolsPerc%%", Format(matYear23(matYear23.GetUpperBound(0), Curr.ClassCounter, 3), "Percent"))
                End If

                If DichiarazioniGeoVIS.YearsList.Count >= 4 Then
                    Testo = Replace(Testo, "%%MatConf34TotalArea%%", Format(matYear34(matYear34.GetUpperBound(0), Curr.ClassCounter, 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf34TotalAreaPerc%%", Format(matYear34(matYear34.GetUpperBound(0), Curr.ClassCounter, 1), "Percent"))
                    Testo = Replace(Testo, "%%MatConf34TotalPols%%", matYear34(matYear34.GetUpperBound(0), Curr.ClassCounter, 2))
                    Testo = Replace(Testo, "%%MatConf34TotalPolsPerc%%", Format(matYear34(matYear34.GetUpperBound(0), Curr.ClassCounter, 3), "Percent"))
                End If
                TextProcessed = TextProcessed & vbCr & Testo
            Next
            ' The grand-total cell uses GetUpperBound(0) for both the row and the column index.
            ' The code therefore relies on the first two matrix dimensions sharing the same upper
            ' bound.
            Testo = CurLine(4)
            If DichiarazioniGeoVIS.YearsList.Count >= 2 Then
                Testo = Replace(Testo, "%%MatConf12TotalArea%%", Format(matYear12(matYear12.GetUpperBound(0), matYear12.GetUpperBound(0), 0), "#,##0.00"))
                Testo = Replace(Testo, "%%MatConf12TotalAreaPerc%%", Format(matYear12(matYear12.GetUpperBound(0), matYear12.GetUpperBound(0), 1), "Percent"))
                Testo = Replace(Testo, "%%MatConf12TotalPols%%", matYear12(matYear12.GetUpperBound(0), matYear12.GetUpperBound(0), 2))
                Testo = Replace(Testo, "%%MatConf12TotalPolsPerc%%", Format(matYear12(matYear12.GetUpperBound(0), matYear12.GetUpperBound(0), 3), "Percent"))
            End If

            If DichiarazioniGeoVIS.YearsList.Count >= 3 Then
                Testo = Replace(Testo, "%%MatConf23TotalArea%%", Format(matYear23(matYear23.GetUpperBound(0), matYear23.GetUpperBound(0), 0), "#,##0.00"))
                Testo = Replace(Testo, "%%MatConf23TotalAreaPerc%%", Format(matYear23(matYear23.GetUpperBound(0), matYear23.GetUpperBound(0), 1), "Percent"))
                Testo = Replace(Testo, "%%MatConf23TotalPols%%", matYear23(matYear23.GetUpperBound(0), matYear23.GetUpperBound(0), 2))
                Testo = Replace(Testo, "%%MatConf23TotalPolsPerc%%", Format(matYear23(matYear23.GetUpperBound(0), matYear23.GetUpperBound(0), 3), "Percent"))
            End If

            If DichiarazioniGeoVIS.YearsList.Count >= 4 Then
                Testo = Replace(Testo, "%%MatConf34TotalArea%%", Format(matYear34(matYear34.GetUpperBound(0), matYear34.GetUpperBound(0), 0), "#,##0.00"))
                Testo = Replace(Testo, "%%MatConf34TotalAreaPerc%%", Format(matYear34(matYear34.GetUpperBound(0), matYear34.GetUpperBound(0), 1), "Percent"))
                Testo = Replace(Testo, "%%MatConf34TotalPols%%", matYear34(matYear34.GetUpperBound(0), matYear34.GetUpperBound(0), 2))
                Testo = Replace(Testo, "%%MatConf34TotalPolsPerc%%", Format(matYear34(matYear34.GetUpperBound(0), matYear34.GetUpperBound(0), 3), "Percent"))
            End If
            ' Appending the grand total after the per-class cells puts it in the last column,
            ' under the header's TOTAL cell.
            TextProcessed = TextProcessed & vbCr & Testo

            ' Closes the footer row and returns without running any other section.
            TextProcessed = TextProcessed & vbCr & CurLine(5)
            RC_FillReportProcess = TextProcessed
            Exit Function
        End If


        'General Replacements
        If InStr(TextProcessed, "%%General", CompareMethod.Text) > 0 Then
            ' Now is printed with the short-date format "d", so its appearance follows the current
            ' culture.
            TextProcessed = Replace(TextProcessed, "%%GeneralNow%%", Format(Now, "d"))
            ' The numbers of loaded years and classes are inserted as plain numbers.
            TextProcessed = Replace(TextProcessed, "%%GeneralYearsCount%%", DichiarazioniGeoVIS.YearsList.Count)
            TextProcessed = Replace(TextProcessed, "%%GeneralClassesCount%%", DichiarazioniGeoVIS.ClassStatList.Count)
        End If


        'Global Replacements
        If InStr(TextProcessed, "%%Global", CompareMethod.Text) > 0 Then
            ' Every placeholder ends with %%, so a shorter name such as %%GlobalVariableArea%%
            ' cannot match inside %%GlobalVariableAreaPerc%%. The order of replacements within a
            ' section is therefore free. Areas use the two-decimal thousands format, and polygon
            ' counts are inserted as plain numbers.
            TextProcessed = Replace(TextProcessed, "%%GlobalArea%%", Format(DichiarazioniGeoVIS.GlobalStat.TotalArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalPols%%", DichiarazioniGeoVIS.GlobalStat.TotalPols)
            TextProcessed = Replace(TextProcessed, "%%GlobalVariableArea%%", Format(DichiarazioniGeoVIS.GlobalStat.VariableArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalVariablePols%%", DichiarazioniGeoVIS.GlobalStat.VariablePols)
            TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedArea%%", Format(DichiarazioniGeoVIS.GlobalStat.UnchangedArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedPols%%", DichiarazioniGeoVIS.GlobalStat.UnchangedPols)
            ' Changed area is not stored but derived as the remainder. With a total of 100,
            ' unchanged 60 and variable 15, changed is 25.00.
            TextProcessed = Replace(TextProcessed, "%%GlobalChangedArea%%", Format(DichiarazioniGeoVIS.GlobalStat.TotalArea - DichiarazioniGeoVIS.GlobalStat.UnchangedArea - DichiarazioniGeoVIS.GlobalStat.VariableArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalChangedPols%%", DichiarazioniGeoVIS.GlobalStat.TotalPols - DichiarazioniGeoVIS.GlobalStat.UnchangedPols - DichiarazioniGeoVIS.GlobalStat.VariablePols)
            TextProcessed = Replace(TextProcessed, "%%GlobalPersistentArea%%", Format(DichiarazioniGeoVIS.GlobalStat.PersistentArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalPersistentPols%%", DichiarazioniGeoVIS.GlobalStat.PersistentPols)

            ' All three per-year slots are filled from whatever GlobalStat holds for them, however
            ' many years are loaded.
            TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedArea%%", Format(DichiarazioniGeoVIS.GlobalStat.Year2ChangedArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedPols%%", DichiarazioniGeoVIS.GlobalStat.Year2ChangedPols)
            ' Annual rates are stored as fractions and only formatted here, so 0.031 prints as
            ' 3.10%.
            TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedAreaAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year2ChangedAreaAnnualRate, "Percent"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedPolsAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year2ChangedPolsAnnualRate, "Percent"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedArea%%", Format(DichiarazioniGeoVIS.GlobalStat.Year3ChangedArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedPols%%", DichiarazioniGeoVIS.GlobalStat.Year3ChangedPols)
            TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedAreaAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year3ChangedAreaAnnualRate, "Percent"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedPolsAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year3ChangedPolsAnnualRate, "Percent"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedArea%%", Format(DichiarazioniGeoVIS.GlobalStat.Year4ChangedArea, "#,##0.00"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedPols%%", DichiarazioniGeoVIS.GlobalStat.Year4ChangedPols)
            TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedAreaAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year4ChangedAreaAnnualRate, "Percent"))
            TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedPolsAnnualRate%%", Format(DichiarazioniGeoVIS.GlobalStat.Year4ChangedPolsAnnualRate, "Percent"))

            ' Shares of the global total area are computed only when that total is positive;
            ' otherwise each share prints "-". For example, variable 15 of total 100 prints
            ' 15.00%.
            If DichiarazioniGeoVIS.GlobalStat.TotalArea > 0 Then
                TextProcessed = Replace(TextProcessed, "%%GlobalVariableAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.VariableArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                ' The changed-area share applies the remainder formula over the total: (100 - 60 -
                ' 15) / 100 gives 25.00%.
                TextProcessed = Replace(TextProcessed, "%%GlobalChangedAreaPerc%%", Format((DichiarazioniGeoVIS.GlobalStat.TotalArea - DichiarazioniGeoVIS.GlobalStat.UnchangedArea - DichiarazioniGeoVIS.GlobalStat.VariableArea) / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.UnchangedArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalPersistentAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.PersistentArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year2ChangedArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year3ChangedArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedAreaPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year4ChangedArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
            Else
                TextProcessed = Replace(TextProcessed, "%%GlobalVariableAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalChangedAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalPersistentAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedAreaPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedAreaPerc%%", "-")
            End If


            ' Polygon shares use the same guard on the global polygon count. VB's / operator
            ' divides in floating point even for whole numbers, so 3 of 12 polygons prints 25.00%.
            If DichiarazioniGeoVIS.GlobalStat.TotalPols > 0 Then
                TextProcessed = Replace(TextProcessed, "%%GlobalVariablePolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.VariablePols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedPolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.UnchangedPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalChangedPolsPerc%%", Format((DichiarazioniGeoVIS.GlobalStat.TotalPols - DichiarazioniGeoVIS.GlobalStat.UnchangedPols - DichiarazioniGeoVIS.GlobalStat.VariablePols) / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalPersistentPolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.PersistentPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedPolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year2ChangedPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedPolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year3ChangedPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedPolsPerc%%", Format(DichiarazioniGeoVIS.GlobalStat.Year4ChangedPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
            Else
                TextProcessed = Replace(TextProcessed, "%%GlobalVariablePolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalUnchangedPolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalChangedPolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalPersistentPolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear2ChangedPolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear3ChangedPolsPerc%%", "-")
                TextProcessed = Replace(TextProcessed, "%%GlobalYear4ChangedPolsPerc%%", "-")
            End If


        End If


        'Class Replacements
        If InStr(TextProcessed, "%%Class", CompareMethod.Text) > 0 Then
            ' Class placeholders need CurClass; without it they stay literal.
            If Not IsNothing(CurClass) Then
                ' %%ClassUserLabel%% receives the label as stored, while %%ClassUserLabel2%% below
                ' receives the split two-line form.
                TextProcessed = Replace(TextProcessed, "%%ClassCode%%", CurClass.ClassCode)
                TextProcessed = Replace(TextProcessed, "%%ClassUserLabel%%", CurClass.ClassUserLabel)
                Dim CurrClassUL As String
                ' Uses the same two-line label rule as the matrix header, so a class label looks
                ' the same in both places.
                If Split(CurClass.ClassUserLabel, " - ").Length >= 2 Then
                    CurrClassUL = UCase(Split(CurClass.ClassUserLabel, " - ")(0)) & "<br>" & LCase(Split(CurClass.ClassUserLabel, " - ")(1))
                ElseIf Split(CurClass.ClassUserLabel, ":").Length >= 2 Then
                    CurrClassUL = UCase(Trim(Split(CurClass.ClassUserLabel, ":")(0))) & "<br>" & LCase(Trim(Split(CurClass.ClassUserLabel, ":")(1)))
                Else
                    CurrClassUL = UCase(CurClass.ClassUserLabel)
                End If
                TextProcessed = Replace(TextProcessed, "%%ClassUserLabel2%%", CurrClassUL)


                Dim CurrClassInitialArea, CurrClassFinalArea As Double
                Dim CurrClassInitialPols, CurrClassFinalPols As Long
                ' Initial figures always come from year 1, and final figures come from the last
                ' loaded year. With three years, for example, the final area is Year3TotalArea.
                ' With a single year, initial and final are equal.
                Select Case DichiarazioniGeoVIS.YearsList.Count
                    Case 1
                        CurrClassInitialArea = CurClass.Year1TotalArea
                        CurrClassInitialPols = CurClass.Year1TotalPols
                        CurrClassFinalArea = CurClass.Year1TotalArea
                        CurrClassFinalPols = CurClass.Year1TotalPols
                    Case 2
                        CurrClassInitialArea = CurClass.Year1TotalArea
                        CurrClassInitialPols = CurClass.Year1TotalPols
                        CurrClassFinalArea = CurClass.Year2TotalArea
                        CurrClassFinalPols = CurClass.Year2TotalPols
                    Case 3
                        CurrClassInitialArea = CurClass.Year1TotalArea
                        CurrClassInitialPols = CurClass.Year1TotalPols
                        CurrClassFinalArea = CurClass.Year3TotalArea
                        CurrClassFinalPols = CurClass.Year3TotalPols
                    Case 4
                        CurrClassInitialArea = CurClass.Year1TotalArea
                        CurrClassInitialPols = CurClass.Year1TotalPols
                        CurrClassFinalArea = CurClass.Year4TotalArea
                        CurrClassFinalPols = CurClass.Year4TotalPols
                    ' Any other year count gives zeros. The per-class shares below then print "-"
                    ' and the bars are empty, while the shares of the global total print 0.00%.
                    Case Else
                        CurrClassInitialArea = 0
                        CurrClassInitialPols = 0
                        CurrClassFinalArea = 0
                        CurrClassFinalPols = 0
                End Select

                ' Initial and final polygon counts go in unformatted, like the other counts.
                TextProcessed = Replace(TextProcessed, "%%ClassInitialArea%%", Format(CurrClassInitialArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassInitialPols%%", CurrClassInitialPols)
                TextProcessed = Replace(TextProcessed, "%%ClassFinalArea%%", Format(CurrClassFinalArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassFinalPols%%", CurrClassFinalPols)

                ' The change components are inserted as stored in CurClass; none of them is
                ' derived here.
                TextProcessed = Replace(TextProcessed, "%%ClassAreaVariable%%", Format(CurClass.AreaVariable, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsVariable%%", CurClass.PolsVariable)
                TextProcessed = Replace(TextProcessed, "%%ClassAreaUnchanged%%", Format(CurClass.AreaUnChanged, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsUnchanged%%", CurClass.PolsUnChanged)
                TextProcessed = Replace(TextProcessed, "%%ClassAreaNew%%", Format(CurClass.AreaNew, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsNew%%", CurClass.PolsNew)
                TextProcessed = Replace(TextProcessed, "%%ClassAreaLost%%", Format(CurClass.AreaLost, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsLost%%", CurClass.PolsLost)
                TextProcessed = Replace(TextProcessed, "%%ClassAreaTempNew%%", Format(CurClass.AreaTempNew, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsTempNew%%", CurClass.PolsTempNew)
                TextProcessed = Replace(TextProcessed, "%%ClassAreaPersistent%%", Format(CurClass.AreaPersistent, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%ClassPolsPersistent%%", CurClass.PolsPersistent)

                ' Initial and final class sizes as shares of the global total. A class of 150 in a
                ' total of 1000 prints 15.00%.
                If DichiarazioniGeoVIS.GlobalStat.TotalArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassInitialAreaPerc%%", Format(CurrClassInitialArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassFinalAreaPerc%%", Format(CurrClassFinalArea / DichiarazioniGeoVIS.GlobalStat.TotalArea, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%ClassInitialAreaPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassFinalAreaPerc%%", "-")
                End If
                If DichiarazioniGeoVIS.GlobalStat.TotalPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassInitialPolsPerc%%", Format(CurrClassInitialPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassFinalPolsPerc%%", Format(CurrClassFinalPols / DichiarazioniGeoVIS.GlobalStat.TotalPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%ClassInitialPolsPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassFinalPolsPerc%%", "-")
                End If

                ' The variable, unchanged, new and persistent shares are relative to the class's
                ' final area. The lost and temporarily-new shares further down are relative to its
                ' initial area.
                If CurrClassFinalArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaVariablePerc%%", Format(CurClass.AreaVariable / CurrClassFinalArea, "Percent"))

                    ' The bar is built only when the template asks for it. It is a row of
                    ' identical images, and their number shows how much of the class changed in
                    ' any way.
                    If InStr(TextProcessed, "%%ClassAreaVariablePercWeight%%", CompareMethod.Text) > 0 Then
                        ' Image count = 20 × (variable + new + lost + temporarily new) ÷ initial
                        ' area. With an initial area of 100 and those four summing to 30, 20 × 30
                        ' ÷ 100 gives 6 images.
                        Dim numAreas As Double = 20 * (CurClass.AreaVariable + CurClass.AreaNew + CurClass.AreaLost + CurClass.AreaTempNew) / CurrClassInitialArea
                        ' The count is capped at 10 images. Any non-zero amount below one image is
                        ' raised to one, so small changes still show.
                        If numAreas > 10 Then numAreas = 10
                        If numAreas > 0 And numAreas < 1 Then numAreas = 1
                        Dim barMinimumWidth As Long
                        ' Image width grows with the class's larger size (initial or final)
                        ' relative to the global total: 4 plus 20 × that share, rounded. A class
                        ' of 150 in a total of 1000 gives 4 + 3 = 7.
                        If CurrClassInitialArea > CurrClassFinalArea Then
                            barMinimumWidth = CLng(4 + 20 * CurrClassInitialArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        Else
                            barMinimumWidth = CLng(4 + 20 * CurrClassFinalArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        End If
                        ' Width is capped at 12, which is reached once the class covers about 40%
                        ' of the total.
                        If barMinimumWidth > 12 Then barMinimumWidth = 12
                        ClassPerc0 = String.Empty
                        ' CInt rounds the count to the nearest whole number, with halves going to
                        ' even, so 2.5 gives 2 images. A count of 0 leaves the bar empty.
                        For CountX = 1 To CInt(numAreas)
                            ClassPerc0 = ClassPerc0 & "<img src='AreaVariable.gif' width='" & barMinimumWidth & "' alt='*'>"
                        Next
                        TextProcessed = Replace(TextProcessed, "%%ClassAreaVariablePercWeight%%", ClassPerc0)
                    End If

                    ' Unchanged area over final area: unchanged 60 of final 100 prints 60.00%.
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaUnchangedPerc%%", Format(CurClass.AreaUnChanged / CurrClassFinalArea, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaNewPerc%%", Format(CurClass.AreaNew / CurrClassFinalArea, "Percent"))
                    If InStr(TextProcessed, "%%ClassAreaNewPercWeight%%", CompareMethod.Text) > 0 Then
                        ' The new-area bar uses 10 × new ÷ final area, capped at 5, so new 30 of
                        ' final 100 gives 3 images. Its width follows the same rule as the
                        ' variable bar.
                        Dim numAreas As Double = 10 * CurClass.AreaNew / CurrClassFinalArea
                        If numAreas > 5 Then numAreas = 5
                        If numAreas > 0 And numAreas < 1 Then numAreas = 1
                        Dim barMinimumWidth As Long
                        If CurrClassInitialArea > CurrClassFinalArea Then
                            barMinimumWidth = CLng(4 + 20 * CurrClassInitialArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        Else
                            barMinimumWidth = CLng(4 + 20 * CurrClassFinalArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        End If
                        If barMinimumWidth > 12 Then barMinimumWidth = 12
                        ' Each bar kind has its own image and alt text (*, > or <), so the bars
                        ' stay distinguishable when the images are not shown.
                        ClassPerc0 = String.Empty
                        For CountX = 1 To CInt(numAreas)
                            ClassPerc0 = ClassPerc0 & "<img src='AreaNew.gif' width='" & barMinimumWidth & "' alt='>'>"
                        Next
                        TextProcessed = Replace(TextProcessed, "%%ClassAreaNewPercWeight%%", ClassPerc0)
                    End If
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaPersistentPerc%%", Format(CurClass.AreaPersistent / CurrClassFinalArea, "Percent"))
                Else
                    ' With no final area, every share prints "-" and both bars are removed
                    ' entirely.
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaVariablePerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaVariablePercWeight%%", "")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaUnchangedPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaNewPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaNewPercWeight%%", "")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaPersistentPerc%%", "-")
                End If

                ' Lost and temporarily-new shares need a positive initial area. For example, lost
                ' 20 of initial 80 prints 25.00%.
                If CurrClassInitialArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaLostPerc%%", Format(CurClass.AreaLost / CurrClassInitialArea, "Percent"))
                    If InStr(TextProcessed, "%%ClassAreaLostPercWeight%%", CompareMethod.Text) > 0 Then
                        ' Lost bar: 10 × lost ÷ initial area, capped at 5 and raised to 1 when
                        ' between 0 and 1. Lost 20 of initial 80 gives 2.5, which CInt rounds to 2
                        ' images.
                        Dim numAreas As Double = 10 * CurClass.AreaLost / CurrClassInitialArea
                        If numAreas > 5 Then numAreas = 5
                        If numAreas > 0 And numAreas < 1 Then numAreas = 1
                        Dim barMinimumWidth As Long
                        If CurrClassInitialArea > CurrClassFinalArea Then
                            barMinimumWidth = CLng(4 + 20 * CurrClassInitialArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        Else
                            barMinimumWidth = CLng(4 + 20 * CurrClassFinalArea / DichiarazioniGeoVIS.GlobalStat.TotalArea)
                        End If
                        If barMinimumWidth > 12 Then barMinimumWidth = 12
                        ClassPerc0 = String.Empty
                        For CountX = 1 To CInt(numAreas)
                            ClassPerc0 = ClassPerc0 & "<img src='AreaLost.gif' width='" & barMinimumWidth & "' alt='<'>"
                        Next
                        TextProcessed = Replace(TextProcessed, "%%ClassAreaLostPercWeight%%", ClassPerc0)
                    End If
                    ' Temporarily-new area is also measured against the initial area, not the
                    ' final one.
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaTempNewPerc%%", Format(CurClass.AreaTempNew / CurrClassInitialArea, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaLostPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaLostPercWeight%%", "")
                    TextProcessed = Replace(TextProcessed, "%%ClassAreaTempNewPerc%%", "-")
                End If

                ' Polygon shares follow the area pattern: variable, unchanged, new and persistent
                ' polygons are divided by the final polygon count.
                If CurrClassFinalPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsVariablePerc%%", Format(CurClass.PolsVariable / CurrClassFinalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsUnchangedPerc%%", Format(CurClass.PolsUnChanged / CurrClassFinalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsNewPerc%%", Format(CurClass.PolsNew / CurrClassFinalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsPersistentPerc%%", Format(CurClass.PolsPersistent / CurrClassFinalPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsVariablePerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsUnchangedPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsNewPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsPersistentPerc%%", "-")
                End If


                ' Lost and temporarily-new polygons are divided by the initial polygon count, and
                ' print "-" when that count is zero.
                If CurrClassInitialPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsLostPerc%%", Format(CurClass.PolsLost / CurrClassInitialPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsTempNewPerc%%", Format(CurClass.PolsTempNew / CurrClassInitialPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsLostPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%ClassPolsTempNewPerc%%", "-")
                End If

            End If
        End If


        'Year Replacements
        If InStr(TextProcessed, "%%Year", CompareMethod.Text) > 0 Then
            ' Placeholders for the current year setting need CurYear. Their values are inserted
            ' without formatting.
            If Not IsNothing(CurYear) Then
                TextProcessed = Replace(TextProcessed, "%%YearsIndex%%", CurYear.Index)
                TextProcessed = Replace(TextProcessed, "%%YearsAttributeCode%%", CurYear.AttributeCODE)
                TextProcessed = Replace(TextProcessed, "%%YearsAttributeUserLabel%%", CurYear.AttributeUserLabel)
                TextProcessed = Replace(TextProcessed, "%%YearsAttributePerc%%", CurYear.AttributePERC)
            End If
            ' Per-year class figures need CurClass. All four year slots are filled regardless of
            ' how many years are loaded.
            If Not IsNothing(CurClass) Then
                '1st Year
                TextProcessed = Replace(TextProcessed, "%%Year1TotalArea%%", Format(CurClass.Year1TotalArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year1TotalPols%%", CurClass.Year1TotalPols)

                '2nd Year
                TextProcessed = Replace(TextProcessed, "%%Year2TotalArea%%", Format(CurClass.Year2TotalArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year2TotalPols%%", CurClass.Year2TotalPols)
                TextProcessed = Replace(TextProcessed, "%%Year2NewArea%%", Format(CurClass.Year2NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year2NewPols%%", CurClass.Year2NewPols)
                TextProcessed = Replace(TextProcessed, "%%Year2LostArea%%", Format(CurClass.Year2LostArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year2LostPols%%", CurClass.Year2LostPols)
                ' Unchanged is derived as that year's total minus its new part. A Year2 total of
                ' 120 with 20 new gives 100.00.
                TextProcessed = Replace(TextProcessed, "%%Year2UnchangedArea%%", Format(CurClass.Year2TotalArea - CurClass.Year2NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year2UnchangedPols%%", CurClass.Year2TotalPols - CurClass.Year2NewPols)

                ' Class annual rates are stored as fractions and formatted as percentages.
                TextProcessed = Replace(TextProcessed, "%%Year2ChangedAreaAnnualRate%%", Format(CurClass.Year2ChangedAreaAnnualRate, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%Year2ChangedPolsAnnualRate%%", Format(CurClass.Year2ChangedPolsAnnualRate, "Percent"))

                '3rd Year
                TextProcessed = Replace(TextProcessed, "%%Year3TotalArea%%", Format(CurClass.Year3TotalArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year3TotalPols%%", CurClass.Year3TotalPols)
                TextProcessed = Replace(TextProcessed, "%%Year3NewArea%%", Format(CurClass.Year3NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year3NewPols%%", CurClass.Year3NewPols)
                TextProcessed = Replace(TextProcessed, "%%Year3LostArea%%", Format(CurClass.Year3LostArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year3LostPols%%", CurClass.Year3LostPols)
                TextProcessed = Replace(TextProcessed, "%%Year3UnchangedArea%%", Format(CurClass.Year3TotalArea - CurClass.Year3NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year3UnchangedPols%%", CurClass.Year3TotalPols - CurClass.Year3NewPols)

                TextProcessed = Replace(TextProcessed, "%%Year3ChangedAreaAnnualRate%%", Format(CurClass.Year3ChangedAreaAnnualRate, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%Year3ChangedPolsAnnualRate%%", Format(CurClass.Year3ChangedPolsAnnualRate, "Percent"))

                '4th Year
                TextProcessed = Replace(TextProcessed, "%%Year4TotalArea%%", Format(CurClass.Year4TotalArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year4TotalPols%%", CurClass.Year4TotalPols)
                TextProcessed = Replace(TextProcessed, "%%Year4NewArea%%", Format(CurClass.Year4NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year4NewPols%%", CurClass.Year4NewPols)
                TextProcessed = Replace(TextProcessed, "%%Year4LostArea%%", Format(CurClass.Year4LostArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year4LostPols%%", CurClass.Year4LostPols)
                TextProcessed = Replace(TextProcessed, "%%Year4UnchangedArea%%", Format(CurClass.Year4TotalArea - CurClass.Year4NewArea, "#,##0.00"))
                TextProcessed = Replace(TextProcessed, "%%Year4UnchangedPols%%", CurClass.Year4TotalPols - CurClass.Year4NewPols)

                TextProcessed = Replace(TextProcessed, "%%Year4ChangedAreaAnnualRate%%", Format(CurClass.Year4ChangedAreaAnnualRate, "Percent"))
                TextProcessed = Replace(TextProcessed, "%%Year4ChangedPolsAnnualRate%%", Format(CurClass.Year4ChangedPolsAnnualRate, "Percent"))


                ' The change lists are built only when the word "Changes" occurs anywhere in the
                ' fragment, and each list only when its own placeholder does.
                If InStr(TextProcessed, "Changes", CompareMethod.Text) > 0 Then
                    Dim cVariation As DichiarazioniGeoVIS.ClassVariations
                    ' Each list renders a ClassVariations collection as stacked entries. Each
                    ' entry shows its label in the n3 font, its area in d1, and its polygon count
                    ' in n4 as "(n polygons)". An empty collection prints a single "-" in d1.
                    If InStr(TextProcessed, "%%Year2ChangesFrom%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year2ChangesFrom.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year2ChangesFrom
                                ' The first entry is recognised by the still-empty accumulator and
                                ' gets no leading separator.
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ' Every later entry is preceded by <hr>, so entries are
                                    ' separated by rules, not followed by one.
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        ' Each built list replaces its placeholder, and ClassPerc0 is rebuilt from
                        ' scratch for the next list.
                        TextProcessed = Replace(TextProcessed, "%%Year2ChangesFrom%%", ClassPerc0)
                    End If

                    ' Same rendering for the Year2ChangesTo collection.
                    If InStr(TextProcessed, "%%Year2ChangesTo%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year2ChangesTo.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year2ChangesTo
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        TextProcessed = Replace(TextProcessed, "%%Year2ChangesTo%%", ClassPerc0)
                    End If

                    ' The year-3 lists repeat the year-2 rendering with their own collections.
                    If InStr(TextProcessed, "%%Year3ChangesFrom%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year3ChangesFrom.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year3ChangesFrom
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        TextProcessed = Replace(TextProcessed, "%%Year3ChangesFrom%%", ClassPerc0)
                    End If

                    If InStr(TextProcessed, "%%Year3ChangesTo%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year3ChangesTo.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year3ChangesTo
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        TextProcessed = Replace(TextProcessed, "%%Year3ChangesTo%%", ClassPerc0)
                    End If


                    ' The year-4 lists are built the same way.
                    If InStr(TextProcessed, "%%Year4ChangesFrom%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year4ChangesFrom.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year4ChangesFrom
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        TextProcessed = Replace(TextProcessed, "%%Year4ChangesFrom%%", ClassPerc0)
                    End If

                    If InStr(TextProcessed, "%%Year4ChangesTo%%", CompareMethod.Text) > 0 Then
                        If CurClass.Year4ChangesTo.Count < 1 Then
                            ClassPerc0 = iCld1 & "-" & iCe
                        Else
                            ClassPerc0 = String.Empty
                            For Each cVariation In CurClass.Year4ChangesTo
                                If ClassPerc0 = String.Empty Then
                                    ClassPerc0 = iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                Else
                                    ClassPerc0 &= "<hr>" & iCn3 & cVariation.ClassUserLabel & iCe & "<br>" & iCld1 & Format(cVariation.ChangedArea, "#,##0.00") & iCe & iCn4 & "<br>(" & Format(cVariation.ChangedPols, "") & " polygons)" & iCe
                                End If
                            Next
                        End If
                        TextProcessed = Replace(TextProcessed, "%%Year4ChangesTo%%", ClassPerc0)
                    End If
                End If


                ' Each year's new and lost shares are relative to the previous year's total: Year2
                ' over Year1, Year3 over Year2, Year4 over Year3. For example, 10 new against a
                ' Year1 total of 200 prints 5.00%. A zero previous total prints "-".
                If CurClass.Year1TotalArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year2NewAreaPerc%%", Format(CurClass.Year2NewArea / CurClass.Year1TotalArea, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year2LostAreaPerc%%", Format(CurClass.Year2LostArea / CurClass.Year1TotalArea, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year2NewAreaPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year2LostAreaPerc%%", "-")
                End If

                If CurClass.Year1TotalPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year2NewPolsPerc%%", Format(CurClass.Year2NewPols / CurClass.Year1TotalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year2LostPolsPerc%%", Format(CurClass.Year2LostPols / CurClass.Year1TotalPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year2NewPolsPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year2LostPolsPerc%%", "-")
                End If

                If CurClass.Year2TotalArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year3NewAreaPerc%%", Format(CurClass.Year3NewArea / CurClass.Year2TotalArea, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year3LostAreaPerc%%", Format(CurClass.Year3LostArea / CurClass.Year2TotalArea, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year3NewAreaPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year3LostAreaPerc%%", "-")
                End If

                If CurClass.Year2TotalPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year3NewPolsPerc%%", Format(CurClass.Year3NewPols / CurClass.Year2TotalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year3LostPolsPerc%%", Format(CurClass.Year3LostPols / CurClass.Year2TotalPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year3NewPolsPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year3LostPolsPerc%%", "-")
                End If

                If CurClass.Year3TotalArea > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year4NewAreaPerc%%", Format(CurClass.Year4NewArea / CurClass.Year3TotalArea, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year4LostAreaPerc%%", Format(CurClass.Year4LostArea / CurClass.Year3TotalArea, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year4NewAreaPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year4LostAreaPerc%%", "-")
                End If

                If CurClass.Year3TotalPols > 0 Then
                    TextProcessed = Replace(TextProcessed, "%%Year4NewPolsPerc%%", Format(CurClass.Year4NewPols / CurClass.Year3TotalPols, "Percent"))
                    TextProcessed = Replace(TextProcessed, "%%Year4LostPolsPerc%%", Format(CurClass.Year4LostPols / CurClass.Year3TotalPols, "Percent"))
                Else
                    TextProcessed = Replace(TextProcessed, "%%Year4NewPolsPerc%%", "-")
                    TextProcessed = Replace(TextProcessed, "%%Year4LostPolsPerc%%", "-")
                End If

            End If
        End If

        'Class Replacements (matrix)
        If InStr(TextProcessed, "%%MatConf", CompareMethod.Text) > 0 Then
            ' Matrix-row fragments fill one table row for CurClass: a label cell, one cell per
            ' class, and a row-total cell. Unlike the header and footer there is no marker to
            ' strip, so whatever precedes the first carriage return is discarded. This fragment
            ' must also split into at least six parts.
            If Not IsNothing(CurClass) Then
                CurLine = Split(TextProcessed, vbCr)
                ' The row opens with the label cell that describes CurClass.
                TextProcessed = CurLine(1) & vbCr & CurLine(2)

                TextProcessed = Replace(TextProcessed, "%%MatConfClassCode%%", CurClass.ClassCode)
                TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel%%", CurClass.ClassUserLabel)

                ' Same label split rule as the header, so row and column labels match.
                If Split(CurClass.ClassUserLabel, " - ").Length >= 2 Then
                    ClassPerc0 = UCase(Split(CurClass.ClassUserLabel, " - ")(0)) & "<br>" & LCase(Split(CurClass.ClassUserLabel, " - ")(1))
                ElseIf Split(CurClass.ClassUserLabel, ":").Length >= 2 Then
                    ClassPerc0 = UCase(Trim(Split(CurClass.ClassUserLabel, ":")(0))) & "<br>" & LCase(Trim(Split(CurClass.ClassUserLabel, ":")(1)))
                Else
                    ClassPerc0 = UCase(CurClass.ClassUserLabel)
                End If

                TextProcessed = Replace(TextProcessed, "%%MatConfClassUserLabel2%%", ClassPerc0)

                ' One cell per column class, in the same ClassStatList order as the header. Each
                ' cell reads the matrix entry at (CurClass row, column class) from every loaded
                ' year pair.
                For Each Curr As DichiarazioniGeoVIS.ClassStatistics In DichiarazioniGeoVIS.ClassStatList
                    ' CurLine(3) is the cell template, copied fresh for each column so earlier
                    ' replacements do not carry over.
                    Testo = CurLine(3)
                    ' Uses the same year-count gating as the footer: each pair's placeholders are
                    ' filled only when enough years exist.
                    If DichiarazioniGeoVIS.YearsList.Count >= 2 Then
                        Testo = Replace(Testo, "%%MatConf12Area%%", Format(matYear12(CurClass.ClassCounter, Curr.ClassCounter, 0), "#,##0.00"))
                        Testo = Replace(Testo, "%%MatConf12AreaPerc%%", Format(matYear12(CurClass.ClassCounter, Curr.ClassCounter, 1), "Percent"))
                        ' The Perc0 variants print shares with no decimals, so 0.257 gives 26%.
                        Testo = Replace(Testo, "%%MatConf12AreaPerc0%%", Format(matYear12(CurClass.ClassCounter, Curr.ClassCounter, 1), "#0%"))
                        Testo = Replace(Testo, "%%MatConf12Pols%%", matYear12(CurClass.ClassCounter, Curr.ClassCounter, 2))
                        Testo = Replace(Testo, "%%MatConf12PolsPerc%%", Format(matYear12(CurClass.ClassCounter, Curr.ClassCounter, 3), "Percent"))
                        Testo = Replace(Testo, "%%MatConf12PolsPerc0%%", Format(matYear12(CurClass.ClassCounter, Curr.ClassCounter, 3), "#0%"))
                    End If

                    If DichiarazioniGeoVIS.YearsList.Count >= 3 Then
                        Testo = Replace(Testo, "%%MatConf23Area%%", Format(matYear23(CurClass.ClassCounter, Curr.ClassCounter, 0), "#,##0.00"))
                        Testo = Replace(Testo, "%%MatConf23AreaPerc%%", Format(matYear23(CurClass.ClassCounter, Curr.ClassCounter, 1), "Percent"))
                        Testo = Replace(Testo, "%%MatConf23AreaPerc0%%", Format(matYear23(CurClass.ClassCounter, Curr.ClassCounter, 1), "#0%"))
                        Testo = Replace(Testo, "%%MatConf23Pols%%", matYear23(CurClass.ClassCounter, Curr.ClassCounter, 2))
                        Testo = Replace(Testo, "%%MatConf23PolsPerc%%", Format(matYear23(CurClass.ClassCounter, Curr.ClassCounter, 3), "Percent"))
                        Testo = Replace(Testo, "%%MatConf23PolsPerc0%%", Format(matYear23(CurClass.ClassCounter, Curr.ClassCounter, 3), "#0%"))
                    End If

                    If DichiarazioniGeoVIS.YearsList.Count >= 4 Then
                        Testo = Replace(Testo, "%%MatConf34Area%%", Format(matYear34(CurClass.ClassCounter, Curr.ClassCounter, 0), "#,##0.00"))
                        Testo = Replace(Testo, "%%MatConf34AreaPerc%%", Format(matYear34(CurClass.ClassCounter, Curr.ClassCounter, 1), "Percent"))
                        Testo = Replace(Testo, "%%MatConf34AreaPerc0%%", Format(matYear34(CurClass.ClassCounter, Curr.ClassCounter, 1), "#0%"))
                        Testo = Replace(Testo, "%%MatConf34Pols%%", matYear34(CurClass.ClassCounter, Curr.ClassCounter, 2))
                        Testo = Replace(Testo, "%%MatConf34PolsPerc%%", Format(matYear34(CurClass.ClassCounter, Curr.ClassCounter, 3), "Percent"))
                        Testo = Replace(Testo, "%%MatConf34PolsPerc0%%", Format(matYear34(CurClass.ClassCounter, Curr.ClassCounter, 3), "#0%"))
                    End If
                    ' Each filled cell is appended after the previous one, which keeps the
                    ' header's column order.
                    TextProcessed = TextProcessed & vbCr & Testo
                Next
                ' The row total comes from each matrix's last column index, with the same year
                ' gating as the cells.
                Testo = CurLine(4)
                If DichiarazioniGeoVIS.YearsList.Count >= 2 Then
                    Testo = Replace(Testo, "%%MatConf12TotalArea%%", Format(matYear12(CurClass.ClassCounter, matYear12.GetUpperBound(0), 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf12TotalAreaPerc%%", Format(matYear12(CurClass.ClassCounter, matYear12.GetUpperBound(0), 1), "Percent"))
                    Testo = Replace(Testo, "%%MatConf12TotalPols%%", matYear12(CurClass.ClassCounter, matYear12.GetUpperBound(0), 2))
                    Testo = Replace(Testo, "%%MatConf12TotalPolsPerc%%", Format(matYear12(CurClass.ClassCounter, matYear12.GetUpperBound(0), 3), "Percent"))
                End If

                If DichiarazioniGeoVIS.YearsList.Count >= 3 Then
                    Testo = Replace(Testo, "%%MatConf23TotalArea%%", Format(matYear23(CurClass.ClassCounter, matYear23.GetUpperBound(0), 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf23TotalAreaPerc%%", Format(matYear23(CurClass.ClassCounter, matYear23.GetUpperBound(0), 1), "Percent"))
                    Testo = Replace(Testo, "%%MatConf23TotalPols%%", matYear23(CurClass.ClassCounter, matYear23.GetUpperBound(0), 2))
                    Testo = Replace(Testo, "%%MatConf23TotalPolsPerc%%", Format(matYear23(CurClass.ClassCounter, matYear23.GetUpperBound(0), 3), "Percent"))
                End If

                If DichiarazioniGeoVIS.YearsList.Count >= 4 Then
                    Testo = Replace(Testo, "%%MatConf34TotalArea%%", Format(matYear34(CurClass.ClassCounter, matYear34.GetUpperBound(0), 0), "#,##0.00"))
                    Testo = Replace(Testo, "%%MatConf34TotalAreaPerc%%", Format(matYear34(CurClass.ClassCounter, matYear34.GetUpperBound(0), 1), "Percent"))
                    Testo = Replace(Testo, "%%MatConf34TotalPols%%", matYear34(CurClass.ClassCounter, matYear34.GetUpperBound(0), 2))
                    Testo = Replace(Testo, "%%MatConf34TotalPolsPerc%%", Format(matYear34(CurClass.ClassCounter, matYear34.GetUpperBound(0), 3), "Percent"))
                End If
                TextProcessed = TextProcessed & vbCr & Testo

                ' The closing part of the row ends the matrix row.
                TextProcessed = TextProcessed & vbCr & CurLine(5)
            End If
        End If


        ' The result after all sections have run. Placeholders that no section recognised are
        ' returned unchanged.
        RC_FillReportProcess = TextProcessed

    End Function


End Module
End Namespace
