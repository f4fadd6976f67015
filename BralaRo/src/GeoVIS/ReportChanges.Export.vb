' Exports land-cover change matrices between consecutive attribute years, either as an Excel
' workbook built through COM automation (.xls) or as a semicolon-separated text file (.csv). Each
' year pair reads a module-level matrix (matYear12, matYear23 or matYear34), whose layer 0 is
' written as area and layer 2 as polygon counts, with class labels and a TOTAL row and column. If
' anything in the Excel path throws, the function switches the extension to .csv and calls itself,
' so the caller gets the CSV path. The return value is the path written, or an empty string when
' the inputs fail validation or the extension is neither .xls nor .csv.
Option Compare Text
Option Explicit On
Imports System.Windows.Forms
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.IO

Namespace GeoVIS
Partial Module ReportChanges

    Public Function RC_ExportChanges(ByVal FileOut As String) As String

        Dim statYearI As String
        Dim statYearF As String
        ' The declared bounds do not matter, because each Select Case assigns a module matrix to
        ' this variable and arrays are reference types. The code reads indices 1 to
        ' ClassStatList.Count + 1 in the first two dimensions, and layers 0 and 2 in the third.
        Dim matricecorrente(1, 1, 4) As Double
        Dim returnflag As String = String.Empty

        ' Option Compare Text makes this comparison case-insensitive, so ".XLS" also takes the
        ' Excel branch.
        If System.IO.Path.GetExtension(FileOut) = ".xls" Then
            Try
                ' At least two years are needed to form a pair. YearsList is read at indices 1 to
                ' 4, and only pair indices 2, 3 and 4 have a matrix case below.
                If YearsList.Count < 2 Then
                    MsgBox(My.Resources.ErrorYearsNotSet, MsgBoxStyle.Critical)
                    Return returnflag
                End If

                If ClassStatList.Count < 1 Then
                    MsgBox(My.Resources.ErrorNoCodedPolygons, MsgBoxStyle.Critical)
                    Return returnflag
                End If

                Dim initialrow As Integer = 4
                ' Any existing file is removed first, so the SaveAs below writes a fresh workbook
                ' at that path.
                If File.Exists(FileOut) Then File.Delete(FileOut)
                Dim exApp As Excel.Application
                ' CreateObject late-binds to an installed Excel. If none is available it throws,
                ' and the Catch block falls back to CSV output.
                exApp = CType(CreateObject("Excel.Application", ""), Excel.Application)
                'Avvio Excel e visualizzo
                exApp.Visible = True
                'Aggiungo WorkBook
                Dim exWB As Excel.Workbook
                exWB = exApp.Workbooks.Add
                ' Alerts are turned off so that deleting sheets does not ask the user for
                ' confirmation. They are turned back on right after.
                exApp.DisplayAlerts = False
                'Rimuovo eventuali fogli in eccesso
                Do While exWB.Worksheets.Count > 1
                    ' A new workbook may start with several sheets. Deleting the active one until
                    ' a single sheet remains gives the loop below a known starting point.
                    exWB.ActiveSheet.Delete()
                Loop
                exApp.DisplayAlerts = True


                Dim cella As Excel.Range
                Dim exWST1 As Excel.Worksheet
                Dim exWST2 As Excel.Worksheet
                ' The loop runs from the last pair down because Worksheets.Add with no position
                ' inserts before the active sheet. With three years, this leaves the sheet order
                ' AREA 1vs2, POLS 1vs2, AREA 2vs3, POLS 2vs3.
                For yrindex As Integer = YearsList.Count To 2 Step -1
                    statYearI = String.Empty
                    statYearF = String.Empty
                    Select Case yrindex
                        Case 2
                            matricecorrente = matYear12
                            statYearI = YearsList.Item(1).AttributeCODE
                            statYearF = YearsList.Item(2).AttributeCODE
                        Case 3
                            matricecorrente = matYear23
                            statYearI = YearsList.Item(2).AttributeCODE
                            statYearF = YearsList.Item(3).AttributeCODE
                        Case 4
                            matricecorrente = matYear34
                            statYearI = YearsList.Item(3).AttributeCODE
                            statYearF = YearsList.Item(4).AttributeCODE
                    End Select
                    ' The first iteration reuses the one sheet left after the deletions; every
                    ' later iteration adds a new sheet.
                    If yrindex = YearsList.Count Then
                        exWST1 = CType(exWB.ActiveSheet, Excel.Worksheet)
                    Else
                        exWST1 = CType(exWB.Worksheets.Add(, , , ), Excel.Worksheet)
                    End If
                    exWST1.Name = "POLS " & (yrindex - 1) & "vs" & yrindex
                    exWST2 = CType(exWB.Worksheets.Add(, , , ), Excel.Worksheet)
                    exWST2.Name = "AREA " & (yrindex - 1) & "vs" & yrindex


                    'Scrivo dati 
                    'Results1
                    exWST1.Cells(1, 1).value = "Project : "
                    exWST1.Cells(1, 2).value = System.IO.Path.GetFileNameWithoutExtension(Settings.ProjectPath)
                    exWST1.Cells(2, 1).value = "Attribute " & (yrindex - 1) & " : "
                    exWST1.Cells(2, 2).value = statYearI
                    exWST1.Cells(3, 1).value = "Attribute " & yrindex & " : "
                    exWST1.Cells(3, 2).value = statYearF

                    'Results2
                    exWST2.Cells(1, 1).value = "Project : "
                    exWST2.Cells(1, 2).value = System.IO.Path.GetFileNameWithoutExtension(Settings.ProjectPath)
                    exWST2.Cells(2, 1).value = "Attribute " & (yrindex - 1) & " : "
                    exWST2.Cells(2, 2).value = statYearI
                    exWST2.Cells(3, 1).value = "Attribute " & yrindex & " : "
                    exWST2.Cells(3, 2).value = statYearF

                    ' Rows 1 to 3 hold the project and attribute information and row 4 stays
                    ' empty, so the table's header row is row 5. Its top-left cell holds the sheet
                    ' name.
                    exWST1.Cells(1 + initialrow, 1).value = exWST1.Name
                    exWST2.Cells(1 + initialrow, 1).value = exWST2.Name
                    For Each thisclass As ClassStatistics In ClassStatList
                        ' ClassCounter fixes both the column and the row of a class label. For
                        ' example, ClassCounter 1 goes to column 2 of header row 5 and to column 1
                        ' of row 6.
                        exWST1.Cells(1 + initialrow, thisclass.ClassCounter + 1).value = thisclass.ClassUserLabel
                        exWST1.Cells(thisclass.ClassCounter + 1 + initialrow, 1).value = thisclass.ClassUserLabel
                        exWST2.Cells(1 + initialrow, thisclass.ClassCounter + 1).value = thisclass.ClassUserLabel
                        exWST2.Cells(thisclass.ClassCounter + 1 + initialrow, 1).value = thisclass.ClassUserLabel
                    Next

                    ' TOTAL takes the slot after the last class. With 3 classes, that is column 5
                    ' and row 9.
                    exWST1.Cells(1 + initialrow, ClassStatList.Count + 2).value = "TOTAL"
                    exWST1.Cells(ClassStatList.Count + 2 + initialrow, 1).value = "TOTAL"
                    exWST2.Cells(1 + initialrow, ClassStatList.Count + 2).value = "TOTAL"
                    exWST2.Cells(ClassStatList.Count + 2 + initialrow, 1).value = "TOTAL"

                    ' Matrix index Count + 1 holds the totals, so it lands under the TOTAL labels.
                    ' With 3 classes, matrix(4, 4) goes to row 4 + 1 + 4 = 9, column 5.
                    For linee As Integer = 1 To ClassStatList.Count + 1
                        For colonnee As Integer = 1 To ClassStatList.Count + 1
                            ' The POLS sheet takes layer 2 and the AREA sheet takes layer 0,
                            ' matching the CSV sections below.
                            exWST1.Cells(linee + 1 + initialrow, colonnee + 1).Value = matricecorrente(linee, colonnee, 2)
                            exWST2.Cells(linee + 1 + initialrow, colonnee + 1).Value = matricecorrente(linee, colonnee, 0)
                        Next
                    Next

                    'Formattazione celle
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Font.Bold = True
                    ' The whole table, labels and totals included, first gets the header styling:
                    ' bold text, text colour index 2 and fill colour index 56.
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Font.ColorIndex = 2
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Interior.ColorIndex = 56
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).VerticalAlignment =
                    Excel.XlVAlign.xlVAlignCenter

                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).HorizontalAlignment =
                    Excel.XlHAlign.xlHAlignCenter


                    ' Only the class-by-class cells are restyled back to plain text, from row
                    ' initialrow + 2 and column 2 up to the last class. The TOTAL row and column
                    ' stay outside this range and keep the header look.
                    exWST1.Range(exWST1.Cells(2 + initialrow, 2), exWST1.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Font.Bold = False
                    exWST1.Range(exWST1.Cells(2 + initialrow, 2), exWST1.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Font.ColorIndex = 1
                    exWST1.Range(exWST1.Cells(2 + initialrow, 2), exWST1.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Interior.ColorIndex = 2
                    ' This alignment range does run through the TOTAL row and column, so totals
                    ' align like the data cells.
                    exWST1.Range(exWST1.Cells(2 + initialrow, 2), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).HorizontalAlignment =
                    Excel.XlHAlign.xlHAlignGeneral

                    ' A thin border is drawn on every cell of the table, header and totals
                    ' included.
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Borders.Weight = Excel.XlBorderWeight.xlThin

                    ' AutoFit on the header row's EntireColumn sizes each table column to its
                    ' contents, including the project lines above.
                    exWST1.Range(exWST1.Cells(1 + initialrow, 1), exWST1.Cells(1 + initialrow, ClassStatList.Count + 2)).EntireColumn.AutoFit()


                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Font.Bold = True
                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Font.ColorIndex = 2
                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Interior.ColorIndex = 56
                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).VerticalAlignment =
                    Excel.XlVAlign.xlVAlignCenter

                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).HorizontalAlignment =
                    Excel.XlHAlign.xlHAlignCenter

                    exWST2.Range(exWST2.Cells(2 + initialrow, 2), exWST2.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Font.Bold = False
                    exWST2.Range(exWST2.Cells(2 + initialrow, 2), exWST2.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Font.ColorIndex = 1
                    exWST2.Range(exWST2.Cells(2 + initialrow, 2), exWST2.Cells(ClassStatList.Count + 2 + initialrow - 1, ClassStatList.Count + 2 - 1)).Interior.ColorIndex = 2

                    exWST2.Range(exWST2.Cells(2 + initialrow, 2), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).HorizontalAlignment =
                    Excel.XlHAlign.xlHAlignGeneral

                    ' Only the AREA sheet gets a two-decimal number format. The POLS sheet keeps
                    ' Excel's general format.
                    exWST2.Range(exWST2.Cells(2 + initialrow, 2), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).NumberFormat = "#0.00"
                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(ClassStatList.Count + 2 + initialrow, ClassStatList.Count + 2)).Borders.Weight = Excel.XlBorderWeight.xlThin
                    exWST2.Range(exWST2.Cells(1 + initialrow, 1), exWST2.Cells(1 + initialrow, ClassStatList.Count + 2)).EntireColumn.AutoFit()
                Next

                ' Optional SaveAs arguments are passed as Missing.Value so Excel applies its
                ' defaults to them.
                exWB.SaveAs(FileOut, _
                        System.Reflection.Missing.Value, _
                        System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, _
                        System.Reflection.Missing.Value, _
                        Excel.XlSaveAsAccessMode.xlNoChange, _
                        System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)

                cella = Nothing
                exWST1 = Nothing
                exWB = Nothing
                ' Excel was made visible and is not quit. Setting UserControl hands the open
                ' instance and workbook over to the user.
                exApp.UserControl = True

            Catch ex As Exception
                ' Any exception in the Excel path lands here, not only a missing Excel.
                MsgBox(My.Resources.ErrorExcelNotFound, MsgBoxStyle.Exclamation)
                FileOut = System.IO.Path.ChangeExtension(FileOut, ".csv")
                ' The recursive call goes to the CSV branch because the extension is now .csv. Its
                ' result, the CSV path or an empty string, is returned directly.
                returnflag = RC_ExportChanges(FileOut)
                Return returnflag
            End Try

        ElseIf LCase(System.IO.Path.GetExtension(FileOut)) = ".csv" Then

            ' These checks repeat the Excel branch's checks because this branch can be entered
            ' directly as well as through the fallback.
            If YearsList.Count < 2 Then
                MsgBox(My.Resources.ErrorYearsNotSet, MsgBoxStyle.Critical)
                Return returnflag
            End If

            If ClassStatList.Count < 1 Then
                MsgBox(My.Resources.ErrorNoCodedPolygons, MsgBoxStyle.Critical)
                Return returnflag
            End If


            If File.Exists(FileOut) Then File.Delete(FileOut)

            ' StreamWriter writes UTF-8 by default and replaces the file if it exists.
            Dim sw As StreamWriter
            sw = New StreamWriter(FileOut)
            'Scrivo dati
            For yrindex As Integer = 2 To YearsList.Count
                statYearI = String.Empty
                statYearF = String.Empty
                Select Case yrindex
                    Case 2
                        matricecorrente = matYear12
                        statYearI = YearsList.Item(1).AttributeCODE
                        statYearF = YearsList.Item(2).AttributeCODE
                    Case 3
                        matricecorrente = matYear23
                        statYearI = YearsList.Item(2).AttributeCODE
                        statYearF = YearsList.Item(3).AttributeCODE
                    Case 4
                        matricecorrente = matYear34
                        statYearI = YearsList.Item(3).AttributeCODE
                        statYearF = YearsList.Item(4).AttributeCODE
                End Select

                sw.WriteLine("CHANGES FROM TIME " & (yrindex - 1) & " TO " & yrindex & " (AREA)")
                sw.WriteLine("Attribute " & (yrindex - 1) & " : " & statYearI)
                sw.WriteLine("Attribute " & yrindex & " : " & statYearF)
                sw.WriteLine(String.Empty)
                Dim intestazione As String = String.Empty
                ' The leading semicolon leaves the first cell empty above the row labels, for
                ' example ";A;B;TOTAL".
                For Each thisclass As ClassStatistics In ClassStatList
                    intestazione &= ";" & thisclass.ClassUserLabel
                Next
                intestazione &= ";TOTAL"
                sw.WriteLine(intestazione)
                ' Rows follow ClassStatList order, while each row's values are read by
                ' ClassCounter and column index 1 to Count + 1.
                For Each thisclass As ClassStatistics In ClassStatList
                    intestazione = thisclass.ClassUserLabel
                    For i As Integer = 1 To ClassStatList.Count + 1
                        ' Concatenating a Double with & formats it using the current culture. In
                        ' some locales the decimal separator is a comma, which does not clash with
                        ' the semicolon delimiter.
                        intestazione &= ";" & matricecorrente(thisclass.ClassCounter, i, 0)
                    Next
                    sw.WriteLine(intestazione)
                Next
                ' The last row reads matrix row Count + 1, the totals, just as in the Excel table.
                intestazione = "TOTAL"
                For i As Integer = 1 To ClassStatList.Count + 1
                    intestazione &= ";" & matricecorrente(ClassStatList.Count + 1, i, 0)
                Next
                sw.WriteLine(intestazione)

                sw.WriteLine(String.Empty)
                sw.WriteLine("CHANGES FROM TIME " & (yrindex - 1) & " TO " & yrindex & " (NUMBER OF POLYGONS)")
                sw.WriteLine("Attribute " & (yrindex - 1) & " : " & statYearI)
                sw.WriteLine("Attribute " & yrindex & " : " & statYearF)
                sw.WriteLine(String.Empty)
                intestazione = String.Empty
                For Each thisclass As ClassStatistics In ClassStatList
                    intestazione &= ";" & thisclass.ClassUserLabel
                Next
                intestazione &= ";TOTAL"
                sw.WriteLine(intestazione)
                For Each thisclass As ClassStatistics In ClassStatList
                    intestazione = thisclass.ClassUserLabel
                    For i As Integer = 1 To ClassStatList.Count + 1
                        ' This second block repeats the first one with layer 2 in place of layer
                        ' 0, the same layer shown on the POLS sheets.
                        intestazione &= ";" & matricecorrente(thisclass.ClassCounter, i, 2)
                    Next
                    sw.WriteLine(intestazione)
                Next
                intestazione = "TOTAL"
                For i As Integer = 1 To ClassStatList.Count + 1
                    intestazione &= ";" & matricecorrente(ClassStatList.Count + 1, i, 2)
                Next
                sw.WriteLine(intestazione)
                sw.WriteLine(String.Empty)
            Next
            ' Close flushes the buffered text to disk.
            sw.Close()
        Else
            ' An unsupported extension writes nothing and returns an empty string.
            Return returnflag
        End If

        ' This point is reached only after a completed Excel or CSV export. The fallback path
        ' returns earlier.
        returnflag = FileOut
        Return returnflag

    End Function

End Module
End Namespace
