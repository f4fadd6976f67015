Option Compare Text

Namespace GeoVIS
Partial Module ReportChanges

    ''' <summary>
    ''' Fills matYear12, matYear23 and matYear34 for as many consecutive year pairs as YearsList
    ''' holds, from 2 to 4 years. The AttributeCODE parameters are the code column names for years 1
    ''' to 4. Returns False if the file is missing or the user stops at an unknown code. Returns
    ''' True otherwise, even when some records were skipped.
    ''' </summary>
    Public Function RC_FillMatrix(ByVal FileServizio As String, ByVal AssumeNullEqualPreviousYear As Boolean, ByVal AttributeCODE1 As String, ByVal AttributeCODE2 As String, ByVal AttributeCODE3 As String, ByVal AttributeCODE4 As String) As Boolean

        Dim RecCounter As Long
        Dim ColCounter As Long
        Dim AttributeCODE_Current As ClassStatistics
        Dim AttributeCODE_Precedente As ClassStatistics
        Dim C1 As String 'Codice della Legenda al tempo 1
        Dim C2 As String 'Codice della Legenda al tempo 2

        Dim ConString As String
        Dim cmd As OleDb.OleDbCommand
        Dim cnn As OleDb.OleDbConnection
        Dim resultSet As OleDb.OleDbDataReader
        Dim fields() As String
        Dim AreaRecordSet As Double

        Dim C1Valore As String 'valore di C1 nel record corrente
        Dim C2Valore As String 'valore di C2 nel record corrente
        Dim Res As MsgBoxResult

        C1Valore = String.Empty
        C2Valore = String.Empty
        RC_FillMatrix = False
        ' Nothing is reset when the file is missing; the matrices keep whatever they held before.
        If Not System.IO.File.Exists(FileServizio) Then Exit Function

        'Dimensiona l'Array dei parametri SQL
        ReDim fields(4)

        ' The Jet dBASE provider takes the folder as Data Source and treats each .dbf in it as a
        ' table. That is why only the parent path goes here and the file name becomes the table
        ' name in the query.
        ConString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & My.Computer.FileSystem.GetParentPath(FileServizio) & ";Extended Properties=dBASE IV;User ID=Admin;Password="
        cnn = New OleDb.OleDbConnection(ConString)
        Try
        If cnn.State = ConnectionState.Closed Then cnn.Open()

        'Calcola le variazioni tra le coppie di anni e carica le corrispondenti matrici
        'della variazione annuale

        'ANNI 12
        If YearsList.Count >= 2 Then
            'Carica le matrici delle variazioni annuali di superficie delle coppie di anni consecutivi
            C1 = AttributeCODE1
            C2 = AttributeCODE2
            ' ReDim without Preserve clears the array, so every call starts from zero. Indices 1
            ' to Count are classes, and index Count+1 holds the totals. The third index is 0 for
            ' area, 1 for area share, 2 for polygon count and 3 for count share; index 4 is not
            ' written here. For example, 3 classes give ReDim (4, 4, 4), with totals in row and
            ' column 4.
            ReDim matYear12(ClassStatList.Count + 1, ClassStatList.Count + 1, 4)

            'Estrae dal file i valori delle colonne interessate al tempo T1 e T2
            For Each AttributeCODE_Current In ClassStatList
                ' The table name is the file name without ".dbf". Only the column name is put into
                ' the SQL text, in brackets, while the class value goes in as a parameter.
                fields(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                'Aggiunge la clausola WHERE alla stringa contente la query Sql
                fields(0) += " WHERE [" & C1 & "] = ?"
                'Crea il Command object usando come parametri le string e la connessione attiva
                cmd = New OleDb.OleDbCommand(fields(0), cnn)
                ' One query per class: every record read below has that class in the earlier year,
                ' which fixes the row for the whole loop.
                cmd.Parameters.AddWithValue("?", AttributeCODE_Current.ClassName)
                'Chiama il metodo ExecuteReader facendo ritornare un DataReader
                resultSet = cmd.ExecuteReader(CommandBehavior.Default)
                Do While resultSet.Read()
                    ' The table must have a numeric "Area" column. Its value is added whole to one
                    ' cell per polygon.
                    AreaRecordSet = resultSet.Item("Area")

                    'Legge il valore di C1 e C2, in default se risultano vuoti o nulli
                    If C1 <> "" Then
                        ' A null or blank earlier-year code becomes "NC". C1Valore does not choose
                        ' the row; it only serves as the fallback for C2Valore.
                        C1Valore = IIf(IsDBNull(resultSet.Item(C1)), "NC", resultSet.Item(C1))
                        C1Valore = IIf(Trim(C1Valore) = String.Empty, "NC", C1Valore)
                    End If
                    If C2 <> "" Then
                        ' When set, a missing or blank later-year code counts as no change. The
                        ' polygon then lands in the column of its own earlier-year code, not in
                        ' "NC".
                        If AssumeNullEqualPreviousYear Then
                            'Se il valore mancante viene assunto uguale all'anno precedente
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), C1Valore, resultSet.Item(C2))
                            ' A code made only of spaces counts as blank, so it also falls back to
                            ' the earlier-year code.
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, C1Valore, C2Valore)
                        Else
                            'Se il valore mancante viene assunto come NC
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), "NC", resultSet.Item(C2))
                            ' A code made only of spaces counts as blank and becomes "NC" as well.
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, "NC", C2Valore)
                        End If
                    End If


                    'Trova l'indice all'interno delle matrici della legenda corrispondente e completa la matrice

                    Try
                        ' The row comes from the class this query filtered on and the column from
                        ' the lookup of the later-year code. A code that is not a key in
                        ' ClassStatList throws here, so the record falls into the Catch and adds
                        ' nothing to the matrix.
                        AttributeCODE_Precedente = ClassStatList(C2Valore)

                        'ci---(RecCounter, ColCounter, 0) = superficie al Tempo1 che passa dalla classe al Tempo2
                        'ci---(RecCounter, ColCounter, 1) = (RecCounter, ColCounter, 0) / (RecCounter, MaxCOL+1, 0) = percentuale del superficie
                        'ci---(RecCounter, ColCounter, 2) = numero dei poligoni in Area(RecCounter,ColCounter,0)
                        'ci---(RecCounter, ColCounter, 3) = (RecCounter, ColCounter, 2) / (RecCounter, MaxCOL+1, 2) = percentuale del numero dei poligoni
                        'ci---Nota bene: classi di transizione con nessun poligono hanno superficie = 0 e quindi percentuale = 0 anche il numero dei poligoni

                        'ci---tutte le altre caselle servono per i totali di riga e colonna

                        'Sposta la superficie
                        matYear12(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) =
                            matYear12(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) + AreaRecordSet
                        'Incrementa il numero dei poligoni
                        matYear12(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) =
                            matYear12(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) + 1

                    Catch errore1 As Exception
                        ' For the first pair, the first two unknown codes each ask whether to go
                        ' on. From the third one, a single question asks whether to go on without
                        ' further asking; Yes sets ContinueWithoutAsking, and later unknown codes
                        ' are then skipped silently. A No anywhere closes the reader and the
                        ' connection and returns False, leaving the matrices partly filled.
                        NumWrongCodes += 1
                        If Not ContinueWithoutAsking Then
                            If NumWrongCodes <= 2 Then
                                Res = MsgBox(My.Resources.Resources.ErrorWrongCodePrefix & C1 & "=" & C2Valore & My.Resources.Resources.ErrorWrongCodeSuffix, MsgBoxStyle.YesNo)
                                If Res = MsgBoxResult.No Then
                                    resultSet.Close()
                                    cnn.Close()
                                    RC_FillMatrix = False
                                    Exit Function
                                End If
                            Else
                                Res = MsgBox(My.Resources.Resources.ErrorReportContinue, MsgBoxStyle.YesNo)
                                If Res = MsgBoxResult.No Then
                                    resultSet.Close()
                                    cnn.Close()
                                    RC_FillMatrix = False
                                    Exit Function
                                Else
                                    ContinueWithoutAsking = True
                                End If
                            End If
                        End If
                    End Try

                Loop

                ' Close the DataReader
                resultSet.Close()

                'Riporta in coda alla matrice le quantita parziali e totali sulla riga
                For RecCounter = 1 To UBound(matYear12, 1) - 1
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 0) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear12(AttributeCODE_Current.ClassCounter, UBound(matYear12, 1), 0) = matYear12(AttributeCODE_Current.ClassCounter, UBound(matYear12, 1), 0) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, colonna, 0) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 0) ---- variabilita del tempo 2 rispetto al tempo 1
                    matYear12(UBound(matYear12, 1), RecCounter, 0) = matYear12(UBound(matYear12, 1), RecCounter, 0) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, Tot, 0) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0) = matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 2) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear12(AttributeCODE_Current.ClassCounter, UBound(matYear12, 1), 2) = matYear12(AttributeCODE_Current.ClassCounter, UBound(matYear12, 1), 2) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, colonna, 2) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 2)
                    matYear12(UBound(matYear12, 1), RecCounter, 2) = matYear12(UBound(matYear12, 1), RecCounter, 2) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, Tot, 2) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2) = matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2) + matYear12(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                Next

            Next

            'Calcola le percentuali

            For RecCounter = 1 To UBound(matYear12, 1) - 1
                ' Index 1 and 3 cells are each cell's share of its own row total, as a fraction.
                ' With the example above, (2,1,1) = 5.0 / 8.0 = 0.625. A row with no polygons gets
                ' 0 in every share instead of a division by zero.
                For ColCounter = 1 To UBound(matYear12, 1) - 1
                    'per le righe
                    If matYear12(RecCounter, UBound(matYear12, 1), 0) <> 0 Then
                        ' Shares stay fractions from 0 to 1; the report side decides how to show
                        ' them as percentages.
                        matYear12(RecCounter, ColCounter, 1) = matYear12(RecCounter, ColCounter, 0) / matYear12(RecCounter, UBound(matYear12, 1), 0)
                    Else
                        matYear12(RecCounter, ColCounter, 1) = 0.0#
                    End If
                    If matYear12(RecCounter, UBound(matYear12, 1), 2) <> 0 Then
                        matYear12(RecCounter, ColCounter, 3) = matYear12(RecCounter, ColCounter, 2) / matYear12(RecCounter, UBound(matYear12, 1), 2)
                    Else
                        matYear12(RecCounter, ColCounter, 3) = 0.0#
                    End If
                Next


                ' The row total's share is taken against the grand total, not the row. It gives
                ' how the earlier year's area splits among classes; an empty table leaves it at 0.
                If matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0) <> 0 Then
                    matYear12(RecCounter, UBound(matYear12, 1), 1) = matYear12(RecCounter, UBound(matYear12, 1), 0) / matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0)
                Else
                    matYear12(RecCounter, UBound(matYear12, 1), 1) = 0.0#
                End If

                If matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2) <> 0 Then
                    matYear12(RecCounter, UBound(matYear12, 1), 3) = matYear12(RecCounter, UBound(matYear12, 1), 2) / matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2)
                Else
                    matYear12(RecCounter, UBound(matYear12, 1), 3) = 0.0#
                End If
            Next

            ' Column totals are divided by the grand total, giving how the later year's area and
            ' polygon count split among classes.
            For RecCounter = 1 To UBound(matYear12, 1) - 1
                'ci---(Tot, colonna, 1), (Tot, colonna, 3), (Tot,Tot,1), (Tot,Tot,3) non ha senso perche tra colonne e righe abbiamo tempi 2 distinti
                matYear12(UBound(matYear12, 1), RecCounter, 1) = If(matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0) <> 0, matYear12(UBound(matYear12, 1), RecCounter, 0) / matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 0), 0.0#)
                matYear12(UBound(matYear12, 1), RecCounter, 3) = If(matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2) <> 0, matYear12(UBound(matYear12, 1), RecCounter, 2) / matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 2), 0.0#)
                'ci=---(RecCounter, colonna(num. poligoni di tutta la riga), 1) = (RecCounter, colonna, 0) / (RAttributeCODE_Current.ClassCounter, Tot, 0)
            Next

            ' Set directly rather than divided: the grand total is the whole of itself.
            matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 1) = 1
            matYear12(UBound(matYear12, 1), UBound(matYear12, 1), 3) = 1

        End If

        'ANNI 23
        If YearsList.Count >= 3 Then
            ' Same layout as the 1-2 pair, with year 2's column as rows and year 3's as columns.
            ' The codes in year 2 therefore filter the query here.
            C1 = AttributeCODE2
            C2 = AttributeCODE3
            ReDim matYear23(ClassStatList.Count + 1, ClassStatList.Count + 1, 4)

            'Estrae dal file i valori delle colonne interessate al tempo T1 e T2
            For Each AttributeCODE_Current In ClassStatList
                fields(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                'Aggiunge la clausola WHERE alla stringa contente la query Sql
                fields(0) += " WHERE [" & C1 & "] = ?"
                'Crea il Command object usando come parametri le string e la connessione attiva
                cmd = New OleDb.OleDbCommand(fields(0), cnn)
                cmd.Parameters.AddWithValue("?", AttributeCODE_Current.ClassName)
                'Chiama il metodo ExecuteReader facendo ritornare un DataReader
                resultSet = cmd.ExecuteReader(CommandBehavior.Default)
                Do While resultSet.Read()
                    AreaRecordSet = resultSet.Item("Area")

                    'Legge il valore di C1 e C2, in default se risultano vuoti o nulli
                    If C1 <> "" Then
                        C1Valore = IIf(IsDBNull(resultSet.Item(C1)), "NC", resultSet.Item(C1))
                        C1Valore = IIf(Trim(C1Valore) = String.Empty, "NC", C1Valore)
                    End If
                    If C2 <> "" Then
                        If AssumeNullEqualPreviousYear Then
                            'Se il valore mancante viene assunto uguale all'anno precedente
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), C1Valore, resultSet.Item(C2))
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, C1Valore, C2Valore)
                        Else
                            'Se il valore mancante viene assunto come NC
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), "NC", resultSet.Item(C2))
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, "NC", C2Valore)
                        End If
                    End If

                    'Trova l'indice all'interno delle matrici della legenda corrispondente e completa la matrice
                    Try
                        AttributeCODE_Precedente = ClassStatList(C2Valore)

                        'ci---(RecCounter, ColCounter, 0) = superficie al Tempo1 che passa dalla classe al Tempo2
                        'ci---(RecCounter, ColCounter, 1) = (RecCounter, ColCounter, 0) / (RecCounter, MaxCOL+1, 0) = percentuale del superficie
                        'ci---(RecCounter, ColCounter, 2) = numero dei poligoni in Area(RecCounter,ColCounter,0)
                        'ci---(RecCounter, ColCounter, 3) = (RecCounter, ColCounter, 2) / (RecCounter, MaxCOL+1, 2) = percentuale del numero dei poligoni

                        'ci---Nota bene: classi di transizione con nessun poligono hanno superficie = 0 e quindi percentuale = 0 anche il numero dei poligoni

                        'ci---tutte le altre caselle servono per i totali di riga e colonna
                        'Sposta la superficie
                        matYear23(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) =
                            matYear23(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) + AreaRecordSet
                        'Incrementa il numero dei poligoni
                        matYear23(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) =
                            matYear23(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) + 1

                    Catch errore2 As Exception
                        ' Unlike the first pair, this pair asks on every unknown code and ignores
                        ' ContinueWithoutAsking and NumWrongCodes. A Yes skips only the current
                        ' record.
                        Res = MsgBox(My.Resources.Resources.ErrorWrongCodePrefix & C1 & "=" & C2Valore & My.Resources.Resources.ErrorWrongCodeSuffix, MsgBoxStyle.YesNo)
                        If Res = MsgBoxResult.No Then
                            resultSet.Close()
                            cnn.Close()
                            RC_FillMatrix = False
                            Exit Function
                        End If
                    End Try

                Loop

                'Close the datareader
                resultSet.Close()

                'Riporta in coda alla matrice le quantita parziali e totali sulla riga
                For RecCounter = 1 To UBound(matYear23, 1) - 1
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 0) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear23(AttributeCODE_Current.ClassCounter, UBound(matYear23, 1), 0) = matYear23(AttributeCODE_Current.ClassCounter, UBound(matYear23, 1), 0) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, colonna, 0) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 0) ---- variabilita del tempo 2 rispetto al tempo 1
                    matYear23(UBound(matYear23, 1), RecCounter, 0) = matYear23(UBound(matYear23, 1), RecCounter, 0) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, Tot, 0) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0) = matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 2) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear23(AttributeCODE_Current.ClassCounter, UBound(matYear23, 1), 2) = matYear23(AttributeCODE_Current.ClassCounter, UBound(matYear23, 1), 2) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, colonna, 2) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 2)
                    matYear23(UBound(matYear23, 1), RecCounter, 2) = matYear23(UBound(matYear23, 1), RecCounter, 2) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, Tot, 2) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2) = matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2) + matYear23(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                Next

            Next

            'Calcola le percentuali
            For RecCounter = 1 To UBound(matYear23, 1) - 1
                For ColCounter = 1 To UBound(matYear23, 1) - 1
                    'per le righe
                    If matYear23(RecCounter, UBound(matYear23, 1), 0) <> 0 Then
                        matYear23(RecCounter, ColCounter, 1) = matYear23(RecCounter, ColCounter, 0) / matYear23(RecCounter, UBound(matYear23, 1), 0)
                    Else
                        matYear23(RecCounter, ColCounter, 1) = 0.0#
                    End If
                    If matYear23(RecCounter, UBound(matYear23, 1), 2) <> 0 Then
                        matYear23(RecCounter, ColCounter, 3) = matYear23(RecCounter, ColCounter, 2) / matYear23(RecCounter, UBound(matYear23, 1), 2)
                    Else
                        matYear23(RecCounter, ColCounter, 3) = 0.0#
                    End If

                Next

                'ci--- (RecCounter, Tot, 1) = (RecCounter, Tot, 0) / (Tot, Tot, 0)
                If matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0) <> 0 Then
                    matYear23(RecCounter, UBound(matYear23, 1), 1) = matYear23(RecCounter, UBound(matYear23, 1), 0) / matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0)
                Else
                    matYear23(RecCounter, UBound(matYear23, 1), 1) = 0.0#
                End If

                'ci---(RecCounter, Tot, 3) = (RecCounter, Tot, 2) / (Tot, Tot, 2)
                If matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2) <> 0 Then
                    matYear23(RecCounter, UBound(matYear23, 1), 3) = matYear23(RecCounter, UBound(matYear23, 1), 2) / matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2)
                Else
                    matYear23(RecCounter, UBound(matYear23, 1), 3) = 0.0#
                End If
            Next

            For RecCounter = 1 To UBound(matYear23, 1) - 1
                'ci---(Tot, colonna, 1), (Tot, colonna, 3), (Tot,Tot,1), (Tot,Tot,3) non ha senso perche tra colonne e righe abbiamo tempi 2 distinti
                matYear23(UBound(matYear23, 1), RecCounter, 1) = If(matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0) <> 0, matYear23(UBound(matYear23, 1), RecCounter, 0) / matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 0), 0.0#)
                matYear23(UBound(matYear23, 1), RecCounter, 3) = If(matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2) <> 0, matYear23(UBound(matYear23, 1), RecCounter, 2) / matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 2), 0.0#)

                'ci=---(RecCounter, colonna(num. poligoni di tutta la riga), 1) = (RecCounter, colonna, 0) / (RAttributeCODE_Current.ClassCounter, Tot, 0)
            Next

            matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 1) = 1
            matYear23(UBound(matYear23, 1), UBound(matYear23, 1), 3) = 1

        End If

        'ANNI 34
        If YearsList.Count >= 4 Then
            'Carica le matrici delle variazioni annuali di superficie delle coppie di anni consecutivi
            C1 = AttributeCODE3
            ' Year 3's column gives the rows and year 4's the columns; the layout and totals are
            ' the same as in the earlier pairs.
            C2 = AttributeCODE4
            ReDim matYear34(ClassStatList.Count + 1, ClassStatList.Count + 1, 4)

            'Estrae dal file i valori delle colonne interessate al tempo T1 e T2
            For Each AttributeCODE_Current In ClassStatList
                fields(0) = "SELECT * FROM [" & Replace(My.Computer.FileSystem.GetName(FileServizio), ".dbf", "") & "]"
                'Aggiunge la clausola WHERE alla stringa contente la query Sql
                fields(0) += " WHERE [" & C1 & "] = ?"
                'Crea il Command object usando come parametri le string e la connessione attiva
                cmd = New OleDb.OleDbCommand(fields(0), cnn)
                cmd.Parameters.AddWithValue("?", AttributeCODE_Current.ClassName)
                'Chiama il metodo ExecuteReader facendo ritornare un DataReader
                resultSet = cmd.ExecuteReader(CommandBehavior.Default)

                Do While resultSet.Read()
                    AreaRecordSet = resultSet.Item("Area")

                    'Legge il valore di C1 e C2, in default se risultano vuoti o nulli
                    If C1 <> "" Then
                        C1Valore = IIf(IsDBNull(resultSet.Item(C1)), "NC", resultSet.Item(C1))
                        C1Valore = IIf(Trim(C1Valore) = String.Empty, "NC", C1Valore)
                    End If
                    If C2 <> "" Then
                        If AssumeNullEqualPreviousYear Then
                            'Se il valore mancante viene assunto uguale all'anno precedente
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), C1Valore, resultSet.Item(C2))
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, C1Valore, C2Valore)
                        Else
                            'Se il valore mancante viene assunto come NC
                            C2Valore = IIf(IsDBNull(resultSet.Item(C2)), "NC", resultSet.Item(C2))
                            C2Valore = IIf(Trim(C2Valore) = String.Empty, "NC", C2Valore)
                        End If
                    End If

                    'Trova l'indice all'interno delle matrici della legenda corrispondente e completa la matrice
                    Try
                        AttributeCODE_Precedente = ClassStatList(C2Valore)

                        'ci---(RecCounter, ColCounter, 0) = superficie al Tempo1 che passa dalla classe al Tempo2
                        'ci---(RecCounter, ColCounter, 1) = (RecCounter, ColCounter, 0) / (RecCounter, MaxCOL+1, 0) = percentuale del superficie
                        'ci---(RecCounter, ColCounter, 2) = numero dei poligoni in Area(RecCounter,ColCounter,0)
                        'ci---(RecCounter, ColCounter, 3) = (RecCounter, ColCounter, 2) / (RecCounter, MaxCOL+1, 2) = percentuale del numero dei poligoni

                        'ci---Nota bene: classi di transizione con nessun poligono hanno superficie = 0 e quindi percentuale = 0 anche il numero dei poligoni

                        'ci---tutte le altre caselle servono per i totali di riga e colonna
                        'Sposta la superficie
                        matYear34(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) =
                            matYear34(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 0) + AreaRecordSet
                        'Incrementa il numero dei poligoni
                        matYear34(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) =
                            matYear34(AttributeCODE_Current.ClassCounter, AttributeCODE_Precedente.ClassCounter, 2) + 1

                    Catch errore3 As Exception
                        ' Same rule as the 2-3 pair: every unknown code asks, Yes skips the
                        ' record, and No leaves with False.
                        Res = MsgBox(My.Resources.Resources.ErrorWrongCodePrefix & C1 & "=" & C2Valore & My.Resources.Resources.ErrorWrongCodeSuffix, MsgBoxStyle.YesNo)
                        If Res = MsgBoxResult.No Then
                            resultSet.Close()
                            cnn.Close()
                            RC_FillMatrix = False
                            Exit Function
                        End If
                    End Try

                Loop

                'Close the datareader
                resultSet.Close()

                'Riporta in coda alla matrice le quantita parziali e totali sulla riga
                For RecCounter = 1 To UBound(matYear34, 1) - 1
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 0) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear34(AttributeCODE_Current.ClassCounter, UBound(matYear34, 1), 0) = matYear34(AttributeCODE_Current.ClassCounter, UBound(matYear34, 1), 0) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, colonna, 0) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 0) ---- variabilita del tempo 2 rispetto al tempo 1
                    matYear34(UBound(matYear34, 1), RecCounter, 0) = matYear34(UBound(matYear34, 1), RecCounter, 0) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(Tot, Tot, 0) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 0)
                    matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0) = matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 0)
                    'ci---(RAttributeCODE_Current.ClassCounter, Tot, 2) = SOMMA(a tutte le colonne di questa riga)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear34(AttributeCODE_Current.ClassCounter, UBound(matYear34, 1), 2) = matYear34(AttributeCODE_Current.ClassCounter, UBound(matYear34, 1), 2) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, colonna, 2) = SOMMA(a tutte le righe per questa colonna)(riga, colonna, 2)
                    matYear34(UBound(matYear34, 1), RecCounter, 2) = matYear34(UBound(matYear34, 1), RecCounter, 2) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                    'ci---(Tot, Tot, 2) = SOMMA(a tutte le colonne su una delle righe, facendo di fatto la variabilita totale/globale tra il tempo 1 e il tempo 2)(RAttributeCODE_Current.ClassCounter, colonna, 2)
                    matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2) = matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2) + matYear34(AttributeCODE_Current.ClassCounter, RecCounter, 2)
                Next

            Next

            'Calcola le percentuali

            For RecCounter = 1 To UBound(matYear34, 1) - 1
                For ColCounter = 1 To UBound(matYear34, 1) - 1
                    'per le righe
                    If matYear34(RecCounter, UBound(matYear34, 1), 0) <> 0 Then
                        matYear34(RecCounter, ColCounter, 1) = matYear34(RecCounter, ColCounter, 0) / matYear34(RecCounter, UBound(matYear34, 1), 0)
                    Else
                        matYear34(RecCounter, ColCounter, 1) = 0.0#
                    End If
                    If matYear34(RecCounter, UBound(matYear34, 1), 2) <> 0 Then
                        matYear34(RecCounter, ColCounter, 3) = matYear34(RecCounter, ColCounter, 2) / matYear34(RecCounter, UBound(matYear34, 1), 2)
                    Else
                        matYear34(RecCounter, ColCounter, 3) = 0.0#
                    End If

                Next

                'ci--- (RecCounter, Tot, 1) = (RecCounter, Tot, 0) / (Tot, Tot, 0)
                If matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0) <> 0 Then
                    matYear34(RecCounter, UBound(matYear34, 1), 1) = matYear34(RecCounter, UBound(matYear34, 1), 0) / matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0)
                Else
                    matYear34(RecCounter, UBound(matYear34, 1), 1) = 0.0#
                End If

                'ci---(RecCounter, Tot, 3) = (RecCounter, Tot, 2) / (Tot, Tot, 2)
                If matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2) <> 0 Then
                    matYear34(RecCounter, UBound(matYear34, 1), 3) = matYear34(RecCounter, UBound(matYear34, 1), 2) / matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2)
                Else
                    matYear34(RecCounter, UBound(matYear34, 1), 3) = 0.0#
                End If
            Next

            For RecCounter = 1 To UBound(matYear34, 1) - 1
                'ci---(Tot, colonna, 1), (Tot, colonna, 3), (Tot,Tot,1), (Tot,Tot,3) non ha senso perche tra colonne e righe abbiamo tempi 2 distinti
                matYear34(UBound(matYear34, 1), RecCounter, 1) = If(matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0) <> 0, matYear34(UBound(matYear34, 1), RecCounter, 0) / matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 0), 0.0#)
                matYear34(UBound(matYear34, 1), RecCounter, 3) = If(matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2) <> 0, matYear34(UBound(matYear34, 1), RecCounter, 2) / matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 2), 0.0#)

                'ci=---(RecCounter, colonna(num. poligoni di tutta la riga), 1) = (RecCounter, colonna, 0) / (RAttributeCODE_Current.ClassCounter, Tot, 0)
            Next

            matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 1) = 1
            matYear34(UBound(matYear34, 1), UBound(matYear34, 1), 3) = 1

        End If

        ' The connection is closed here on the normal path and before each early return on a No
        ' answer.
        cnn.Close()

        ' True means every requested pair was processed. Records with unknown later-year codes
        ' that the user chose to skip are missing from both the cells and the totals.
        RC_FillMatrix = True

        Finally
            If resultSet IsNot Nothing Then resultSet.Close()
            cnn.Close()
        End Try

    End Function


End Module
End Namespace
