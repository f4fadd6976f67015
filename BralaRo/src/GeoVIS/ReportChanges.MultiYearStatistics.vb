' Computes multi-year class-change statistics from a dBASE table in which each row has an Area
' value and up to four columns holding its class code for successive years. RC_CalcMultiYearsStat
' opens the table through Jet OLE DB and makes three passes over every ClassStatList entry on one
' connection. The first pass splits rows into unchanged, variable, lost, new and temporarily new
' area. The second runs disjoint queries that sum persistent area, and the third counts gains and
' losses per pair of consecutive years, with source and destination classes and annual rates.
' Class results are then summed into GlobalStat. Option Compare Text makes every = and <> test on
' codes ignore case.
Option Compare Text

Imports BralaRo.DichiarazioniGeoVIS

Namespace GeoVIS
Partial Module ReportChanges


    ''' <summary>
    ''' Each AttributeCODE parameter names the code column for one year, in year order, while
    ''' YearsList.Count decides how many years are compared. Blank or NULL codes decode to "NC", or,
    ''' when AssumeNullEqualPreviousYear is True, to the previous year's decoded code. The function
    ''' returns False without touching any statistics if the file is missing. Query or lookup errors
    ''' are not caught here and reach the caller as exceptions, after the connection is closed;
    ''' otherwise it returns True.
    ''' </summary>
    Public Function RC_CalcMultiYearsStat( _
                            ByVal FileServizio As String, _
                            ByVal AssumeNullEqualPreviousYear As Boolean, _
                            ByVal AttributeCODE1 As String, _
                            ByVal AttributeCODE2 As String, _
                            ByVal AttributeCODE3 As String, _
                            ByVal AttributeCODE4 As String) As Boolean

        ' SourceLayerCode1 to 4 hold one row's decoded code for years 1 to 4 in the first pass. In
        ' the third pass, SourceLayerCode1 and 2 are reused as the earlier and later year of
        ' whichever period is being analysed.
        Dim SourceLayerCode1 As String = String.Empty
        Dim SourceLayerCode2 As String = String.Empty
        Dim SourceLayerCode3 As String = String.Empty
        Dim SourceLayerCode4 As String = String.Empty
        ' These hold decoded earlier years needed only to carry inheritance forward when the
        ' period under analysis starts after year 1.
        Dim SourceLayerCode1_Valorizzato As String = String.Empty
        Dim SourceLayerCode2_Valorizzato As String = String.Empty

        'flag delle query da eseguire per il calcolo delle aree persistenti
        Dim CodeFlagged(4) As Boolean

        ' Set to True only after every pass and the global totals have completed.
        Dim StatCalcResult As Boolean = False

        If System.IO.File.Exists(FileServizio) = False Then
            Exit Function
        End If

        ' Slots 0 to 4 exist. The first and third passes use only slot 0, and the persistence pass
        ' builds up to three queries in slots 0 to 2 and runs the loop over 0 to 3.
        Dim SQLQuery(4) As String

        'apre i file di geodatabase degli attributi del tematismo in oggetto
        Dim StringaConnessione As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Computer.FileSystem.GetParentPath(FileServizio) & ";Extended Properties=dBASE IV;User ID=Admin;Password="
        ' With the dBASE IV driver the Data Source is the file's folder and each .dbf in it is a
        ' table, so queries below name the table by the file name without ".dbf".
        Dim dbc As New System.Data.OleDb.OleDbConnection(StringaConnessione)
        ' A newly constructed connection is closed, so this always opens it; it then stays open
        ' for all three passes and is closed only in the Finally block.
        If dbc.State = ConnectionState.Closed Then dbc.Open()
        Dim sqlCommand As System.Data.OleDb.OleDbCommand
        Dim sqlDataSet As System.Data.OleDb.OleDbDataReader

        'istanzia gli oggetti
        Dim PolDone As Boolean
        Dim PolEqualYear As Boolean
        Dim PolChangeInList As Boolean
        ' Index over the query slots of the persistence pass.
        Dim i As Int64
        Dim PolArea As Double
        ' Reused as the loop variable of all four For Each loops over ClassStatList.
        Dim ClassStat As ClassStatistics
        Dim ChangeStat As ClassVariations

        ' The connection is opened before this point. Everything up to Finally shares it, and
        ' readers are closed one by one before the next command runs.
        Try

        '_______________________________________________ Analisi finale di tutti i livelli _______________________

        For Each ClassStat In ClassStatList


            ' The branch is chosen on ClassName, and the placeholder is replaced with ClassName,
            ' while the row classification below compares decoded codes with ClassCode. "NC" rows
            ' are instead found by blank or NULL codes.
            If ClassStat.ClassName <> "NC" Then
                'creazione query per estrarre gli attributi codificati
                SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                ' Only the first attribute opens the WHERE clause and the others append OR terms,
                ' so later codes are expected only when AttributeCODE1 is set. The result selects
                ' rows that carry the class in any year.
                If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = '" & "XX$$XX" & "'"
                If AttributeCODE2 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                If AttributeCODE3 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                If AttributeCODE4 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"
                ' XX$$XX is a placeholder token. Doubling apostrophes keeps a class name such as
                ' Men's inside one SQL string literal. Column names are only bracketed.
                sqlCommand = New System.Data.OleDb.OleDbCommand(Replace(SQLQuery(0), "XX$$XX", Replace(ClassStat.ClassName, "'", "''")), dbc)
            Else

                SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"


                ' With inheritance, a later year can decode to NC only if year 1 is blank as well,
                ' so testing year 1 alone finds every row with an NC year.
                If AssumeNullEqualPreviousYear = True Then


                    If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL"
                Else

                    ' Without inheritance, any single blank or NULL year makes that year NC, so
                    ' each year column is tested.
                    If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL"
                    If AttributeCODE2 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL"
                    If AttributeCODE3 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL"
                    If AttributeCODE4 <> "" Then SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL"


                End If

                sqlCommand = New System.Data.OleDb.OleDbCommand(SQLQuery(0), dbc)
            End If

            ' One reader per class. It is closed at the end of the row loop before the next class
            ' builds its command.
            sqlDataSet = sqlCommand.ExecuteReader(System.Data.CommandBehavior.Default)


            'ciclo di estrazione dei dati dal dataset
            While sqlDataSet.Read() = True
                ' Flags are reset for each row. PolEqualYear means the class is present in year 1.
                ' PolDone means it is present in the last year counted by YearsList.
                ' PolChangeInList means it is present in some counted years but not all of them.
                PolEqualYear = False
                PolDone = False
                PolChangeInList = False

                'Utilizzo per il calcolo dell'area attualmente inclusa
                PolArea = sqlDataSet("Area")


                If AttributeCODE1 <> "" Then
                    ' The first step turns DBNull into "NC" before the value is assigned to a
                    ' String. The second step also turns empty or whitespace-only codes into "NC".
                    SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE1)) = True, "NC", sqlDataSet(AttributeCODE1))
                    SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, "NC", SourceLayerCode1)
                End If

                If AttributeCODE2 <> "" Then

                    ' With inheritance, a missing year-2 code repeats the decoded year 1, e.g.
                    ' year 1 "FOR" and year 2 NULL both give "FOR". Years 3 and 4 chain the same
                    ' way from the year before.
                    If AssumeNullEqualPreviousYear = True Then
                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, SourceLayerCode1, sqlDataSet(AttributeCODE2))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, SourceLayerCode1, SourceLayerCode2)
                    Else
                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, "NC", sqlDataSet(AttributeCODE2))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, "NC", SourceLayerCode2)
                    End If
                End If

                If AttributeCODE3 <> "" Then
                    If AssumeNullEqualPreviousYear = True Then
                        SourceLayerCode3 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, SourceLayerCode2, sqlDataSet(AttributeCODE3))
                        SourceLayerCode3 = IIf(Trim(SourceLayerCode3) = String.Empty, SourceLayerCode2, SourceLayerCode3)
                    Else
                        SourceLayerCode3 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, "NC", sqlDataSet(AttributeCODE3))
                        SourceLayerCode3 = IIf(Trim(SourceLayerCode3) = String.Empty, "NC", SourceLayerCode3)
                    End If
                End If

                If AttributeCODE4 <> "" Then
                    If AssumeNullEqualPreviousYear = True Then
                        SourceLayerCode4 = IIf(IsDBNull(sqlDataSet(AttributeCODE4)) = True, SourceLayerCode3, sqlDataSet(AttributeCODE4))
                        SourceLayerCode4 = IIf(Trim(SourceLayerCode4) = String.Empty, SourceLayerCode3, SourceLayerCode4)
                    Else
                        SourceLayerCode4 = IIf(IsDBNull(sqlDataSet(AttributeCODE4)) = True, "NC", sqlDataSet(AttributeCODE4))
                        SourceLayerCode4 = IIf(Trim(SourceLayerCode4) = String.Empty, "NC", SourceLayerCode4)
                    End If
                End If

                ' Year 1 membership decides which half of the outcome table below applies.
                If SourceLayerCode1 = ClassStat.ClassCode Then
                    PolEqualYear = True
                End If

                ' The number of years compared comes from YearsList, not from how many attribute
                ' names are non-empty.
                Select Case YearsList.Count


                    ' With one year PolDone equals PolEqualYear and nothing can change, so every
                    ' matching row is unchanged.
                    Case 1

                        If SourceLayerCode1 = ClassStat.ClassCode Then
                            PolDone = True
                        End If
                        PolChangeInList = False


                    Case 2

                        If SourceLayerCode2 = ClassStat.ClassCode Then
                            PolDone = True
                        End If

                        ' The class is in one year but not both. Example with class A: (A, B) sets
                        ' the flag with PolDone False, a loss; (B, A) sets it with PolDone True, a
                        ' gain; (A, A) leaves it False.
                        If ((SourceLayerCode1 = ClassStat.ClassCode) = False Or _
                          (SourceLayerCode2 = ClassStat.ClassCode) = False) And _
                          (SourceLayerCode1 = ClassStat.ClassCode Or _
                          SourceLayerCode2 = ClassStat.ClassCode) Then

                            PolChangeInList = True
                        End If


                    Case 3

                        If SourceLayerCode3 = ClassStat.ClassCode Then
                            PolDone = True
                        End If

                        ' Same rule over three years: at least one year differs and at least one
                        ' year matches.
                        If ((SourceLayerCode1 = ClassStat.ClassCode) = False Or _
                        (SourceLayerCode2 = ClassStat.ClassCode) = False Or _
                        (SourceLayerCode3 = ClassStat.ClassCode) = False) And _
                        (SourceLayerCode1 = ClassStat.ClassCode Or _
                        SourceLayerCode2 = ClassStat.ClassCode Or _
                        SourceLayerCode3 = ClassStat.ClassCode) Then
                            PolChangeInList = True
                        End If


                    Case 4

                        If SourceLayerCode4 = ClassStat.ClassCode Then
                            PolDone = True
                        End If


                        ' Same rule over four years.
                        If ((SourceLayerCode1 = ClassStat.ClassCode) = False Or _
                        (SourceLayerCode2 = ClassStat.ClassCode) = False Or _
                        (SourceLayerCode3 = ClassStat.ClassCode) = False Or _
                        (SourceLayerCode4 = ClassStat.ClassCode) = False) And _
                        (SourceLayerCode1 = ClassStat.ClassCode Or _
                        SourceLayerCode2 = ClassStat.ClassCode Or _
                        SourceLayerCode3 = ClassStat.ClassCode Or _
                        SourceLayerCode4 = ClassStat.ClassCode) Then
                            PolChangeInList = True
                        End If

                End Select

                'Attribuzione valori statistici
                If PolEqualYear Then
                    ' The row is in the class in year 1. Example with three years and class A: (A,
                    ' A, A) is unchanged, (A, B, A) is variable, and (A, A, B) is lost. For counts
                    ' 1 to 4, a year-1 row with no change always has PolDone set, so it always
                    ' lands in one of these three counters.
                    ClassStat.Year1TotalArea += PolArea
                    ClassStat.Year1TotalPols += 1
                    If PolChangeInList Then
                        If PolDone Then
                            ClassStat.AreaVariable += PolArea
                            ClassStat.PolsVariable += 1
                        Else
                            ClassStat.AreaLost += PolArea
                            ClassStat.PolsLost += 1
                        End If
                    Else
                        If PolDone Then
                            ClassStat.AreaUnChanged += PolArea
                            ClassStat.PolsUnChanged += 1
                        End If
                    End If
                Else
                    ' The row is not in the class in year 1. Example: (B, A, A) ends in the class
                    ' and counts as new; (B, A, C) only passes through it and counts as
                    ' temporarily new. Rows whose decoded codes never equal ClassCode add nothing.
                    If (PolChangeInList) Then
                        If PolDone Then
                            ClassStat.AreaNew += PolArea
                            ClassStat.PolsNew += 1
                        Else
                            ClassStat.AreaTempNew += PolArea
                            ClassStat.PolsTempNew += 1
                        End If
                    End If
                End If

            End While
            ' Closed here so the next class can run its query on the same connection.
            sqlDataSet.Close()

        Next

        'estrae i valori statistici relativi alle aree persistenti


        For Each ClassStat In ClassStatList

            ' Persistent area means rows that hold the class from some starting year through every
            ' later year. Up to three queries cover starts in years 1, 2 and 3. A class first seen
            ' in year 4 adds no persistent area.
            If ClassStat.ClassName <> "NC" Then

                ' All slots and flags are reset per class so queries from the previous class never
                ' run at StartCalc for this one. Slot 3 is cleared but never filled.
                SQLQuery(0) = "" : CodeFlagged(0) = False
                SQLQuery(1) = "" : CodeFlagged(1) = False
                SQLQuery(2) = "" : CodeFlagged(2) = False
                SQLQuery(3) = "" : CodeFlagged(3) = False


                ' With no year-1 column no persistence query is built, and the class ends with
                ' zero persistent area.
                If AttributeCODE1 <> "" Then
                    SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"

                    ' With inheritance, a blank later year repeats the class. So year 1 must equal
                    ' the class and each later year must equal it or be blank. Example with class
                    ' A: (A, '', A, NULL) is persistent.
                    If AssumeNullEqualPreviousYear = True Then
                        If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = '" & "XX$$XX" & "'"
                        If AttributeCODE2 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE2 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL )"
                        If AttributeCODE3 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE3 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                        If AttributeCODE4 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE4 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"

                        CodeFlagged(0) = True
                    Else
                        'creazione query per estrarre gli attributi codificati
                        If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = '" & "XX$$XX" & "'"
                        ' Strict form: every year column must equal the class.
                        If AttributeCODE2 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                        If AttributeCODE3 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                        If AttributeCODE4 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"
                        CodeFlagged(0) = True
                    End If


                    ' Second query: rows whose class starts in year 2. The year-1 test keeps them
                    ' apart from slot 0, so no row is summed twice.
                    If AttributeCODE2 <> "" Then


                        SQLQuery(1) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        If AssumeNullEqualPreviousYear = True Then
                            ' In SQL a NULL compared with "<>" is not true, so rows with a NULL
                            ' year-1 value are matched by a separate IS NULL test.
                            If AttributeCODE1 <> "" Then SQLQuery(1) = SQLQuery(1) & " WHERE ( [" & AttributeCODE1 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE1 & "] IS NULL )"
                            ' Year 2 must hold the class itself; years 3 and 4 may also be blank
                            ' because they then inherit it.
                            If AttributeCODE2 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                            If AttributeCODE3 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND ( [" & AttributeCODE3 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                            If AttributeCODE4 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND ( [" & AttributeCODE4 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"
                            CodeFlagged(1) = True
                        Else

                            ' Strict form: year 1 differs from the class or is NULL, and years 2
                            ' to 4 all equal it.
                            If AttributeCODE1 <> "" Then SQLQuery(1) = SQLQuery(1) & " WHERE ( [" & AttributeCODE1 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE1 & "] IS NULL )"
                            If AttributeCODE2 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                            If AttributeCODE3 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                            If AttributeCODE4 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"
                            CodeFlagged(1) = True
                        End If

                        ' Third query: the class starts in year 3, so years 1 and 2 must both
                        ' differ from it or be NULL.
                        If AttributeCODE3 <> "" Then
                            SQLQuery(2) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                            If AssumeNullEqualPreviousYear = True Then
                                ' The same year-1 and year-2 exclusions apply with inheritance.
                                ' Only year 4 may be blank in addition to matching.
                                If AttributeCODE1 <> "" Then SQLQuery(2) = SQLQuery(2) & " WHERE ( [" & AttributeCODE1 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE1 & "] IS NULL )"
                                If AttributeCODE2 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND ( [" & AttributeCODE2 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE2 & "] IS NULL )"
                                If AttributeCODE3 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                                If AttributeCODE4 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND ( [" & AttributeCODE4 & "] = '" & "XX$$XX" & "' OR [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"
                                CodeFlagged(2) = True
                            Else
                                If AttributeCODE1 <> "" Then SQLQuery(2) = SQLQuery(2) & " WHERE ( [" & AttributeCODE1 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE1 & "] IS NULL )"
                                If AttributeCODE2 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND ( [" & AttributeCODE2 & "] <> '" & "XX$$XX" & "' OR [" & AttributeCODE2 & "] IS NULL )"
                                If AttributeCODE3 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                                If AttributeCODE4 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"
                                CodeFlagged(2) = True
                            End If
                        End If
                    End If
                End If

            Else


                ' NC persistence is built from blank or NULL codes instead of the class name.
                SQLQuery(0) = "" : CodeFlagged(0) = False
                SQLQuery(1) = "" : CodeFlagged(1) = False
                SQLQuery(2) = "" : CodeFlagged(2) = False
                SQLQuery(3) = "" : CodeFlagged(3) = False


                ' Slot 0 selects rows that are blank or NULL in every year, so they are NC
                ' throughout.
                If AttributeCODE1 <> "" Then
                    SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"

                    If AttributeCODE1 <> "" Then SQLQuery(0) = SQLQuery(0) & " WHERE ( [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL )"
                    If AttributeCODE2 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL )"
                    If AttributeCODE3 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                    If AttributeCODE4 <> "" Then SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"
                    CodeFlagged(0) = True

                    ' With inheritance, a non-blank year 1 never decodes back to NC later, so slot
                    ' 0 is the only NC persistence query. The jump leaves slots 1 and 2 unflagged.
                    If AssumeNullEqualPreviousYear = True Then GoTo StartCalc

                    If AttributeCODE2 <> "" Then
                        SQLQuery(1) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        ' The <> '' test fails for a NULL year 1, so rows with a NULL year 1 and
                        ' blank later years stay only in slot 0. Example: ('FOR', '', NULL) lands
                        ' here and (NULL, '', '') lands in slot 0.
                        If AttributeCODE1 <> "" Then SQLQuery(1) = SQLQuery(1) & " WHERE [" & AttributeCODE1 & "] <> " & "''"
                        If AttributeCODE2 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL )"
                        If AttributeCODE3 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                        If AttributeCODE4 <> "" Then SQLQuery(1) = SQLQuery(1) & " AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"

                        CodeFlagged(1) = True

                        If AttributeCODE3 <> "" Then
                            SQLQuery(2) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"

                            ' NC starting in year 3: years 1 and 2 have codes and years 3 and 4
                            ' are blank or NULL.
                            If AttributeCODE1 <> "" Then SQLQuery(2) = SQLQuery(2) & " WHERE [" & AttributeCODE1 & "] <> " & "''"
                            If AttributeCODE2 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND [" & AttributeCODE2 & "] <> " & "''"
                            If AttributeCODE3 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                            If AttributeCODE4 <> "" Then SQLQuery(2) = SQLQuery(2) & " AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL )"
                            CodeFlagged(2) = True
                        End If
                    End If


                End If
            End If

' Every class reaches this label, either after building its queries or through the jump above.
StartCalc:
            'ciclo per range di tempo
            ClassStat.AreaPersistent = 0 : ClassStat.PolsPersistent = 0

            ' Runs only the flagged slots and sums area and row count. Because the slots select
            ' disjoint rows, the totals count each row at most once.
            For i = 0 To 3
                If CodeFlagged(i) = True Then
                    ' NC queries contain no placeholder, so this replacement leaves them
                    ' unchanged.
                    sqlCommand = New System.Data.OleDb.OleDbCommand(Replace(SQLQuery(i), "XX$$XX", Replace(ClassStat.ClassName, "'", "''")), dbc)
                    sqlDataSet = sqlCommand.ExecuteReader(System.Data.CommandBehavior.Default)

                    'ciclo di estrazione dei dati dal dataset
                    While sqlDataSet.Read() = True
                        'Utilizzo per il calcolo dell'area attualmente inclusa
                        PolArea = sqlDataSet("Area")
                        ' Every row returned is persistent, so its full area is added without
                        ' further tests.
                        ClassStat.AreaPersistent += PolArea

                        ClassStat.PolsPersistent += 1
                    End While
                    sqlDataSet.Close()
                End If
            Next
        Next

        'ripetizione ciclo for each
        For Each ClassStat In ClassStatList
            'svuotamento delle variabili in caso non vi siano più di 2 documenti utilizzabili
            ClassStat.Year2ChangesFrom.Clear()
            ClassStat.Year3ChangesFrom.Clear()
            ClassStat.Year4ChangesFrom.Clear()

            ' ChangesFrom entries are keyed by the code a gained row came from, and ChangesTo
            ' entries by the code a lost row moved to.
            ClassStat.Year2ChangesTo.Clear()
            ClassStat.Year3ChangesTo.Clear()
            ClassStat.Year4ChangesTo.Clear()


            ' Period year 1 to year 2. In each period block, SourceLayerCode1 is the earlier year
            ' and SourceLayerCode2 the later one.
            If YearsList.Count >= 2 Then

                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''
                '                                       Analisi TMJ1
                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''

                If ClassStat.ClassName <> "NC" Then
                    ' Rows in the class in either year. With inheritance, a row whose year 2 is
                    ' blank but whose year 1 is the class already matches the year-1 term.
                    SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                    SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = '" & "XX$$XX" & "'"
                    SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                Else

                    ' Under AssumeNullEqualPreviousYear a blank year 2 inherits year 1, so every
                    ' row that is NC in year 1 or year 2 has a blank year 1.
                    If AssumeNullEqualPreviousYear = True Then
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE ( [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL )"

                    Else
                        ' Strict NC: a blank or NULL in either year makes the row NC in that year.
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL"
                    End If

                End If

                sqlCommand = New System.Data.OleDb.OleDbCommand(Replace(SQLQuery(0), "XX$$XX", Replace(ClassStat.ClassName, "'", "''")), dbc)
                sqlDataSet = sqlCommand.ExecuteReader(System.Data.CommandBehavior.Default)

                'ciclo di estrazione dei dati dal dataset
                While sqlDataSet.Read() = True
                    'Utilizzo per il calcolo dell'area attualmente inclusa
                    PolArea = sqlDataSet("Area")

                    ' Year 1 never inherits, so it decodes to "NC" when missing in both modes.
                    SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE1)) = True, "NC", sqlDataSet(AttributeCODE1))
                    SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, "NC", SourceLayerCode1)

                    ' Example: (A, NULL) decodes to A in both years, so for class A it adds to the
                    ' year-2 totals only, not to losses.
                    If AssumeNullEqualPreviousYear = True Then
                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, SourceLayerCode1, sqlDataSet(AttributeCODE2))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, SourceLayerCode1, SourceLayerCode2)
                    Else
                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, "NC", sqlDataSet(AttributeCODE2))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, "NC", SourceLayerCode2)
                    End If

                    ' The row holds the class in year 2 and counts toward that year's total. If it
                    ' also differs in year 1, it is a gain grouped by its year-1 code.
                    If SourceLayerCode2 = ClassStat.ClassCode Then

                        'totale poligoni e area enti 
                        ClassStat.Year2TotalArea += PolArea
                        ClassStat.Year2TotalPols += 1

                        If SourceLayerCode1 <> ClassStat.ClassCode Then


                            'creazione dei dati per le variazioni
                            ClassStat.Year2NewArea += PolArea
                            ClassStat.Year2NewPols += 1


                            ' An entry per source code is created the first time that code appears
                            ' and then accumulated. The label lookup indexes ClassStatList by the
                            ' decoded code, so every code met here, "NC" included, must be a key
                            ' there.
                            If ClassStat.Year2ChangesFrom.Contains(SourceLayerCode1) = True Then
                                ChangeStat = CType(ClassStat.Year2ChangesFrom.Item(SourceLayerCode1), ClassVariations)
                            Else
                                ChangeStat = New ClassVariations(SourceLayerCode1)
                                ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode1).ClassUserLabel
                                ClassStat.Year2ChangesFrom.Add(ChangeStat, SourceLayerCode1)
                            End If

                            ChangeStat.ChangedArea += PolArea
                            ChangeStat.ChangedPols += 1

                        End If
                    Else

                        ' The query guarantees the class in year 1 or year 2. When year 2 misses
                        ' it, year 1 holds it, so the row is a loss grouped by its year-2 code.
                        ClassStat.Year2LostArea += PolArea
                        ClassStat.Year2LostPols += 1
                        If ClassStat.Year2ChangesTo.Contains(SourceLayerCode2) = True Then
                            ChangeStat = CType(ClassStat.Year2ChangesTo.Item(SourceLayerCode2), ClassVariations)
                        Else
                            ChangeStat = New ClassVariations(SourceLayerCode2)
                            ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode2).ClassUserLabel
                            ClassStat.Year2ChangesTo.Add(ChangeStat, SourceLayerCode2)
                        End If
                        ChangeStat.ChangedArea += PolArea
                        ChangeStat.ChangedPols += 1

                    End If

                End While

                sqlDataSet.Close()

                ' Needs Year1TotalArea from the first pass, so that pass must run first. Example:
                ' 30 new, 10 lost, a 10-year gap between LCCSdataYears(0) and (1), and a year-1
                ' total of 200 give (30 - 10) / 10 / 200 = 0.01 per year. Math.Abs makes the year
                ' order irrelevant.
                ClassStat.Year2ChangedAreaAnnualRate = CType(((ClassStat.Year2NewArea - ClassStat.Year2LostArea) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(1), Integer) - CType(Pro.VELMELIN.LCCSdataYears(0), Integer)), Integer) / ClassStat.Year1TotalArea), Single)
                ' Same formula on polygon counts, divided by the year-1 polygon total.
                ClassStat.Year2ChangedPolsAnnualRate = CType(((ClassStat.Year2NewPols - ClassStat.Year2LostPols) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(1), Integer) - CType(Pro.VELMELIN.LCCSdataYears(0), Integer)), Integer) / ClassStat.Year1TotalPols), Double)
                'variabile = nuove - perse / anni intrc / area al tempo precedente

            End If


            ' Period year 2 to year 3, decoded with the same inheritance chain starting from year
            ' 1.
            If YearsList.Count >= 3 Then


                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''
                '                                       Analisi TMJ2
                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''
                If ClassStat.ClassName <> "NC" Then

                    SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"

                    ' With inheritance the class can reach year 2 or year 3 through blank columns.
                    ' The added terms select rows whose class comes from year 1 across a blank
                    ' year 2, or from year 2 across a blank year 3.
                    If AssumeNullEqualPreviousYear = True Then
                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"

                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE1 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL ) )"
                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE1 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL ) AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) )"
                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE2 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) )"

                    Else
                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE2 & "] = '" & "XX$$XX" & "'"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                    End If

                Else

                    ' With inheritance, decoded year 2 is NC exactly when years 1 and 2 are blank,
                    ' and an NC year 3 implies the same, so these two tests cover the period.
                    If AssumeNullEqualPreviousYear = True Then
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE ( [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL )"
                        SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL )"

                    Else
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL"
                    End If
                End If


                sqlCommand = New System.Data.OleDb.OleDbCommand(Replace(SQLQuery(0), "XX$$XX", Replace(ClassStat.ClassName, "'", "''")), dbc)
                sqlDataSet = sqlCommand.ExecuteReader(System.Data.CommandBehavior.Default)
                'ciclo di estrazione dei dati dal dataset
                While sqlDataSet.Read() = True
                    'Utilizzo per il calcolo dell'area attualmente inclusa
                    PolArea = sqlDataSet("Area")



                    ' SourceLayerCode1_Valorizzato is decoded year 1, SourceLayerCode1 is reused
                    ' for decoded year 2 and SourceLayerCode2 for decoded year 3. Example: (A, '',
                    ' B) gives year 2 A and year 3 B, a loss for A and a gain for B.
                    If AssumeNullEqualPreviousYear = True Then
                        SourceLayerCode1_Valorizzato = IIf(IsDBNull(sqlDataSet(AttributeCODE1)) = True, "NC", sqlDataSet(AttributeCODE1))
                        SourceLayerCode1_Valorizzato = IIf(Trim(SourceLayerCode1_Valorizzato) = String.Empty, "NC", SourceLayerCode1_Valorizzato)

                        'CHECK ON lEVEL 2
                        SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, SourceLayerCode1_Valorizzato, sqlDataSet(AttributeCODE2))
                        SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, SourceLayerCode1_Valorizzato, SourceLayerCode1)

                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, SourceLayerCode1, sqlDataSet(AttributeCODE3))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, SourceLayerCode1, SourceLayerCode2)
                    Else
                        ' Strict mode compares the raw year-2 and year-3 codes; year 1 is not
                        ' read.
                        SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, "NC", sqlDataSet(AttributeCODE2))
                        SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, "NC", SourceLayerCode1)

                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, "NC", sqlDataSet(AttributeCODE3))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, "NC", SourceLayerCode2)

                    End If


                    ' Same gain and loss logic as the first period, written to the Year3 fields.
                    If SourceLayerCode2 = ClassStat.ClassCode Then

                        'totale poligoni e area enti 
                        ClassStat.Year3TotalArea += PolArea
                        ClassStat.Year3TotalPols += 1


                        If SourceLayerCode1 <> ClassStat.ClassCode Then


                            'creazione dei dati per le variazioni
                            ClassStat.Year3NewArea += PolArea
                            ClassStat.Year3NewPols += 1


                            If ClassStat.Year3ChangesFrom.Contains(SourceLayerCode1) = True Then
                                ChangeStat = CType(ClassStat.Year3ChangesFrom.Item(SourceLayerCode1), ClassVariations)
                            Else
                                ChangeStat = New ClassVariations(SourceLayerCode1)
                                ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode1).ClassUserLabel
                                ClassStat.Year3ChangesFrom.Add(ChangeStat, SourceLayerCode1)
                            End If

                            ChangeStat.ChangedArea += PolArea
                            ChangeStat.ChangedPols += 1

                        End If
                    Else


                        ' Year 2 held the class and year 3 does not.
                        ClassStat.Year3LostArea += PolArea
                        ClassStat.Year3LostPols += 1
                        If ClassStat.Year3ChangesTo.Contains(SourceLayerCode2) = True Then
                            ChangeStat = CType(ClassStat.Year3ChangesTo.Item(SourceLayerCode2), ClassVariations)
                        Else
                            ChangeStat = New ClassVariations(SourceLayerCode2)
                            ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode2).ClassUserLabel
                            ClassStat.Year3ChangesTo.Add(ChangeStat, SourceLayerCode2)
                        End If
                        ChangeStat.ChangedArea += PolArea
                        ChangeStat.ChangedPols += 1
                    End If
                End While

                sqlDataSet.Close()

                ' Divides by Year2TotalArea, which the year-1-to-2 block filled for this class
                ' earlier in the same iteration, so the block order matters.
                ClassStat.Year3ChangedAreaAnnualRate = CType(((ClassStat.Year3NewArea - ClassStat.Year3LostArea) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(2), Integer) - CType(Pro.VELMELIN.LCCSdataYears(1), Integer)), Integer) / ClassStat.Year2TotalArea), Single)
                ClassStat.Year3ChangedPolsAnnualRate = CType(((ClassStat.Year3NewPols - ClassStat.Year3LostPols) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(2), Integer) - CType(Pro.VELMELIN.LCCSdataYears(1), Integer)), Integer) / ClassStat.Year2TotalPols), Double)


            End If

            ' Period year 3 to year 4.
            If YearsList.Count >= 4 Then

                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''
                '                                       Analisi TMJ3
                ''''''''''''''''''''''''''''' ******************************************** '''''''''''''''''''''''''''''''

                If ClassStat.ClassName <> "NC" Then

                    SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"

                    ' Covers rows whose decoded year 3 or year 4 is the class, including classes
                    ' carried forward from year 1 or 2 through blank later columns.
                    If AssumeNullEqualPreviousYear = True Then

                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"

                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE1 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL ) AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) )"
                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE2 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) )"

                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE1 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL ) AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL ) )"
                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE2 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL ) AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL ) )"
                        SQLQuery(0) = SQLQuery(0) & " OR ( [" & AttributeCODE3 & "] = '" & "XX$$XX" & "' AND ( [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL ) )"


                    Else

                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE3 & "] = '" & "XX$$XX" & "'"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE4 & "] = '" & "XX$$XX" & "'"
                    End If

                Else
                    ' With inheritance, decoded year 3 is NC only when years 1 to 3 are all blank,
                    ' and an NC year 4 requires the same.
                    If AssumeNullEqualPreviousYear = True Then
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE ( [" & AttributeCODE1 & "] = " & "''" & " OR [" & AttributeCODE1 & "] IS NULL )"
                        SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE2 & "] = " & "''" & " OR [" & AttributeCODE2 & "] IS NULL )"
                        SQLQuery(0) = SQLQuery(0) & " AND ( [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL )"
                    Else
                        ' Strict NC: year 3 or year 4 blank or NULL.
                        SQLQuery(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                        SQLQuery(0) = SQLQuery(0) & " WHERE [" & AttributeCODE3 & "] = " & "''" & " OR [" & AttributeCODE3 & "] IS NULL"
                        SQLQuery(0) = SQLQuery(0) & " OR [" & AttributeCODE4 & "] = " & "''" & " OR [" & AttributeCODE4 & "] IS NULL"
                    End If
                End If

                sqlCommand = New System.Data.OleDb.OleDbCommand(Replace(SQLQuery(0), "XX$$XX", Replace(ClassStat.ClassName, "'", "''")), dbc)
                sqlDataSet = sqlCommand.ExecuteReader(System.Data.CommandBehavior.Default)

                'ciclo di estrazione dei dati dal dataset
                While sqlDataSet.Read() = True

                    'Utilizzo per il calcolo dell'area attualmente inclusa
                    PolArea = sqlDataSet("Area")

                    ' Decoding is chained through all four years. Example: (A, NULL, '', B) gives
                    ' year 2 A, year 3 A and year 4 B. SourceLayerCode1 ends as decoded year 3 and
                    ' SourceLayerCode2 as decoded year 4.
                    If AssumeNullEqualPreviousYear = True Then


                        'IF Attribute 1 not valorized the assume this attribute as NC
                        SourceLayerCode1_Valorizzato = IIf(IsDBNull(sqlDataSet(AttributeCODE1)) = True, "NC", sqlDataSet(AttributeCODE1))
                        SourceLayerCode1_Valorizzato = IIf(Trim(SourceLayerCode1_Valorizzato) = String.Empty, "NC", SourceLayerCode1_Valorizzato)

                        ''''''''''''''''''''''''''''''''''''''''''
                        'Check on second levels, if null
                        SourceLayerCode2_Valorizzato = IIf(IsDBNull(sqlDataSet(AttributeCODE2)) = True, SourceLayerCode1_Valorizzato, sqlDataSet(AttributeCODE2))
                        SourceLayerCode2_Valorizzato = IIf(Trim(SourceLayerCode2_Valorizzato) = String.Empty, SourceLayerCode1_Valorizzato, SourceLayerCode2_Valorizzato)


                        ''''''''''''''''''''''''''''''''''''''''''
                        'Check on third level, if null
                        SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, SourceLayerCode2_Valorizzato, sqlDataSet(AttributeCODE3))
                        SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, SourceLayerCode2_Valorizzato, SourceLayerCode1)


                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE4)) = True, SourceLayerCode1, sqlDataSet(AttributeCODE4))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, SourceLayerCode1, SourceLayerCode2)
                    Else
                        ' Strict mode reads only the year-3 and year-4 codes.
                        SourceLayerCode1 = IIf(IsDBNull(sqlDataSet(AttributeCODE3)) = True, "NC", sqlDataSet(AttributeCODE3))
                        SourceLayerCode1 = IIf(Trim(SourceLayerCode1) = String.Empty, "NC", SourceLayerCode1)

                        SourceLayerCode2 = IIf(IsDBNull(sqlDataSet(AttributeCODE4)) = True, "NC", sqlDataSet(AttributeCODE4))
                        SourceLayerCode2 = IIf(Trim(SourceLayerCode2) = String.Empty, "NC", SourceLayerCode2)

                    End If


                    ' Same gain and loss logic, written to the Year4 fields.
                    If SourceLayerCode2 = ClassStat.ClassCode Then

                        'totale poligoni e area enti 
                        ClassStat.Year4TotalArea += PolArea
                        ClassStat.Year4TotalPols += 1


                        If SourceLayerCode1 <> ClassStat.ClassCode Then


                            'creazione dei dati per le variazioni
                            ClassStat.Year4NewArea = ClassStat.Year4NewArea + PolArea
                            ClassStat.Year4NewPols += 1


                            If ClassStat.Year4ChangesFrom.Contains(SourceLayerCode1) = True Then
                                ChangeStat = CType(ClassStat.Year4ChangesFrom.Item(SourceLayerCode1), ClassVariations)
                            Else
                                ChangeStat = New ClassVariations(SourceLayerCode1)
                                ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode1).ClassUserLabel
                                ClassStat.Year4ChangesFrom.Add(ChangeStat, SourceLayerCode1)
                            End If

                            ChangeStat.ChangedArea += PolArea
                            ChangeStat.ChangedPols += 1

                        End If
                    Else
                        ' Year 3 held the class and year 4 does not.
                        ClassStat.Year4LostArea += PolArea
                        ClassStat.Year4LostPols += 1
                        If ClassStat.Year4ChangesTo.Contains(SourceLayerCode2) = True Then
                            ChangeStat = CType(ClassStat.Year4ChangesTo.Item(SourceLayerCode2), ClassVariations)
                        Else
                            ChangeStat = New ClassVariations(SourceLayerCode2)
                            ChangeStat.ClassUserLabel = ClassStatList(SourceLayerCode2).ClassUserLabel
                            ClassStat.Year4ChangesTo.Add(ChangeStat, SourceLayerCode2)
                        End If
                        ChangeStat.ChangedArea += PolArea
                        ChangeStat.ChangedPols += 1
                    End If


                End While

                sqlDataSet.Close()


                ' Uses Year3TotalArea from the year-2-to-3 block above. That block always runs
                ' first, since four years imply at least three.
                ClassStat.Year4ChangedAreaAnnualRate = CType(((ClassStat.Year4NewArea - ClassStat.Year4LostArea) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(3), Integer) - CType(Pro.VELMELIN.LCCSdataYears(2), Integer)), Integer) / ClassStat.Year3TotalArea), Single)
                ClassStat.Year4ChangedPolsAnnualRate = CType(((ClassStat.Year4NewPols - ClassStat.Year4LostPols) / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(3), Integer) - CType(Pro.VELMELIN.LCCSdataYears(2), Integer)), Integer) / ClassStat.Year3TotalPols), Double)

            End If
        Next

        Finally
            ' Runs whether the passes finish or throw. On the normal path the last reader is
            ' already closed. sqlDataSet is Nothing only if no query ran.
            If sqlDataSet IsNot Nothing Then sqlDataSet.Close()
            dbc.Close()
        End Try

        ' Adds each class's totals to GlobalStat. The method never resets GlobalStat, so these
        ' sums build on whatever values it holds on entry.
        For Each ClassStat In ClassStatList

            'AGGIORNA ALTRI VALORI PER IL GLOBALSTAT
            GlobalStat.UnchangedArea += ClassStat.AreaUnChanged
            GlobalStat.UnchangedPols += ClassStat.PolsUnChanged
            GlobalStat.PersistentArea += ClassStat.AreaPersistent
            GlobalStat.PersistentPols += ClassStat.PolsPersistent
            GlobalStat.VariableArea += ClassStat.AreaVariable
            GlobalStat.VariablePols += ClassStat.PolsVariable
            ' Only new area is summed. A row that switched class is new for exactly one class, so
            ' it is counted once rather than once as new and once as lost.
            GlobalStat.Year2ChangedArea += ClassStat.Year2NewArea
            GlobalStat.Year2ChangedPols += ClassStat.Year2NewPols
            GlobalStat.Year3ChangedArea += ClassStat.Year3NewArea
            GlobalStat.Year3ChangedPols += ClassStat.Year3NewPols
            GlobalStat.Year4ChangedArea += ClassStat.Year4NewArea
            GlobalStat.Year4ChangedPols += ClassStat.Year4NewPols

        Next

        'calcolo dei tassi di variazione annui
        If YearsList.Count >= 2 Then
            ' Global rate is changed area per year over GlobalStat.TotalArea, which this method
            ' reads but never sets. Example: 50 changed over a 5-year gap with a total of 1000
            ' gives 0.01.
            GlobalStat.Year2ChangedAreaAnnualRate = CType(GlobalStat.Year2ChangedArea / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(1), Integer) - CType(Pro.VELMELIN.LCCSdataYears(0), Integer)), Integer) / GlobalStat.TotalArea, Single)
            GlobalStat.Year2ChangedPolsAnnualRate = CType(GlobalStat.Year2ChangedPols / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(1), Integer) - CType(Pro.VELMELIN.LCCSdataYears(0), Integer)), Integer) / GlobalStat.TotalPols, Double)
        End If
        If YearsList.Count >= 3 Then
            ' Same formula for the year-2-to-3 gap.
            GlobalStat.Year3ChangedAreaAnnualRate = CType(GlobalStat.Year3ChangedArea / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(2), Integer) - CType(Pro.VELMELIN.LCCSdataYears(1), Integer)), Integer) / GlobalStat.TotalArea, Single)
            GlobalStat.Year3ChangedPolsAnnualRate = CType(GlobalStat.Year3ChangedPols / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(2), Integer) - CType(Pro.VELMELIN.LCCSdataYears(1), Integer)), Integer) / GlobalStat.TotalPols, Double)
        End If
        If YearsList.Count >= 4 Then
            ' Same formula for the year-3-to-4 gap.
            GlobalStat.Year4ChangedAreaAnnualRate = CType(GlobalStat.Year4ChangedArea / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(3), Integer) - CType(Pro.VELMELIN.LCCSdataYears(2), Integer)), Integer) / GlobalStat.TotalArea, Single)
            GlobalStat.Year4ChangedPolsAnnualRate = CType(GlobalStat.Year4ChangedPols / CType(Math.Abs(CType(Pro.VELMELIN.LCCSdataYears(3), Integer) - CType(Pro.VELMELIN.LCCSdataYears(2), Integer)), Integer) / GlobalStat.TotalPols, Double)
        End If

        ' Reached only when every query ran without throwing.
        StatCalcResult = True
        Return StatCalcResult

    End Function

End Module
End Namespace
