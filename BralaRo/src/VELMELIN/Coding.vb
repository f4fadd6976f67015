Option Compare Text
Imports QUARELIO
Namespace VELMELIN
Friend Module Coding
    ''' <summary>
    ''' Attribuisce alle geometrie selezionate la classe VELMELIN impostata correntemente,
    ''' Se presente nel progetto, forzando poi l'opzione Mixed su Si.
    ''' </summary>
    ''' <param name="SelectNoneAfterCoding">fa eseguire la deselezione delle geometrie dopo l'attribuzione</param>
    ''' <returns>
    ''' TRUE se tutto è andato liscio
    ''' Se una classe è già esistente, la rimette come corrente e ristabilisce l'opzione IsMixedByUser su True
    ''' </returns>
    Public Function CodePolygonsSelected(ByVal SelectNoneAfterCoding As Boolean, ByVal CreateMixedClass As Boolean) As Boolean
        Dim thmID As String
        Dim VELMELINVersion As LCCSsettings.LCCSversionType = GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetVersion
        CodePolygonsSelected = False
        thmID = MainForm.ShArcMF.TNLrequest("THEME_ACTIVE")
        ' Val returns 0 for a non-numeric reply. With nothing selected, redraw is never suspended,
        ' nothing is written and the result stays False.
        If Val(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & thmID & "| POLYGON")) > 0 Then
            'Blocca il Refresh Mappa
            MainForm.ShArcMultiViewerMain.SuspendRedraw = True
            ' Once redraw is off, every path below must turn it back on. The NotCreated exit and
            ' both closing branches each restore it.
            MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")

            ' And binds tighter than Or, so CreateMixedClass only matters for VELMELIN3. VELMELIN2 and
            ' VELMELIN2minus always take this branch, whatever its value.
            If VELMELINVersion = LCCSsettings.LCCSversionType.VELMELIN2 Or VELMELINVersion = LCCSsettings.LCCSversionType.VELMELIN2minus Or _
                VELMELINVersion = LCCSsettings.LCCSversionType.VELMELIN3 And Not CreateMixedClass Then

                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetCode(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfCode) & " ONLYSELECTED")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetUser(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfUserLabel) & " ONLYSELECTED")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetPerc(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfPerc) & " ONLYSELECTED")
                'pulisce il diametro se esisteva
                If GeoVIS.Servizio.AttributeExists( _
                        thmID, GeoVIS.DichiarazioniGeoVIS.FeatureType.Polygons, GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetDiam(LCCSsettings.LCCSsettingType.IsLcamCollection)) Then
                    ' The diameter is blanked on the selected polygons only when that field
                    ' already exists on the theme.
                    MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                    GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetDiam(LCCSsettings.LCCSsettingType.IsLcamCollection) & " ||| ONLYSELECTED")
                End If

            ElseIf VELMELINVersion = LCCSsettings.LCCSversionType.VELMELIN3 And CreateMixedClass Then
                'VELMELIN 3 e classe MIXED
                If LCCScurrentClass.HasMixedComponents And LCCScurrentClass.IsMixedByUser Then
                    ' This only runs when the class is mixed by the user and has components.
                    ' Otherwise the current class is written as it is.
                    Select Case ClassCollection.VELMELIN3classMixed()
                        Case ClassCollection.ClassNewEditResult.NotCreated
                            ' Before the message box and exit, the selection is cleared and redraw
                            ' restored, so the map is not left frozen. The function returns False.
                            MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & thmID & "| POLYGON")
                            'Play normale
                            'sblocca il Refresh
                            MainForm.ShArcMultiViewerMain.SuspendRedraw = False
                            MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                            MainForm.ShArcMultiViewerMain.Refresh()
                            MsgBox(My.Resources.ErrorImpossibleToCodeClassNotCreated, MsgBoxStyle.Exclamation)
                            Exit Function

                        Case ClassCollection.ClassNewEditResult.ClassNew, ClassCollection.ClassNewEditResult.ClassAlreadyExisting
                            ' Both a new class and a matching existing class replace the current
                            ' class, so the code, label and percentage written below are the
                            ' managed class's. An edited class keeps the current one.
                            LCCScurrentClass = ClassCollection.LastManagedClass

                        Case Else 'ClassCollection.ClassNewEditResult.ClassEdited

                    End Select
                End If

                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetCode(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfCode) & " ONLYSELECTED")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetUser(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfUserLabel) & " ONLYSELECTED")
                MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetPerc(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & GeoVIS.Servizio.FormatTnlString(LCCScurrentClass.ShpDbfPerc) & " ONLYSELECTED")
                'pulisce il diametro se esisteva
                If GeoVIS.Servizio.AttributeExists( _
                    thmID, GeoVIS.DichiarazioniGeoVIS.FeatureType.Polygons, _
                        GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetDiam(LCCSsettings.LCCSsettingType.IsLcamCollection)) Then
                    MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & thmID & "| POLYGON " & _
                     GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetDiam(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                     " ||| ONLYSELECTED")
                End If
            End If

            ' Only the branch that clears the selection forces a Refresh. Otherwise redraw is
            ' simply re-enabled.
            If SelectNoneAfterCoding Then
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & thmID & "| POLYGON")
                'Play normale
                'sblocca il Refresh
                MainForm.ShArcMultiViewerMain.SuspendRedraw = False
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MainForm.ShArcMultiViewerMain.Refresh()
            Else
                'Play normale
                'sblocca il Refresh
                MainForm.ShArcMultiViewerMain.SuspendRedraw = False
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
            End If

            'aggiorna i contatori
            Dim ThisClass As VelmelinClasses = ClassCollection.ClassCollectionGetClassByInfo(VelmelinCollFindType.ByCode, LCCScurrentClass.ShpDbfCode)
            ' If no class in the collection has this code, the counter is skipped, but the
            ' recent/most-used list is still reset.
            If ThisClass IsNot Nothing Then
                ThisClass.TimesUsed += 1
            End If
            ' This uses LCCScurrentClass after any replacement made by the mixed-class step.
            velmelinLegend.ResetRecentMostUsed(LCCScurrentClass)
            CodePolygonsSelected = True

        End If
    End Function
#Region "FreeHand Minimal Mapping Unit Sampling"

#Region "Identification"
    ''' <summary>
    ''' Identifica il poligono cliccato
    ''' </summary>
    ''' <param name="X">Pixel x del mouse dentro il GeoVIS </param>
    ''' <param name="Y">Pixel y del mouse dentro il GeoVIS </param>
    ''' <returns>Esito</returns>
    Function IdentifyPolygon(ByVal X As Integer, ByVal Y As Integer) As Boolean
        Dim thmID As String
        Dim tmpStr As String
        Dim px1, pxx2 As String
        'Larghezza in mappa di 1 pixel
        Dim PixelAsWorld As Integer
        'Controlla se la legenda VELMELIN è visibile
        If velmelinLegend.Visible = False Then
            ' With the legend hidden, the function returns before redraw is touched.
            Exit Function
        End If
        'Get elemento attivo
        thmID = MainForm.ShArcMF.TNLrequest("THEME_ACTIVE")
        'Ottieni Lo Zoom corrente per 1 pixel corrente
        px1 = MainForm.ShArcMF.TNLrequest("PIXEL2WORLD 1 1")
        pxx2 = MainForm.ShArcMF.TNLrequest("PIXEL2WORLD 2 1")
        ' Both readings are in world units. The difference lands in an Integer, so a pixel
        ' narrower than one world unit rounds to 0. For example, x values of 100.0 and 102.0 give
        ' 2.
        PixelAsWorld = Math.Abs(Utilities.ToLong(Split(pxx2, " ")(0)) - _
          Utilities.ToDouble(Split(px1, " ")(0), -1))
        ' Dividing with / gives a Double, and assigning it to Integer rounds to even. A width of 3
        ' becomes 2, and a width of 1 becomes 0, which leaves a zero half-box.
        PixelAsWorld = PixelAsWorld / 2
        tmpStr = MainForm.ShArcMF.TNLrequest("PIXEL2WORLD " & X & " " & Y)
        Dim x0 As Double = Utilities.ToDouble(Split(tmpStr, " ")(0), -1)
        Dim x1, x2 As Integer
        Dim y0 As Double = Utilities.ToDouble(Split(tmpStr, " ")(1), -1)
        Dim y1, y2 As Integer
        x1 = x0 - PixelAsWorld
        y1 = y0 - PixelAsWorld
        x2 = x0 + PixelAsWorld
        y2 = y0 + PixelAsWorld

        'blocca il refresh mappa
        MainForm.ShArcMultiViewerMain.SuspendRedraw = True
        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
        'Seleziona tutto quello che contiene il punto
        'attualmente identificato dal mouse in modalità micro-image
        tmpStr = "THEME_SELECTION_BYPOINT |" & _
         thmID & "| POLYGON " & x0.ToString(Globalization.CultureInfo.InvariantCulture) & " " & y0.ToString(Globalization.CultureInfo.InvariantCulture) & " NEW"

        ' The point selection replaces whatever was selected. It is cleared again after reading,
        ' so any selection made earlier is not restored.
        MainForm.ShArcMF.TNLexecute(tmpStr)
        'Controlla se qualcosa è selezionato
        If Val(MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & thmID & "| POLYGON")) > 0 Then

            Dim SelectClassCode, SelectClassCoverPerc As String
            SelectClassCoverPerc = String.Empty
            'Get Class Code
            tmpStr = MainForm.ShArcMF.TNLrequest("PROJECT_FIND_NEAREST_ATTRIBUTE |" & _
               thmID & "| POLYGON " & GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetCode(LCCSsettings.LCCSsettingType.IsLcamCollection) & _
                " " & x0.ToString(Globalization.CultureInfo.InvariantCulture) & " " & y0.ToString(Globalization.CultureInfo.InvariantCulture))
            ' Only the first line of the reply is kept when several values come back.
            SelectClassCode = Split(tmpStr, vbLf)(0)
            'Get Class Cover Percentage
            SelectClassCoverPerc = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_ATTRIBVALUE |" & _
               thmID & "| POLYGON |" & _
               GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetPerc(LCCSsettings.LCCSsettingType.IsLcamCollection) & "|")

            ' The cover percentage comes from the selected polygon's attribute, while the code
            ' comes from the nearest attribute at the clicked point.
            velmelinLegend.HighlightCurrentClass(SelectClassCode, SelectClassCoverPerc)
            IdentifyPolygon = True

            MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & thmID & "| POLYGON")
        End If

        'sblocca il Refresh
        MainForm.ShArcMultiViewerMain.SuspendRedraw = False
        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
    End Function
#End Region

#Region "Codifica Manuale POL-COV-DIAM-handcursor()"
    Public Function CoverDiamCreateVELMELIN3classAndCode( _
    ByVal PolID As Long, ByVal PolCurrentCODE As String, ByVal BOtext As String, _
    ByVal FlagSaveCover As Boolean, ByVal FlagSaveDiam As Boolean, ByVal FlagSaveSize As Boolean) As Boolean

    End Function

#End Region

#Region "Codifica Da Finestra Selezione Codice-parametri"
    ''' <summary>
    ''' Codifica i poligoni selezionati in base agli intervalli per copertura e diametri dati
    ''' </summary>
    ''' <param name="CoverRange">un campo testuale nel formato minValue TO maxValue oppure null</param>
    ''' <param name="DiameterRange">un campo testuale nel formato minValue TO maxValue oppure null</param>
    ''' <returns>esito</returns>
    ''' <remarks>Se coverRange o diameterRange sono nothing, non valorizza il rispettivo attributo</remarks>
    Public Function CodeSelPolsByTemplate(ByVal CurrentClass As String, ByVal ModifyObject As String, _
        ByVal FlagCodeVELMELIN3 As Boolean, ByVal FlagCodeIntoSHP As Boolean, _
        Optional ByVal CoverRange As String = Nothing, Optional ByVal DiameterRange As String = Nothing) As Boolean

        Dim PercClsPolRef, DiamClsPolRef As String
        Dim CurrAttr As String
        Dim CoverRecordFound, DiamRecordFound As Boolean
        PercClsPolRef = String.Empty
        DiamClsPolRef = String.Empty
        CodeSelPolsByTemplate = False
        ' Only Nothing skips an attribute. An empty string counts as a range and would be written
        ' as an empty value.
        If (CoverRange Is Nothing And DiameterRange Is Nothing) Then Exit Function
        'Cattura un poligono di riferimento per determinare la 
        'Selezione Attiva
        GeoVIS.Servizio.FeaturesHandledToSelected(GeoVIS.DichiarazioniGeoVIS.FeatureTypeToSel.Polygons)
        ' The reply string is converted implicitly to Long, so a non-numeric reply throws instead
        ' of giving 0.
        Dim NumSelected As Long = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & GeoVIS.Theme.CurTheme & "| POLYGON")

        If NumSelected > 0 Then
            If FlagCodeIntoSHP Then
                'aggiungi eventuali campi del TAG sullo SHP CLASSI
                PercClsPolRef = GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetPerc(LCCSsettings.LCCSsettingType.IsLcamCollection)
                DiamClsPolRef = GeoVIS.DichiarazioniGeoVIS.Pro.VELMELIN.GetDiam(LCCSsettings.LCCSsettingType.IsLcamCollection)
                Dim ThemeFields As String() = Split( _
                    MainForm.ShArcMF.TNLrequest("THEME_ATTRIBUTE_NAMES |" & GeoVIS.Theme.CurTheme & "| POLYGON"), ",")

                For Each CurrAttr In ThemeFields
                    ' Field names are compared without case, so "PERC" matches "perc".
                    If LCase(CurrAttr) = LCase(PercClsPolRef) Then
                        CoverRecordFound = True
                    End If
                    If LCase(CurrAttr) = LCase(DiamClsPolRef) Then
                        DiamRecordFound = True
                    End If
                Next
                'se il campo di percentuale di copertura non esiste, lo aggiunge
                If CoverRange IsNot Nothing And Not CoverRecordFound Then
                    ' A field is added only when its range was given, so a call with only a
                    ' diameter range never creates the cover field.
                    MainForm.ShArcMF.TNLexecute("ADDITEM |" & GeoVIS.Theme.CurTheme & _
                "| POLYGON " & PercClsPolRef & " C 255 0")
                End If
                'se il campo del diametro non esiste, lo aggiunge
                If DiameterRange IsNot Nothing And Not DiamRecordFound Then
                    MainForm.ShArcMF.TNLexecute("ADDITEM |" & GeoVIS.Theme.CurTheme & _
                "| POLYGON " & DiamClsPolRef & " C 100 0")
                End If

                If CoverRange IsNot Nothing Then
                    ' The range goes in verbatim between pipes, for example "10 TO 40", without
                    ' FormatTnlString.
                    MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & GeoVIS.Theme.CurTheme & _
                    "| POLYGON " & PercClsPolRef & " |" & CoverRange & "| ONLYSELECTED")
                End If

                If DiameterRange IsNot Nothing Then
                    MainForm.ShArcMF.TNLexecute("THEME_ATTRIBSET |" & GeoVIS.Theme.CurTheme & _
                        "| POLYGON " & DiamClsPolRef & " |" & DiameterRange & "| ONLYSELECTED")
                End If


                CodeSelPolsByTemplate = True
            End If
            ' FlagCodeVELMELIN3 alone makes the result True even though nothing is written. With both
            ' flags False, a non-empty selection still returns False.
            If FlagCodeVELMELIN3 Then
                CodeSelPolsByTemplate = True
            End If

        Else
            'se non ci sono poligoni selezionati
            MsgBox(My.Resources.InfoNoSelectedFeatures)
        End If
        Return CodeSelPolsByTemplate
    End Function
#End Region

#End Region

End Module
End Namespace
