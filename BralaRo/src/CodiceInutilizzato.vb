''' <summary>
''' Loads a saved project into the map control on the main form, and computes multi-year class
''' statistics from one dBASE table. The load path first offers to save pending changes, then takes
''' a path from the caller or from a file dialog. The statistics function opens a single OLE DB
''' connection and makes three passes over ClassStatList: a baseline pass that sorts each polygon by
''' how the class changes over all years; a pass that measures area keeping the class through to the
''' last year; and a pass over each pair of consecutive years. Per-class counters mostly accumulate
''' onto their existing values and are finally summed into GlobalStat.
''' </summary>
Module CodiceInutilizzato

    ''' <summary>
    ''' When the map control reports PROJECT_MODIFIED as "1", the user chooses to save, skip saving
    ''' or cancel before anything is loaded.
    ''' </summary>
    Private Sub INUSED_LoadProject(Optional ByVal Path As String = "")
        Dim MBres As MsgBoxResult

        ' TNLrequest returns the property as text, and only the exact value "1" triggers the save
        ' prompt.
        If MainForm.ShArcMF.TNLrequest("PROJECT_MODIFIED") = "1" Then
            MBres = MsgBox(My.Resources.InfoSaveProjectChanges, MsgBoxStyle.YesNoCancel)
            If MBres = MsgBoxResult.Yes Then
                ' Yes saves through the PROJSAVE command and then continues into the load; No
                ' continues without saving.
                ExecuteFunction("PROJSAVE", "")
            ElseIf MBres = MsgBoxResult.No Then
                'Nothing to do
            ElseIf MBres = MsgBoxResult.Cancel Then
                ' Cancel leaves the current project open and skips both the dialog and the load.
                Exit Sub
            End If
        End If

        ' An empty Path means the caller gave none, so the user picks a .tnp file; CheckFileExists
        ' stops the dialog from accepting the name of a missing file.
        If Path = "" Then
            MainForm.OpenFileDialog1.Filter = "GeoVIS projects (*.tnp)|*.tnp|All files (*.*)|*.*"
            MainForm.OpenFileDialog1.CheckFileExists = True
            ' Closing or cancelling the dialog ends the sub with nothing loaded.
            If MainForm.OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If
            Path = MainForm.OpenFileDialog1.FileName
        End If

        ' A path from the caller skips the dialog, so its existence is checked here; a missing
        ' file only shows the not-found message with the path appended.
        If System.IO.File.Exists(Path) Then
            MainForm.ShArcMF.LoadProject(Path)
            'estraggo dalla memoria i raster delle mappe CLC importate con code 13, per evitare problemi di rendering
            MainForm.ShArcMF.TNLexecute("THEME_DELRASTER MainLayer")
            ' The same raster removal is repeated for each of the three named layers, after
            ' LoadProject has filled them.
            MainForm.ShArcMF.TNLexecute("THEME_DELRASTER SamplesLayer")
            MainForm.ShArcMF.TNLexecute("THEME_DELRASTER ExtraLayer")
        Else
            MsgBox(My.Resources.ErrorFileNotFound & ": " & Path)
        End If

    End Sub
    Private Sub INUSED_SaveProject(Optional ByVal Path As String = "")
    End Sub
    Private Sub INUSED_SaveAsProject(Optional ByVal Path As String = "")
    End Sub

    Public Sub ThemesViewReset(ByVal Indice As Short) 'indice ultimo tema attivo
        Exit Sub
    End Sub


    ''' <summary>
    ''' FileServizio is the full path of a .dbf file: its folder becomes the data source and its
    ''' file name without ".dbf" becomes the table name. AttributeCODE1 to AttributeCODE4 name the
    ''' columns holding each year's class code. An empty name drops that year from most queries. The
    ''' function returns True only after every pass and the GlobalStat summing finish. A missing
    ''' file returns the default False with no statistics touched.
    ''' </summary>
    Public Function RC_CalcMultiYearsStat_OLD(ByVal FileServizio As String, ByVal AttributeCODE1 As String, ByVal AttributeCODE2 As String, ByVal AttributeCODE3 As String, ByVal AttributeCODE4 As String) As Boolean

        Dim ConnectionString As String
        Dim objConn As System.Data.OleDb.OleDbConnection
        Dim objCMD As System.Data.OleDb.OleDbCommand
        Dim objDR As System.Data.OleDb.OleDbDataReader
        ' These hold the codes read from the current row and keep their values between rows and
        ' passes. A year whose column name is empty is never assigned in the baseline loop.
        Dim Year1, Year2, Year3, Year4 As String
        Dim classIsValid, change As Boolean
        ' Slots 0 to 3 hold the queries built for one class. The matching SQLStringActive entry
        ' says whether that slot is run.
        Dim SQLString(3) As String
        Dim SQLStringActive(3) As Boolean
        Dim Also As Boolean
        Dim k, i As Long
        Dim ThereIsNC As Boolean
        Dim Area As Double

        Dim TempClass As BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatistics
        Dim TempChange As BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations
        Year1 = String.Empty
        Year2 = String.Empty
        Year3 = String.Empty
        Year4 = String.Empty
        ' ReDim replaces the array with five elements, indexes 0 to 4, all False; only indexes 0
        ' to 3 are set or read below.
        ReDim SQLStringActive(4)
        ThereIsNC = False
        If System.IO.File.Exists(FileServizio) = False Then
            Exit Function
        End If
        ReDim SQLString(4)
        ' With the dBASE IV driver the folder acts as the database and each .dbf file in it as a
        ' table. This is why every query names the table by the file name with ".dbf" removed.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
             & My.Computer.FileSystem.GetParentPath(FileServizio) _
             & ";Extended Properties=dBASE IV;User ID=Admin;Password="
        objConn = New System.Data.OleDb.OleDbConnection(ConnectionString)
        ' The connection stays open across all three passes and is closed in the Finally block.
        If objConn.State = ConnectionState.Closed Then objConn.Open()
        Try
        'Calcolo Baseline
        For Each TempClass In BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList
            ' For a normal class, the WHERE clause ORs one equality test per named year column.
            ' This selects every polygon that held the class in at least one year. The WHERE
            ' keyword is added only with AttributeCODE1, so the other columns are appended to it
            ' as OR terms.
            If TempClass.ClassName <> "NC" Then
                'seleziono le classi che hanno almeno un attributo non NC
                SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                If AttributeCODE1 <> "" Then
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE1 & "] = 'XX$$XX'"
                End If
                If AttributeCODE2 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE2 & "] = 'XX$$XX'"
                End If
                If AttributeCODE3 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE3 & "] = 'XX$$XX'"
                End If
                If AttributeCODE4 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE4 & "] = 'XX$$XX'"
                End If

                ' XX$$XX is a placeholder replaced by the class name. Single quotes in the name
                ' are doubled so it stays a valid SQL string literal, e.g. O'Brien becomes
                ' O''Brien.
                objCMD = New System.Data.OleDb.OleDbCommand(Replace(SQLString(0), "XX$$XX", Replace(TempClass.ClassName, "'", "''")), objConn)
            Else
                'seleziono le classi che hanno tutti gli attributi NC (o nulli)
                SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                If AttributeCODE1 <> "" Then
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE1 & "] = '' OR [" & AttributeCODE1 & "] IS NULL"
                End If
                If AttributeCODE2 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE2 & "] = '' OR [" & AttributeCODE2 & "] IS NULL"
                End If
                If AttributeCODE3 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL"
                End If
                If AttributeCODE4 <> "" Then
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE4 & "] = '' OR [" & AttributeCODE4 & "] IS NULL"
                End If


                ' For the NC class, rows qualify when any named year column is empty or null; the
                ' query has no placeholder, so it is used as built.
                objCMD = New System.Data.OleDb.OleDbCommand(SQLString(0), objConn)
            End If
            ' Each class gets its own reader, which is closed before the next class's command
            ' runs, since ADO.NET allows one open reader per connection.
            objDR = objCMD.ExecuteReader(CommandBehavior.Default)
            While objDR.Read() = True
                ' The three flags are reset for every row so that one polygon's result never leaks
                ' into the next.
                change = False
                classIsValid = False
                Also = False
                ' Every row must carry a numeric Area value; a null Area fails this conversion and
                ' ends the pass through the Finally block.
                Area = CType(objDR("Area"), Double)
                If AttributeCODE1 <> "" Then
                    ' A null or blank code becomes "NC", so missing years are compared as the NC
                    ' class; e.g. a value of "  " trims to empty and is stored as NC.
                    Year1 = CStr(IIf(IsDBNull(objDR(AttributeCODE1)), "NC", objDR(AttributeCODE1)))
                    Year1 = CStr(IIf(Trim(Year1) = String.Empty, "NC", Year1))
                End If
                If AttributeCODE2 <> "" Then
                    Year2 = CStr(IIf(IsDBNull(objDR(AttributeCODE2)), "NC", objDR(AttributeCODE2)))
                    Year2 = CStr(IIf(Trim(Year2) = String.Empty, "NC", Year2))
                End If
                If AttributeCODE3 <> "" Then
                    Year3 = CStr(IIf(IsDBNull(objDR(AttributeCODE3)), "NC", objDR(AttributeCODE3)))
                    Year3 = CStr(IIf(Trim(Year3) = String.Empty, "NC", Year3))
                End If
                If AttributeCODE4 <> "" Then
                    Year4 = CStr(IIf(IsDBNull(objDR(AttributeCODE4)), "NC", objDR(AttributeCODE4)))
                    Year4 = CStr(IIf(Trim(Year4) = String.Empty, "NC", Year4))
                End If

                'verifico se esiste la classe analizzata almeno una volta

                If Year1 = TempClass.ClassCode Then
                    classIsValid = True
                End If

                ' YearsList.Count picks the last year. change is True when the polygon has the
                ' class in that last year. Also is True when the class appears in some, but not
                ' all, of the first Count years. A count outside 1 to 4 leaves both flags False,
                ' so only classIsValid from the first year can count.
                Select Case BralaRo.GeoVIS.DichiarazioniGeoVIS.YearsList.Count
                    Case 1
                        'verifico se la classe analizzata è costante rispetto all'anno di baseline
                        If Year1 = TempClass.ClassCode Then
                            change = True
                        End If
                        Also = False
                    ' With two years, Also is True for the sequences class→other and other→class,
                    ' and False when both years hold the class.
                    Case 2
                        'verifico se la classe analizzata è costante rispetto all'anno di baseline
                        If Year2 = TempClass.ClassCode Then
                            change = True
                        End If
                        '12, 21, 11
                        If (Year1 <> TempClass.ClassCode Or Year2 <> TempClass.ClassCode) And (Year1 = TempClass.ClassCode Or Year2 = TempClass.ClassCode) Then
                            'valida solo 12
                            Also = True
                        End If
                    ' Three years follow the same rule with one more column; e.g. codes A, B, A
                    ' for class A give change True and Also True.
                    Case 3
                        'verifico se la classe analizzata è costante rispetto all'anno di baseline
                        If Year3 = TempClass.ClassCode Then
                            change = True
                        End If
                        '13, 31, 31, 33
                        If (Year1 <> TempClass.ClassCode Or Year2 <> TempClass.ClassCode Or Year3 <> TempClass.ClassCode) And (Year1 = TempClass.ClassCode Or Year2 = TempClass.ClassCode Or Year3 = TempClass.ClassCode) Then
                            Also = True
                        End If
                    Case 4
                        'verifico se la classe analizzata è costante rispetto all'anno di baseline
                        If Year4 = TempClass.ClassCode Then
                            change = True
                        End If
                        '14, 41, 41, 44
                        If (Year1 <> TempClass.ClassCode Or Year2 <> TempClass.ClassCode Or Year3 <> TempClass.ClassCode Or Year4 <> TempClass.ClassCode) And (Year1 = TempClass.ClassCode Or Year2 = TempClass.ClassCode Or Year3 = TempClass.ClassCode Or Year4 = TempClass.ClassCode) Then
                            Also = True
                        End If
                End Select
                ' The flags map to categories for class A over three years. A,A,A is unchanged.
                ' A,B,A is variable. A,A,B is lost (first year A, last year not A). B,A,A is new.
                ' B,A,B is temporarily new. A polygon counts toward the year-1 totals only when
                ' its first year holds the class.
                If classIsValid Then
                    TempClass.Year1TotalArea = TempClass.Year1TotalArea + Area
                    TempClass.Year1TotalPols = TempClass.Year1TotalPols + 1
                    If Also Then
                        If change Then
                            TempClass.AreaVariable = TempClass.AreaVariable + Area
                            TempClass.PolsVariable = TempClass.PolsVariable + 1
                        Else
                            TempClass.AreaLost = TempClass.AreaLost + Area
                            TempClass.PolsLost = TempClass.PolsLost + 1
                        End If
                    Else
                        If change Then
                            TempClass.AreaUnChanged = TempClass.AreaUnChanged + Area
                            TempClass.PolsUnChanged = TempClass.PolsUnChanged + 1
                        End If
                    End If
                Else
                    ' Polygons that lack the class in the first year count as new if they end with
                    ' it, and as temporarily new otherwise.
                    If Also Then
                        If change Then
                            TempClass.AreaNew = TempClass.AreaNew + Area
                            TempClass.PolsNew = TempClass.PolsNew + 1
                        Else
                            TempClass.AreaTempNew = TempClass.AreaTempNew + Area
                            TempClass.PolsTempNew = TempClass.PolsTempNew + 1
                        End If
                    ElseIf change Then
                    End If

                End If
            End While
            ' The reader is closed here so that the next class's command can open its own reader
            ' on the same connection.
            objDR.Close()
        Next

        'Calcolo Unchanged Variable

        For Each TempClass In BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList

            'compongo la serie di command (max 3)
            If TempClass.ClassName <> "NC" Then
                'seleziono le classi di cui stabilire il tipo di unchanged
                SQLString(0) = String.Empty
                ' All four slots are cleared and deactivated first, so that a class needing fewer
                ' queries never runs strings left over from the previous class.
                SQLStringActive(0) = False
                SQLString(1) = String.Empty
                SQLStringActive(1) = False
                SQLString(2) = String.Empty
                SQLStringActive(2) = False
                SQLString(3) = String.Empty
                SQLStringActive(3) = False


                'first string z  UUU
                If AttributeCODE1 <> "" Then
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    If AttributeCODE1 <> "" Then
                        SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE1 & "] = 'XX$$XX'"
                    End If
                    If AttributeCODE2 <> "" Then
                        SQLString(0) = SQLString(0) & " AND [" & AttributeCODE2 & "] = 'XX$$XX'"
                    End If
                    If AttributeCODE3 <> "" Then
                        SQLString(0) = SQLString(0) & " AND [" & AttributeCODE3 & "] = 'XX$$XX'"
                    End If
                    If AttributeCODE4 <> "" Then
                        SQLString(0) = SQLString(0) & " AND [" & AttributeCODE4 & "] = 'XX$$XX'"
                    End If
                    ' Slot 0 is active whenever AttributeCODE1 is named; slot 1 needs
                    ' AttributeCODE2 and slot 2 needs AttributeCODE3, while slot 3 stays inactive.
                    SQLStringActive(0) = True
                    If AttributeCODE2 <> "" Then
                        'sencond string -0UU
                        SQLString(1) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        If AttributeCODE1 <> "" Then
                            ' The <> test excludes rows whose first-year value equals the class,
                            ' and in SQL it also excludes rows where that column is null.
                            SQLString(1) = SQLString(1) & " WHERE [" & AttributeCODE1 & "] <> 'XX$$XX'"
                        End If


                        If AttributeCODE2 <> "" Then
                            SQLString(1) = SQLString(1) & " AND [" & AttributeCODE2 & "] = 'XX$$XX'"
                        End If
                        If AttributeCODE3 <> "" Then
                            SQLString(1) = SQLString(1) & " AND [" & AttributeCODE3 & "] = 'XX$$XX'"
                        End If
                        If AttributeCODE4 <> "" Then
                            SQLString(1) = SQLString(1) & " AND [" & AttributeCODE4 & "] = 'XX$$XX'"
                        End If
                        SQLStringActive(1) = True
                        If AttributeCODE3 <> "" Then

                            'third string -00U
                            SQLString(2) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                            If AttributeCODE1 <> "" Then
                                SQLString(2) = SQLString(2) & " WHERE [" & AttributeCODE1 & "] <> 'XX$$XX'"
                            End If


                            If AttributeCODE2 <> "" Then
                                SQLString(2) = SQLString(2) & " AND [" & AttributeCODE2 & "] <> 'XX$$XX'"
                            End If
                            If AttributeCODE3 <> "" Then
                                SQLString(2) = SQLString(2) & " AND [" & AttributeCODE3 & "] = 'XX$$XX'"
                            End If
                            If AttributeCODE4 <> "" Then
                                SQLString(2) = SQLString(2) & " AND [" & AttributeCODE4 & "] = 'XX$$XX'"
                            End If
                            SQLStringActive(2) = True
                        End If
                    End If
                End If
            Else
                'seleziono le classi che hanno tutti gli attributi NC (o nulli)
                SQLString(0) = String.Empty
                SQLStringActive(0) = False
                SQLString(1) = String.Empty
                SQLStringActive(1) = False
                SQLString(2) = String.Empty
                SQLStringActive(2) = False
                SQLString(3) = String.Empty
                SQLStringActive(3) = False
                ' For NC, the same three shapes are used with empty-or-null tests instead of
                ' equality and <> '' instead of inequality. E.g. with three years, the third query
                ' takes rows whose first two years are non-empty and whose third is empty or null.
                If AttributeCODE1 <> "" Then
                    'first string zzz 111
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    If AttributeCODE1 <> "" Then
                        SQLString(0) = SQLString(0) & " WHERE ( [" & AttributeCODE1 & "] = '' OR [" & AttributeCODE1 & "] IS NULL )"
                    End If


                    If AttributeCODE2 <> "" Then
                        SQLString(0) = SQLString(0) & " AND ( [" & AttributeCODE2 & "] = '' OR [" & AttributeCODE2 & "] IS NULL )"
                    End If
                    If AttributeCODE3 <> "" Then
                        SQLString(0) = SQLString(0) & " AND ( [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL )"
                    End If
                    If AttributeCODE4 <> "" Then
                        SQLString(0) = SQLString(0) & " AND ( [" & AttributeCODE4 & "] = '' OR [" & AttributeCODE4 & "] IS NULL )"
                    End If
                    SQLStringActive(0) = True
                    If AttributeCODE2 <> "" Then
                        'sencond string 1zz
                        SQLString(1) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        If AttributeCODE1 <> "" Then
                            SQLString(1) = SQLString(1) & " WHERE [" & AttributeCODE1 & "] <> ''"
                        End If


                        If AttributeCODE2 <> "" Then
                            SQLString(1) = SQLString(1) & " AND ( [" & AttributeCODE2 & "] = '' OR [" & AttributeCODE2 & "] IS NULL )"
                        End If
                        If AttributeCODE3 <> "" Then
                            SQLString(1) = SQLString(1) & " AND ( [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL )"
                        End If
                        If AttributeCODE4 <> "" Then
                            SQLString(1) = SQLString(1) & " AND ( [" & AttributeCODE4 & "] = '' OR [" & AttributeCODE4 & "] IS NULL )"
                        End If
                        SQLStringActive(1) = True
                        If AttributeCODE3 <> "" Then

                            'third 11z
                            SQLString(2) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                            If AttributeCODE1 <> "" Then
                                SQLString(2) = SQLString(2) & " WHERE [" & AttributeCODE1 & "] <> ''"
                            End If


                            If AttributeCODE2 <> "" Then
                                SQLString(2) = SQLString(2) & " AND [" & AttributeCODE2 & "] <> ''"
                            End If
                            If AttributeCODE3 <> "" Then
                                SQLString(2) = SQLString(2) & " AND ( [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL )"
                            End If
                            If AttributeCODE4 <> "" Then
                                SQLString(2) = SQLString(2) & " AND ( [" & AttributeCODE4 & "] = '' OR [" & AttributeCODE4 & "] IS NULL )"
                            End If
                            SQLStringActive(2) = True
                        End If
                    End If
                End If
            End If


            'metto a zero i contatori - persistente
            TempClass.AreaPersistent = 0
            ' Only these two counters are reset per call; the baseline and per-step counters keep
            ' adding onto whatever values they already hold.
            TempClass.PolsPersistent = 0
            'eseguo le query attive e metto i risultati nei contatori delle rispettive unchanged

            i = 0
            ' Slots 0 to 3 run in order and inactive slots are skipped. Each returned row adds its
            ' Area and one polygon to the persistent counters.
            Do
                If SQLStringActive(i) Then
                    ' NC queries contain no placeholder, so this Replace leaves them unchanged.
                    objCMD = New System.Data.OleDb.OleDbCommand(Replace(SQLString(i), "XX$$XX", Replace(TempClass.ClassName, "'", "''")), objConn)
                    objDR = objCMD.ExecuteReader(CommandBehavior.Default)
                    While objDR.Read() = True

                        Area = CType(objDR("Area"), Double)
                        'eseguo le statistiche ed inserisco i valori nei contatori della classe corrente
                        TempClass.AreaPersistent = TempClass.AreaPersistent + Area
                        TempClass.PolsPersistent = TempClass.PolsPersistent + 1
                    End While
                    ' Each slot's reader is closed before the next slot opens one on the same
                    ' connection.
                    objDR.Close()
                End If
                i = i + 1
            Loop Until i = 4

        Next


        'calcolo le variazioni fra i vari step
        For Each TempClass In BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList
            'serie di command (min 2 max 3)


            TempClass.Year2ChangesFrom.Clear()
            ' The six change collections are emptied before refilling. Add raises an error on a
            ' key that is already present, so a repeated call would otherwise fail or
            ' double-count.
            TempClass.Year3ChangesFrom.Clear()
            TempClass.Year4ChangesFrom.Clear()
            TempClass.Year2ChangesTo.Clear()
            TempClass.Year3ChangesTo.Clear()
            TempClass.Year4ChangesTo.Clear()

            ' The step 1→2 queries use AttributeCODE1 and AttributeCODE2 without the empty-name
            ' checks of earlier passes, so with two or more years both column names must be set.
            If BralaRo.GeoVIS.DichiarazioniGeoVIS.YearsList.Count >= 2 Then

                'seleziono le classi che hanno almeno un attributo non NC
                If TempClass.ClassName <> "NC" Then
                    'seleziono le classi che hanno almeno un attributo non NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    ' Rows qualify when the class is present in year 1 or in year 2, which covers
                    ' gains, losses and stable area for this step.
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE1 & "] = 'XX$$XX'"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE2 & "] = 'XX$$XX'"

                Else
                    'compongo la stringa SQL o le stringhe SQL
                    'seleziono le classi che hanno tutti gli attributi NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    ' For NC, rows qualify when either of the two year columns is empty or null.
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE1 & "] = '' OR [" & AttributeCODE1 & "] IS NULL"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE2 & "] = '' OR [" & AttributeCODE2 & "] IS NULL"
                End If
                objCMD = New System.Data.OleDb.OleDbCommand(Replace(SQLString(0), "XX$$XX", Replace(TempClass.ClassName, "'", "''")), objConn)

                objDR = objCMD.ExecuteReader(CommandBehavior.Default)
                ' A row holding the class in year 2 adds to the year-2 total. A row without it had
                ' the class only in year 1, so its area counts as lost. E.g. for class A, a B→A
                ' polygon of area 5 adds 5 to Year2TotalArea, Year2NewArea and the "B" entry of
                ' Year2ChangesFrom. An A→C polygon of area 3 adds 3 to Year2LostArea and the "C"
                ' entry of Year2ChangesTo.
                While objDR.Read() = True

                    Area = CType(objDR("Area"), Double)
                    Year1 = CStr(IIf(IsDBNull(objDR(AttributeCODE1)), "NC", objDR(AttributeCODE1)))
                    Year1 = CStr(IIf(Trim(Year1) = String.Empty, "NC", Year1))
                    Year2 = CStr(IIf(IsDBNull(objDR(AttributeCODE2)), "NC", objDR(AttributeCODE2)))
                    Year2 = CStr(IIf(Trim(Year2) = String.Empty, "NC", Year2))


                    'eseguo le statistiche ed inserisco i valori nei contatori della classe corrente
                    If Year2 = TempClass.ClassCode Then

                        'la classe corrente è costante fra l'anno 1 e l'anno 2 
                        TempClass.Year2TotalArea = TempClass.Year2TotalArea + Area
                        TempClass.Year2TotalPols = TempClass.Year2TotalPols + 1

                        'verifico se era variabile oppure nuova
                        If Year1 <> TempClass.ClassCode Then

                            'era variabile
                            TempClass.Year2NewArea = TempClass.Year2NewArea + Area
                            TempClass.Year2NewPols = TempClass.Year2NewPols + 1


                            ' Entries are keyed by the other year's class code. The first row for
                            ' a code creates the entry, and later rows add to it.
                            If TempClass.Year2ChangesFrom.Contains(Year1) Then
                                TempChange = TempClass.Year2ChangesFrom(Year1)
                            Else
                                TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year1)

                                ' The label comes from the ClassStatList entry keyed by that same
                                ' code, so every code met here, NC included, must be a key of
                                ' ClassStatList.
                                TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year1).ClassUserLabel
                                TempClass.Year2ChangesFrom.Add(TempChange, Year1)
                            End If
                            TempChange.ChangedArea = TempChange.ChangedArea + Area
                            TempChange.ChangedPols = TempChange.ChangedPols + 1

                        End If
                    Else
                        ' Lost area is filed under the code the polygon moved to in year 2, giving
                        ' a breakdown by destination class.
                        TempClass.Year2LostArea = TempClass.Year2LostArea + Area
                        TempClass.Year2LostPols = TempClass.Year2LostPols + 1
                        If TempClass.Year2ChangesTo.Contains(Year2) Then
                            TempChange = TempClass.Year2ChangesTo(Year2)
                        Else
                            TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year2)

                            TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year2).ClassUserLabel
                            TempClass.Year2ChangesTo.Add(TempChange, Year2)
                        End If
                        TempChange.ChangedArea = TempChange.ChangedArea + Area
                        TempChange.ChangedPols = TempChange.ChangedPols + 1
                    End If
                End While
                objDR.Close()
            End If

            ' The step 2→3 pass repeats the step 1→2 logic on columns AttributeCODE2 and
            ' AttributeCODE3, filling the Year3 counters and collections.
            If BralaRo.GeoVIS.DichiarazioniGeoVIS.YearsList.Count >= 3 Then

                'seleziono le classi che hanno almeno un attributo non NC
                If TempClass.ClassName <> "NC" Then
                    'seleziono le classi che hanno almeno un attributo non NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE2 & "] = 'XX$$XX'"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE3 & "] = 'XX$$XX'"
                Else
                    'seleziono le classi che hanno tutti gli attributi NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE2 & "] = '' OR [" & AttributeCODE2 & "] IS NULL"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL"
                End If
                ' The same placeholder replacement applies; NC queries pass through unchanged.
                objCMD = New System.Data.OleDb.OleDbCommand(Replace(SQLString(0), "XX$$XX", Replace(TempClass.ClassName, "'", "''")), objConn)

                objDR = objCMD.ExecuteReader(CommandBehavior.Default)
                While objDR.Read() = True

                    Area = CType(objDR("Area"), Double)
                    Year2 = CStr(IIf(IsDBNull(objDR(AttributeCODE2)), "NC", objDR(AttributeCODE2)))
                    Year2 = CStr(IIf(Trim(Year2) = String.Empty, "NC", Year2))
                    Year3 = CStr(IIf(IsDBNull(objDR(AttributeCODE3)), "NC", objDR(AttributeCODE3)))
                    Year3 = CStr(IIf(Trim(Year3) = String.Empty, "NC", Year3))

                    'eseguo le statistiche ed inserisco i valori nei contatori della classe corrente
                    If Year3 = TempClass.ClassCode Then

                        'la classe corrente è costante fra l'anno 2 e l'anno 3
                        TempClass.Year3TotalArea = TempClass.Year3TotalArea + Area
                        ' Year3TotalArea counts every selected polygon holding the class in year
                        ' 3, whether or not it also held it in year 2.
                        TempClass.Year3TotalPols = TempClass.Year3TotalPols + 1

                        'verifico se era variabile oppure nuova
                        If Year2 <> TempClass.ClassCode Then

                            'era variabile
                            TempClass.Year3NewArea = TempClass.Year3NewArea + Area
                            TempClass.Year3NewPols = TempClass.Year3NewPols + 1

                            ' Year3ChangesFrom groups gained area by the year-2 code it came from,
                            ' labelled from ClassStatList as in the first step.
                            If TempClass.Year3ChangesFrom.Contains(Year2) Then
                                TempChange = TempClass.Year3ChangesFrom(Year2)
                            Else
                                TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year2)

                                TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year2).ClassUserLabel
                                TempClass.Year3ChangesFrom.Add(TempChange, Year2)
                            End If
                            TempChange.ChangedArea = TempChange.ChangedArea + Area
                            TempChange.ChangedPols = TempChange.ChangedPols + 1

                        End If
                    Else
                        ' Area that had the class in year 2 but not in year 3 is lost and is
                        ' grouped in Year3ChangesTo by its year-3 code.
                        TempClass.Year3LostArea = TempClass.Year3LostArea + Area
                        TempClass.Year3LostPols = TempClass.Year3LostPols + 1
                        If TempClass.Year3ChangesTo.Contains(Year3) Then
                            TempChange = TempClass.Year3ChangesTo(Year3)
                        Else
                            TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year3)

                            TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year3).ClassUserLabel
                            TempClass.Year3ChangesTo.Add(TempChange, Year3)
                        End If
                        TempChange.ChangedArea = TempChange.ChangedArea + Area
                        TempChange.ChangedPols = TempChange.ChangedPols + 1
                    End If
                End While
                objDR.Close()
            End If

            ' The step 3→4 pass runs only with four years and reads AttributeCODE3 and
            ' AttributeCODE4, so both must be named.
            If BralaRo.GeoVIS.DichiarazioniGeoVIS.YearsList.Count >= 4 Then
                'seleziono le classi che hanno almeno un attributo non NC
                If TempClass.ClassName <> "NC" Then
                    'seleziono le classi che hanno almeno un attributo non NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE3 & "] = 'XX$$XX'"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE4 & "] = 'XX$$XX'"
                Else
                    'seleziono le classi che hanno tutti gli attributi NC
                    SQLString(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    SQLString(0) = SQLString(0) & " WHERE [" & AttributeCODE3 & "] = '' OR [" & AttributeCODE3 & "] IS NULL"
                    SQLString(0) = SQLString(0) & " OR [" & AttributeCODE4 & "] = '' OR [" & AttributeCODE4 & "] IS NULL"
                End If
                objCMD = New System.Data.OleDb.OleDbCommand(Replace(SQLString(0), "XX$$XX", Replace(TempClass.ClassName, "'", "''")), objConn)

                objDR = objCMD.ExecuteReader(CommandBehavior.Default)
                While objDR.Read() = True

                    Area = CType(objDR("Area"), Double)
                    Year3 = CStr(IIf(IsDBNull(objDR(AttributeCODE3)), "NC", objDR(AttributeCODE3)))
                    Year3 = CStr(IIf(Trim(Year3) = String.Empty, "NC", Year3))
                    Year4 = CStr(IIf(IsDBNull(objDR(AttributeCODE4)), "NC", objDR(AttributeCODE4)))
                    Year4 = CStr(IIf(Trim(Year4) = String.Empty, "NC", Year4))


                    'eseguo le statistiche ed inserisco i valori nei contatori della classe corrente
                    If Year4 = TempClass.ClassCode Then

                        'la classe corrente è costante fra l'anno 3 e l'anno 4
                        TempClass.Year4TotalArea = TempClass.Year4TotalArea + Area
                        TempClass.Year4TotalPols = TempClass.Year4TotalPols + 1

                        'verifico se era variabile oppure nuova
                        If Year3 <> TempClass.ClassCode Then

                            'era variabile
                            TempClass.Year4NewArea = TempClass.Year4NewArea + Area
                            TempClass.Year4NewPols = TempClass.Year4NewPols + 1

                            ' Gains into year 4 are grouped by the year-3 code; a code seen for
                            ' the first time gets a new ClassVariations entry.
                            If TempClass.Year4ChangesFrom.Contains(Year3) Then
                                TempChange = TempClass.Year4ChangesFrom(Year3)
                            Else
                                TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year3)

                                TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year3).ClassUserLabel
                                TempClass.Year4ChangesFrom.Add(TempChange, Year3)
                            End If
                            TempChange.ChangedArea = TempChange.ChangedArea + Area
                            TempChange.ChangedPols = TempChange.ChangedPols + 1

                        End If
                    Else
                        ' Losses in year 4 are grouped by the code the polygon holds in year 4.
                        TempClass.Year4LostArea = TempClass.Year4LostArea + Area
                        TempClass.Year4LostPols = TempClass.Year4LostPols + 1
                        If TempClass.Year4ChangesTo.Contains(Year4) Then
                            TempChange = TempClass.Year4ChangesTo(Year4)
                        Else
                            TempChange = New BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassVariations(Year4)

                            TempChange.ClassUserLabel = BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList(Year4).ClassUserLabel
                            TempClass.Year4ChangesTo.Add(TempChange, Year4)
                        End If
                        TempChange.ChangedArea = TempChange.ChangedArea + Area
                        TempChange.ChangedPols = TempChange.ChangedPols + 1
                    End If
                End While
                objDR.Close()
            End If
        Next
        Finally
            ' Runs whether the passes finish or a query throws. objDR is Nothing only if no reader
            ' was ever opened. Any exception still leaves the function after this block, so the
            ' summing below and the True result are skipped.
            If objDR IsNot Nothing Then objDR.Close()
            objConn.Close()
        End Try
        ' Each class's unchanged, persistent, variable and per-step new figures are added onto
        ' GlobalStat rather than assigned. E.g. two classes with UnchangedArea 10 and 4 raise
        ' GlobalStat.UnchangedArea by 14 above its value before the call.
        For Each TempClass In BralaRo.GeoVIS.DichiarazioniGeoVIS.ClassStatList
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.UnchangedArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.UnchangedArea + TempClass.AreaUnChanged
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.UnchangedPols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.UnchangedPols + TempClass.PolsUnChanged
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.PersistentArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.PersistentArea + TempClass.AreaPersistent
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.PersistentPols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.PersistentPols + TempClass.PolsPersistent
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.VariableArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.VariableArea + TempClass.AreaVariable
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.VariablePols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.VariablePols + TempClass.PolsVariable
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year2ChangedArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year2ChangedArea + TempClass.Year2NewArea
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year2ChangedPols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year2ChangedPols + TempClass.Year2NewPols
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year3ChangedArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year3ChangedArea + TempClass.Year3NewArea
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year3ChangedPols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year3ChangedPols + TempClass.Year3NewPols
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year4ChangedArea = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year4ChangedArea + TempClass.Year4NewArea
            BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year4ChangedPols = BralaRo.GeoVIS.DichiarazioniGeoVIS.GlobalStat.Year4ChangedPols + TempClass.Year4NewPols
        Next

        ' True is returned only after the connection is closed and the global sums are complete.
        RC_CalcMultiYearsStat_OLD = True
    End Function
End Module
