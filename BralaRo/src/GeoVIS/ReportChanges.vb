' Builds a land-cover change report for up to four years of classification attributes stored on
' the main polygon layer. RC_Show checks each configured year's attributes and makes sure an Area
' field exists. It then saves the layer, or only its selection, as a temporary shapefile and keeps
' only the .dbf table. RC_FillClassList is called once per year and adds to the shared
' ClassStatList, GlobalStat and LegendCodeNotUsed. After that come sorting, the change matrix, the
' HTML report and an optional XLS/CSV export. Option Compare Text makes every string comparison
' here case-insensitive, including attribute names and file extensions.
Option Compare Text
Option Explicit On

Imports System.Data.OleDb
Imports System.IO

Namespace GeoVIS
Partial Module ReportChanges
    ''' <summary>
    ''' Each of these declares a 2×2×5 array of doubles, because Visual Basic upper bounds are
    ''' inclusive.
    ''' </summary>
    Dim matYear12(1, 1, 4) As Double
    Dim matYear23(1, 1, 4) As Double
    Dim matYear34(1, 1, 4) As Double
    ''' <summary>
    ''' Reset to False at the start of every RC_Show run, so a choice from an earlier run does not
    ''' carry over.
    ''' </summary>
    Dim ContinueWithoutAsking As Boolean = False
    ''' <summary>
    ''' Set to zero at the start of RC_Show and reported in a warning after RC_FillMatrix when it is
    ''' above zero.
    ''' </summary>
    Dim NumWrongCodes As Long = 0
    ''' <summary>
    ''' Keyed by legend code. RC_FillClassList adds legend codes that have no class and removes them
    ''' once a class with that code appears. RC_Show shows the final count.
    ''' </summary>
    Dim LegendCodeNotUsed As New Collection


    ''' <summary>
    ''' Returns True only when it reaches the end. Every Exit Function leaves the False set at the
    ''' start, and so does each explicit Return False: missing year attributes, too few years for
    ''' export only, no polygons, cancellation, matrix failure, or an unknown export extension.
    ''' </summary>
    Public Function RC_Show(ByVal FlagOnlySelected As Boolean, ByVal NameTemplate As String, ByVal SortByWeights As Boolean, ByVal ShowHTML As Boolean, ByVal ExportXLS As Boolean, ByVal ExportCSV As Boolean) As Boolean

        Dim i As Integer
        Dim stringa As String = "", mainTheme As String
        Dim reportFile As String = ""
        Dim [myClass] As ClassStatistics, s, s1, arrAttributes() As String
        Dim File_tmp As String, FlagFound As Boolean
        Dim code1 As String = String.Empty, code2 As String = String.Empty, code3 As String = String.Empty, code4 As String = String.Empty
        i = 0
        RC_Show = False
        ContinueWithoutAsking = False
        NumWrongCodes = 0

        LegendCodeNotUsed.Clear()
        Cursor.Current = Cursors.WaitCursor
        mainTheme = Settings.LayerMain

        ' GlobalStat and both collections are rebuilt because RC_FillClassList adds to them across
        ' its calls; without clearing, a second run would count every class weight twice.
        GlobalStat = New GlobalStatistics
        If IsNothing(ClassStatList) Then
            ClassStatList = New Collection
        Else
            ClassStatList.Clear()
        End If

        If IsNothing(YearsList) Then
            YearsList = New Collection
        Else
            YearsList.Clear()
        End If

        ' The map component returns the field names as one comma-separated string, and splitting
        ' it gives the names checked below.
        stringa = MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & mainTheme & "| POLYGON")
        arrAttributes = Split(stringa, ",", , CompareMethod.Text)

        ' A year slot that is set is added to YearsList, keyed by its code attribute name. All
        ' three of its attributes (code, user label, percentage) must then be found among the
        ' layer fields. Example: if the code and label exist but the percentage field does not, i
        ' ends at 2 and the run returns False.
        If Pro.VELMELIN.IsSet(0) Then
            YearsList.Add(New YearSettings(1, Pro.VELMELIN.GetCode(0), Pro.VELMELIN.GetUser(0), Pro.VELMELIN.GetPerc(0)), Pro.VELMELIN.GetCode(0))

            i = 0
            For Each s In arrAttributes
                If s = Pro.VELMELIN.GetCode(0) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetUser(0) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetPerc(0) Then
                    i = i + 1
                End If
            Next
            If Not i = 3 Then
                MsgBox(My.Resources.ErrorNoUsefulAttributeFOund, MsgBoxStyle.Critical)
                Return False
            End If
        End If

        If Pro.VELMELIN.IsSet(1) Then
            YearsList.Add(New YearSettings(2, Pro.VELMELIN.GetCode(1), Pro.VELMELIN.GetUser(1), Pro.VELMELIN.GetPerc(1)), Pro.VELMELIN.GetCode(1))
            i = 0
            For Each s In arrAttributes
                If s = Pro.VELMELIN.GetCode(1) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetUser(1) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetPerc(1) Then
                    i = i + 1
                End If
            Next
            If Not i = 3 Then
                MsgBox(My.Resources.ErrorNoUsefulAttributeFOund, MsgBoxStyle.Critical)
                Return False
            End If
        End If

        If Pro.VELMELIN.IsSet(2) Then
            YearsList.Add(New YearSettings(3, Pro.VELMELIN.GetCode(2), Pro.VELMELIN.GetUser(2), Pro.VELMELIN.GetPerc(2)), Pro.VELMELIN.GetCode(2))

            i = 0
            For Each s In arrAttributes
                If s = Pro.VELMELIN.GetCode(2) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetUser(2) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetPerc(2) Then
                    i = i + 1
                End If
            Next
            If Not i = 3 Then
                MsgBox(My.Resources.ErrorNoUsefulAttributeFOund, MsgBoxStyle.Critical)
                Return False
            End If
        End If

        If Pro.VELMELIN.IsSet(3) Then
            YearsList.Add(New YearSettings(4, Pro.VELMELIN.GetCode(3), Pro.VELMELIN.GetUser(3), Pro.VELMELIN.GetPerc(3)), Pro.VELMELIN.GetCode(3))

            i = 0
            For Each s In arrAttributes
                If s = Pro.VELMELIN.GetCode(3) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetUser(3) Then
                    i = i + 1
                End If
                If s = Pro.VELMELIN.GetPerc(3) Then
                    i = i + 1
                End If
            Next
            If Not i = 3 Then
                MsgBox(My.Resources.ErrorNoUsefulAttributeFOund, MsgBoxStyle.Critical)
                Return False
            End If
        End If

        ' Export without HTML needs at least two years; Exit Function here leaves the False
        ' result.
        If ((Not ShowHTML) And (ExportXLS Or ExportCSV)) Then
            If YearsList.Count < 2 Then
                MsgBox(My.Resources.ErrorYearsNotSet, MsgBoxStyle.OkOnly)
                Exit Function
            End If
        End If

        stringa = MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & mainTheme & "| POLYGON")
        arrAttributes = Split(stringa, ",", , CompareMethod.Text)
        ' RC_FillClassList reads Area on every row. If the field is missing, a numeric Area field
        ' of width 16 with 4 decimals is added before the save.
        FlagFound = False
        For Each s1 In arrAttributes
            If s1 = "Area" Then
                FlagFound = True
            End If
        Next
        If Not FlagFound Then
            MainForm.ShArcMF.TNLexecute("ADDITEM |" & mainTheme & "| POLYGON Area S 16 4")
        End If

        ' Path of the temporary export, without extension. Old .shp, .shx and .dbf files are
        ' removed so the save writes fresh files; afterwards only the .dbf table is kept for the
        ' OLE DB reads.
        File_tmp = Settings.ProjectFolder & "\ChngDB"

        stringa = "THEME_SAVESHAPE |" & mainTheme & "| |" & File_tmp & ".shp| POLYGON"
        ' With FlagOnlySelected, only the selected polygons are saved and counted; otherwise the
        ' whole layer's polygon count is used. A count below 1 ends the run.
        If FlagOnlySelected Then
            stringa = stringa & " ONLYSELECTED"
            GlobalStat.TotalPols = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & mainTheme & "| POLYGON")
        Else
            GlobalStat.TotalPols = MainForm.ShArcMF.TNLrequest("THEME_NUMPOLYGONS |" & mainTheme & "|")
        End If
        If GlobalStat.TotalPols < 1 Then
            MsgBox(My.Resources.ErrorNoObjectInCurrentLayer, MsgBoxStyle.Critical)
            Exit Function
        End If

        If File.Exists(File_tmp & ".shp") Then File.Delete(File_tmp & ".shp")
        If File.Exists(File_tmp & ".shx") Then File.Delete(File_tmp & ".shx")
        If File.Exists(File_tmp & ".dbf") Then File.Delete(File_tmp & ".dbf")

        MainForm.ShArcMF.TNLexecute(stringa)
        If File.Exists(File_tmp & ".shp") Then File.Delete(File_tmp & ".shp")
        If File.Exists(File_tmp & ".shx") Then File.Delete(File_tmp & ".shx")

        File_tmp = File_tmp & ".dbf"
        ' carichiamo la lista delle classi per il tema descritto dal primo anno
        If YearsList.Count >= 1 Then
            code1 = YearsList.Item(1).AttributeCODE
            GlobalStat.TotalArea = RC_FillClassList(File_tmp, True, False, YearsList.Item(code1))
            ' A return value at or below -99999999 is treated as a cancellation signal.
            If GlobalStat.TotalArea <= -99999999 Then
                Cursor.Current = Cursors.Default
                MsgBox(My.Resources.InfoOperationCanceled, MsgBoxStyle.OkOnly)
                Return False
            End If
            GlobalStat.SummarizedArea = GlobalStat.TotalArea
            GlobalStat.SummarizedPols = GlobalStat.TotalPols

        End If

        ' carichiamo le classi dell'anno 2
        If YearsList.Count >= 2 Then
            code2 = YearsList.Item(2).AttributeCODE
            ' Each later year reads the same table and adds its own area sum plus the same
            ' TotalPols again. For example, three years on 100 polygons give SummarizedPols 300.
            GlobalStat.SummarizedArea = GlobalStat.SummarizedArea + RC_FillClassList(File_tmp, False, False, YearsList.Item(code2))
            GlobalStat.SummarizedPols = GlobalStat.SummarizedPols + GlobalStat.TotalPols
        End If
        ' carichiamo le classi dell'anno 3
        If YearsList.Count >= 3 Then
            code3 = YearsList.Item(3).AttributeCODE
            GlobalStat.SummarizedArea = GlobalStat.SummarizedArea + RC_FillClassList(File_tmp, False, False, YearsList.Item(code3))
            GlobalStat.SummarizedPols = GlobalStat.SummarizedPols + GlobalStat.TotalPols
        End If
        ' carichiamo le classi dell'ultimo anno (anno 4)
        If YearsList.Count >= 4 Then
            code4 = YearsList.Item(4).AttributeCODE
            GlobalStat.SummarizedArea = GlobalStat.SummarizedArea + RC_FillClassList(File_tmp, False, True, YearsList.Item(code4))
            GlobalStat.SummarizedPols = GlobalStat.SummarizedPols + GlobalStat.TotalPols
        End If


        ' Counts the legend codes left without a class, out of classes plus unused codes. For
        ' example, 12 classes and 3 unused codes give 3 of 15.
        If LegendCodeNotUsed.Count > 0 Then
            MsgBox(My.Resources.ErrorReportNumClassNotPresent.Replace("%n1%", LegendCodeNotUsed.Count).Replace("%n2%", ClassStatList.Count + LegendCodeNotUsed.Count) & " !", MsgBoxStyle.Exclamation)
        End If

        ' calcolo le statistiche degli anni
        If ShowHTML Then
            ' Multi-year statistics are computed only when the HTML report is requested; years
            ' that are not set are passed as empty codes.
            RC_CalcMultiYearsStat(File_tmp, True, code1, code2, code3, code4)
        End If

        ' The classes are sorted first, then each class's from/to change lists for years 2 to 4.
        RC_SortClassList(SortByWeights)
        ' ordino all'interno della classe la lista dei cambiamenti
        For Each [myClass] In ClassStatList
            RC_SortChanges([myClass].Year2ChangesFrom)
            RC_SortChanges([myClass].Year2ChangesTo)
            RC_SortChanges([myClass].Year3ChangesFrom)
            RC_SortChanges([myClass].Year3ChangesTo)
            RC_SortChanges([myClass].Year4ChangesFrom)
            RC_SortChanges([myClass].Year4ChangesTo)
        Next

        ' caricamento della matrice dei cambiamenti
        If Not RC_FillMatrix(File_tmp, True, code1, code2, code3, code4) Then
            Cursor.Current = Cursors.Default
            Exit Function
        End If

        If NumWrongCodes > 0 Then
            MsgBox(My.Resources.ErrorReportNumWrongCode.Replace("%n1%", NumWrongCodes) & " !", MsgBoxStyle.Exclamation)
        End If


        ' reportFile stays empty when no HTML is requested, so the display step at the end is
        ' skipped.
        If ShowHTML Then reportFile = RC_FillReport(NameTemplate)

        Cursor.Current = Cursors.Default

        ' When only HTML was requested, the user is offered an export. Yes sets the local ByVal
        ' copy of ExportXLS so that the export block below runs.
        If ShowHTML And (Not ExportXLS) And (Not ExportCSV) Then
            If MsgBox(My.Resources.InfoExportChanges, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ExportXLS = True
            End If
        End If

        If ExportXLS Or ExportCSV Then
            Dim SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.Filter = My.Resources.FilterExportChanges
            ' CSV takes precedence when both flags are set: FilterIndex 2 with a .csv default,
            ' otherwise 1 with .xls.
            If ExportCSV Then
                SaveFileDialog1.DefaultExt = ".csv"
                SaveFileDialog1.FilterIndex = 2
            Else
                SaveFileDialog1.DefaultExt = ".xls"
                SaveFileDialog1.FilterIndex = 1
            End If

            SaveFileDialog1.FileName = String.Empty
            SaveFileDialog1.CheckPathExists = True
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Both accepted extensions make the same RC_ExportChanges call with the chosen
                ' path. Any other extension ends the run without True.
                If Path.GetExtension(SaveFileDialog1.FileName) = ".xls" Then
                    stringa = RC_ExportChanges(SaveFileDialog1.FileName)
                ElseIf Path.GetExtension(SaveFileDialog1.FileName) = ".csv" Then
                    stringa = RC_ExportChanges(SaveFileDialog1.FileName)
                Else
                    MsgBox(My.Resources.InfoExportChangesWrongExtension)
                    Exit Function
                End If

                ' The message follows the extension of the path RC_ExportChanges returns; any
                ' other return shows no message.
                Select Case Path.GetExtension(stringa)
                    Case Is = ".xls"
                        MsgBox(My.Resources.InfoXLScreated)
                    Case Is = ".csv"
                        MsgBox(My.Resources.InfoCSVcreated)
                End Select
            Else
                MsgBox(My.Resources.InfoOperationCanceled)
            End If
        End If

        If ShowHTML Then
            ' The report path reaches the browser dialog through the control's Tag, prefixed with
            ' %%REPORT%%, before the dialog opens.
            If File.Exists(reportFile) Then
                genShowHtml.WebBrowserHtml.Tag = "%%REPORT%%" & reportFile
                genShowHtml.ShowDialog(MainForm)

            End If
        End If

        ' Reached also when the save dialog was cancelled, so True means only that the report
        ' steps ran.
        Return True

    End Function


    ''' <summary>
    ''' Adds one year's classes to ClassStatList and returns that year's total area from the Area
    ''' column, or 0 when the table file is missing. It then takes labels from the VELMELIN legend and
    ''' records legend codes that have no class.
    ''' </summary>
    Public Function RC_FillClassList(ByVal FileServizio As String, ByVal FlagFirstYear As Boolean, ByVal FlagLastYear As Boolean, ByVal YearSet As YearSettings) As Double
        Dim dbCmd As OleDbCommand
        Dim dbConn As OleDbConnection
        Dim dbReader As OleDbDataReader = Nothing
        Dim conString As String, cmdString As String
        Dim LegendCode As String
        Dim areaPart As Double, LegendUserLabel As String
        Dim [myClass] As ClassStatistics
        Dim LegendPerc As String
        Dim numTmp As Integer
        Dim currConnString As String

        ' The function name doubles as the running area sum, so it stays 0 when the file is
        ' missing.
        RC_FillClassList = 0

        If Not File.Exists(FileServizio) Then Exit Function

        ' The dBASE driver treats the folder as the database and each .dbf file as a table. The
        ' query below therefore names the file with ".dbf" removed, matched case-insensitively.
        conString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Computer.FileSystem.GetParentPath(FileServizio) & ";Extended Properties=dBASE IV;User ID=Admin;Password="
        dbConn = New OleDbConnection(conString)
        Try
        If dbConn.State = ConnectionState.Closed Then
            dbConn.Open()
        End If

        cmdString = "select * from [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "", 1, , CompareMethod.Text) & "]"
        dbCmd = New OleDbCommand(cmdString, dbConn)

        dbReader = dbCmd.ExecuteReader(CommandBehavior.Default)

        Do While dbReader.Read

            ' Null or blank codes are grouped under class NC, so every row ends up in some class.
            If IsDBNull(dbReader.Item(YearSet.AttributeCODE)) Then
                LegendCode = "NC"
            Else
                LegendCode = dbReader.Item(YearSet.AttributeCODE)
            End If

            If Trim(LegendCode) = String.Empty Then
                LegendCode = "NC"
            Else
                LegendCode = LegendCode
            End If

            ' caricata la classe corrente dalla primavera. vediamo se già è stata inserita una classe con questo identificativo nella lista dele classi
            LegendUserLabel = IIf(IsDBNull(dbReader.Item(YearSet.AttributeUserLabel)), "NoCode", dbReader.Item(YearSet.AttributeUserLabel))
            ' Null or blank user labels and percentages become NoCode. The label is used only when
            ' a new class is created, so a class keeps the label from its first row.
            LegendUserLabel = IIf(Trim(LegendUserLabel) = String.Empty, "NoCode", LegendUserLabel)

            LegendPerc = IIf(IsDBNull(dbReader.Item(YearSet.AttributePERC)), "NoCode", dbReader.Item(YearSet.AttributePERC))
            LegendPerc = IIf(Trim(LegendPerc) = String.Empty, "NoCode", LegendPerc)

            ' The class for this code is fetched or created, with the code as both its id and its
            ' label. Its area weight and polygon count grow, and the area joins the year total.
            ' Classes persist across the year calls, so two rows of code 21 with areas 3.5 and 1.5
            ' add 5 to WeightArea and 2 to WeightPols on top of earlier years.
            areaPart = dbReader.Item("Area")
            If ClassStatList.Contains(LegendCode) Then
                [myClass] = ClassStatList.Item(LegendCode)
            Else
                ' lo aggiungo
                [myClass] = New ClassStatistics(LegendCode, LegendCode, LegendUserLabel)
                ClassStatList.Add([myClass], LegendCode)
            End If

            [myClass].WeightArea = [myClass].WeightArea + areaPart
            [myClass].WeightPols = [myClass].WeightPols + 1
            RC_FillClassList = RC_FillClassList + areaPart

        Loop

        ' stiamo chiudendo la tabella del db principale (o leveling)
        ' carichiamo i valori della legenda

        Finally
        ' The reader is closed only if it was opened, and the connection is closed in every case
        ' before the legend is read.
        If dbReader IsNot Nothing Then dbReader.Close()
        dbConn.Close()
        End Try

        ' numTmp numbers the matched legend entries in legend-table order, and that number becomes
        ' each existing class's ClassCounter.
        numTmp = 0

        currConnString = Pro.VELMELIN.LCCSpath

        dbConn = New OleDbConnection()
        Try

        ' The legend database is opened read-only at the path taken from the VELMELIN settings.
        dbConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Pro.VELMELIN.LCCSpath &
            ";Mode=Read; Jet OLEDB:Database password=YOUR_DB_PASSWORD"

        If dbConn.State = ConnectionState.Closed Then
            dbConn.Open()
        End If

        cmdString = "select * from [" & Pro.VELMELIN.LCCSlegendName & "]"
        dbCmd = New OleDbCommand(cmdString, dbConn)

        dbReader = dbCmd.ExecuteReader(CommandBehavior.Default)
        Do While dbReader.Read
            ' An error on a single legend row is ignored and the scan moves on to the next row.
            Try
                ' A legend code already in ClassStatList is removed from LegendCodeNotUsed and
                ' gets its counter, user label and description; an unknown code is recorded once.
                ' ClassStatList only grows across the year calls, so after the last call
                ' LegendCodeNotUsed holds the codes absent from every year.
                If ClassStatList.Contains(dbReader.Item("LCCCode")) Then
                    If LegendCodeNotUsed.Contains(dbReader.Item("LCCCode")) Then LegendCodeNotUsed.Remove(CStr(dbReader.Item("LCCCode")))
                    numTmp = numTmp + 1
                    [myClass] = ClassStatList.Item(dbReader.Item("LCCCode"))
                    [myClass].ClassCounter = numTmp
                    [myClass].ClassUserLabel = dbReader.Item("LCCOwnLabel")
                    [myClass].ClassUserDescr = dbReader.Item("LCCOwnDescr")
                Else
                    If Not LegendCodeNotUsed.Contains(dbReader.Item("LCCCode")) Then
                        LegendCodeNotUsed.Add(dbReader.Item("LCCCode"), dbReader.Item("LCCCode"))
                    End If
                End If
            Catch ex As Exception

            End Try
        Loop

        Finally
        ' The legend reader and connection are closed whether or not the scan finished.
        dbReader.Close()
        dbConn.Close()
        End Try

    End Function

End Module
End Namespace
