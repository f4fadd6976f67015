' Routes MadCat menu command strings to the mapping engine, covering rasters, the main, samples
' and extra polygon layers, reference layers, saved selections (.roi) and feature-ID lists (.cur).
' Most work goes through MainForm.ShArcMF. TNLexecute sends text commands and TNLrequest reads
' values back. DoCommandID opens engine tools and dialogs. Image-processing cases share one order:
' set parameters, open the dialog, clear the parameters, read IMAGEPROCESSING_DIALOG_RESULT, then
' keep or delete the target theme and refresh the views. State shared with other modules lives in
' Settings: layer names, GeneralThemes, ROIcurrent, CURcurrent and CURlist. Option Compare Text
' makes every string comparison here case-insensitive, including the Select Case on Cmd.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports QUARELIO

Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.Theme
Imports BralaRo.GeoVIS.Servizio
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS.Settings
Imports BralaRo.VELMELIN.General
Imports BralaRo.VELMELIN.SHOmanagement

Partial Module MainInterface

#Region "MadCat interface scripts"

    ''' <summary>
    ''' Runs one command and returns text. The result is "True" for every listed command, including
    ''' those that were cancelled, refused or did nothing. Only an unknown command returns "False".
    ''' The result therefore says whether the command was recognised, not whether it succeeded.
    ''' </summary>
    Public Function ExecuteFunction_MadCat(ByVal Cmd As String) As String

        ' The variable i is reused as a theme counter, a view index (0 to 3) and a loop counter.
        ' The variable j only numbers duplicate RDE theme names.
        Dim i As Long, j As Long
        Dim sNomeTheme As String = String.Empty
        Dim sCodiceTheme As String = String.Empty
        Dim sDataReference As String = String.Empty
        ' Taken once on entry, so every elapsed-time message below also counts the time the user
        ' spent in dialogs.
        Dim dTempoTrascorso As Date = Now()
        ' The String is assigned a Boolean, so it holds the text "False" or "True". That text is
        ' what the function returns.
        Dim sReturn As String = False

        Dim sNome As String, sResult As String
        Dim sIn() As String

        ' Used by the .cur and .roi backup cases: iIntHeight holds the total polygon count and
        ' iIntWidth holds the selected count.
        Dim iIntWidth As Long, iIntHeight As Long
        ' Holds the RGB combination text of a view in the combine-view cases, nothing else.
        Dim strStampaPdf As String
        Dim sLayer As String, sShapefile As String
        ' Writers for the .cur file and for the "nfo" file beside a .roi. Each is closed right
        ' after its lines are written.
        Dim swCurArea As StreamWriter, swCurAreaInfo As StreamWriter
        Dim sCommand As String
        ' True only when the segmentation or classification case created its output theme itself.
        ' That decides whether the theme is deleted on cancel.
        Dim bReProject As Boolean

        ' Because of Option Compare Text, "mcmlload" and "MCMLload" select the same case.
        Select Case Cmd
            Case "MADCATrasterManager"
                ' Modal; the dialog result is ignored and the function returns "True".
                madRasterManager.ShowDialog(MainForm)

            Case "MADCATloadRaster"
                ' Creates the raster theme through ThemeNewRaster. No result is checked.
                ThemeNewRaster()
                sReturn = True

            ' Only one RDE connection is allowed. When CountThemes already reports a theme of that
            ' kind, the user is told and nothing is created.
            Case "MADCATloadRDE"

                ' controlla se è già presente uno strumento della categoria
                If Settings.GeneralThemes.CountThemes(False, False, True, False) > 0 Then
                    MsgBox(My.Resources.Resources.ErrorRaDExAlreadyConnected)
                    sReturn = True
                    ' The same early-exit pattern recurs throughout: set the function result to
                    ' sReturn (here "True") and leave, skipping the refresh steps after the
                    ' Select.
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' Both names are cleared so the later ShortName lookup starts from an empty code.
                sNomeTheme = String.Empty
                sCodiceTheme = String.Empty

                ' The connect dialog runs first; RADEX_ISCONNECTED then reports whether the user
                ' actually connected, and nothing else happens if not.
                MainForm.ShArcMF.TNLexecute("RADEX_DIALOG_CONNECT")
                If CBool(MainForm.ShArcMF.TNLrequest("RADEX_ISCONNECTED")) = True Then
                    ' The placeholder name is numbered from the current count. With 2 counted
                    ' themes, i is 3 and the name is "#RASTER#3"; Trim removes the leading space
                    ' that Str puts before positive numbers.
                    i = Settings.GeneralThemes.CountThemes(False, True, True, False) + 1

                    sNomeTheme = "#RASTER#" & Trim(Str(i))

                    ' Redraw stays off while the theme is created, renamed and made visible. It is
                    ' switched back on before the zoom further down in this branch.
                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                    ' An empty ExtraLayer theme is made first so that the RDE theme dialog has a
                    ' target to bind to.
                    ThemeNew(sNomeTheme, False, ThemeType.ExtraLayer, 9999, False)
                    MainForm.ShArcMF.TNLexecute("RADEX_DIALOG_THEME")
                    ' Returns a pipe-separated string whose last field is used below as the raster
                    ' path; it is also logged through HistoryMemo.
                    sResult = MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND")
                    HistoryMemo("Loaded RDE " & sResult)
                    ' A non-empty answer gives the theme name proposed for the bound RDE layer; an
                    ' empty one means the binding did not happen.
                    sNome = MainForm.ShArcMF.TNLrequest("THEME_RADEX_THEME " & sNomeTheme)

                    ' If either answer is empty, the placeholder theme is deleted instead of being
                    ' renamed.
                    If Not sResult = "" And Not sNome = "" Then

                        ' Drops one trailing "|" so that the last field is not empty.
                        If sResult.Substring(sResult.Length - 1, 1) = "|" Then
                            sResult = sResult.Substring(0, sResult.Length - 1)
                        End If
                        ' InStrRev gives the 1-based position of the last "|", which as a 0-based
                        ' start skips the pipe. For "a|b|c:\x.tif", the position is 4 and
                        ' Substring(4, 8) yields "c:\x.tif". With no pipe, InStrRev is 0 and the
                        ' whole string is kept.
                        sResult = sResult.Substring(InStrRev(sResult, "|") + 0, sResult.Length - InStrRev(sResult, "|"))

                        ' The proposed name is kept if it is free. Otherwise the file name without
                        ' extension gets a growing suffix until it is unused: for "c:\x.tif", that
                        ' gives "x_1", then "x_2".
                        j = 0
                        While Settings.GeneralThemes.ListThemes.ContainsKey(sNome)
                            j = j + 1
                            sNome = System.IO.Path.GetFileNameWithoutExtension(sResult) & "_" & CStr(j)
                        End While

                        ' rinomina nel nome univoco
                        ThemeRename(sNomeTheme, sNome)
                        ' The extracted last field becomes the theme's Path, so the path recorded
                        ' for this theme comes from the connect command and not from the dialog's
                        ' theme name.
                        Settings.GeneralThemes.Item(sNome).Path = sResult
                        ' sCodiceTheme is always empty at this point, so the lookup always runs.
                        ' It first tries with True and falls back to False. The first five
                        ' characters of the theme name are taken, or the whole name when shorter.
                        If sCodiceTheme = String.Empty Then sCodiceTheme = GetRasterShortName(sResult, IO.Path.GetFileName(sNome).Substring(0, Math.Min(5, IO.Path.GetFileName(sNome).Length)), True)
                        If sCodiceTheme = String.Empty Then
                            sCodiceTheme = GetRasterShortName(sResult, IO.Path.GetFileName(sNome).Substring(0, Math.Min(5, IO.Path.GetFileName(sNome).Length)), False)
                        End If
                        ' Stores whichever code the two lookups produced, possibly an empty
                        ' string.
                        Settings.GeneralThemes.Item(sNome).ShortName = sCodiceTheme
                        ' The date reference is looked up from the file-name part of the final
                        ' theme name, with False as the second argument.
                        If sDataReference = String.Empty Then sDataReference = GetRasterDataReference(IO.Path.GetFileName(sNome), False)
                        Settings.GeneralThemes.Item(sNome).DateReference = sDataReference
                    Else
                        ' Removes the ExtraLayer placeholder so that a failed binding leaves no
                        ' empty theme behind.
                        ThemeDelete(sNomeTheme)
                    End If

                    ' blocca i raster
                    SetActiveTheme(ThemeActivationType.ByCombo)

                    ' The new raster is shown in the active view with other rasters hidden, as
                    ' RasterHideOther indicates.
                    ComponentSetVisibility(ActiveViewIndex(), sNomeTheme, VisibilityCompTypeSet.RasterHideOther, True)

                    ' Walks all four viewers. The active one uses ComponentSetVisibility. In the
                    ' others, the raster is shown only when it is the sole raster theme, so that
                    ' an existing raster there is not covered.
                    For i = 0 To 3
                        If i = ActiveViewIndex() Then
                            ComponentSetVisibility(i, sNome, VisibilityCompTypeSet.RasterHideOther, True)
                        Else
                            ' When more than one raster theme is counted, this raster is hidden in
                            ' the inactive viewers.
                            If Settings.GeneralThemes.CountThemes(False, True, True, False) > 1 Then
                                MainForm.ShArcMultiViewerMain(i)(sNome).InternalObjects.RasterVisible = False
                            Else
                                MainForm.ShArcMultiViewerMain(i)(sNome).InternalObjects.RasterVisible = True
                            End If
                        End If
                    Next
                    ' Redraw is switched back on before ZOOM_THEME so that the zoom and the
                    ' explicit redraw are actually painted.
                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                    MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & sNome & "|")
                    MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")
                    MainForm.ShArcMultiViewerMain.Refresh()

                End If

            ' Any view name or view number opens the RGB-combination dialog of one viewer.
            Case "RTLScombineViewSINGLE", "RTLScombineViewLEFT", "RTLScombineViewRIGHT", "RTLScombineViewUPPER", "RTLScombineViewLOWER", "RTLScombineView0", "RTLScombineView1", "RTLScombineView2", "RTLScombineView3"

                ' Map of commands to viewer index: SINGLE, LEFT, UPPER and 0 give 0; RIGHT and 1
                ' give 1; LOWER and 2 give 2; 3 gives 3.
                If Cmd = "RTLScombineViewSINGLE" Or Cmd = "RTLScombineViewLEFT" Or Cmd = "RTLScombineViewUPPER" Or Cmd = "RTLScombineView0" Then
                    i = 0
                ElseIf Cmd = "RTLScombineViewRIGHT" Or Cmd = "RTLScombineView1" Then
                    i = 1
                ElseIf Cmd = "RTLScombineViewLOWER" Or Cmd = "RTLScombineView2" Then
                    i = 2
                ElseIf Cmd = "RTLScombineView3" Then
                    i = 3
                End If

                ' memorizza la combinazione e la riapplica in caso di cancellazione dell'utente
                strStampaPdf = GetRGBcombination(i)

                ' The engine dialog edits the combination in place; the text taken before it is
                ' the only way to tell whether anything changed.
                MainForm.ShArcMultiViewerMain(i).ImageCombineRgbThemesParamsShowDialog()

                ' A changed combination string means the user applied a new one, so that viewer
                ' switches to showing the RGB combination. An unchanged string, as after cancel,
                ' leaves visibility alone.
                If Not strStampaPdf = GetRGBcombination(i) Then
                    ComponentSetVisibility(i, "", VisibilityCompTypeSet.RGBcombination, True)
                End If

                ' The themes manager is rebuilt only while it is open, since it lists per-view
                ' visibility.
                If MadThemesManager.Visible Then
                    MadThemesManager.ResetInterfaccia(ActiveViewIndex(), True)
                End If

                MainForm.ShArcMultiViewerMain.Refresh()

            Case "RTLSstretchRaster"

                ' Stretching is refused while the active view shows an RGB combination, because an
                ' empty string from GetRGBcombination means no combination is active.
                If Not GetRGBcombination(ActiveViewIndex()) = "" Then
                    MsgBox(My.Resources.Resources.ErrorNotWithRGBcombination)
                    Exit Select
                End If
                ' A visible raster in the active view is also required; both checks leave with
                ' "True" through Exit Select.
                If Not ActiveVisibleRasterTheme(ActiveViewIndex()) Then
                    MsgBox(My.Resources.Resources.ErrorNoRasterVisible)
                    Exit Select
                End If

                ' The STRETCHING_MEDIANA parameter is set before DoCommandID so that the stretch
                ' tool starts with it.
                MainForm.ShArcMF.TNLexecute("STRETCHING_MEDIANA 1")
                MainForm.ShArcMF.DoCommandID(CMD_RASTERSTRETCH)  ' STRETCHING_MEDIANA "|" 1 0 1 1
                ' Theme activation is returned to the combo-driven mode after the engine tool has
                ' run.
                SetActiveTheme(ThemeActivationType.ByCombo)

            Case "RTLSfilterRaster"

                If Not GetRGBcombination(ActiveViewIndex()) = "" Then
                    MsgBox(My.Resources.Resources.ErrorNotWithRGBcombination)
                    Exit Select
                End If
                If Not ActiveVisibleRasterTheme(ActiveViewIndex()) Then
                    MsgBox(My.Resources.Resources.ErrorNoRasterVisible)
                    Exit Select
                End If

                ' The filter setup receives the current theme by name; the same two guards as for
                ' stretching apply first.
                MainForm.ShArcMF.TNLexecute("IMAGE_FILTER_SETUP |" & Theme.CurTheme & "|") ' 31060 IMAGE_FILTER_SETUP "|" 1 (esegue_trasformazione)
                SetActiveTheme(ThemeActivationType.ByCombo)

            Case "RTLSrasterCapture"  ' GENERATORE DI FIRME

                ' A new SamplesLayer theme receives the captured raster; an empty name means it
                ' was not created and nothing runs.
                sNomeTheme = Theme.ThemeNew("", True, ThemeType.SamplesLayer, 9999, False)
                If sNomeTheme = "" Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' The target is passed as a parameter, the tool runs, and the same command without
                ' argument clears the parameter again.
                MainForm.ShArcMF.TNLexecute("RASTER_CAPTURE_RASTER |" & sNomeTheme & "|")
                MainForm.ShArcMF.DoCommandID(CMD_RASTER_CAPTURE)
                MainForm.ShArcMF.TNLexecute("RASTER_CAPTURE_RASTER")

                ' A dialog result of 1 means the user confirmed. The new theme is then shown alone
                ' in the active view; otherwise it is deleted so that no empty theme remains.
                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT RasterArithmetic")) = 1 Then
                    ComponentSetVisibility(ActiveViewIndex(), sNomeTheme, VisibilityCompTypeSet.RasterHideOther, True)
                    If MadThemesManager.Visible Then
                        MadThemesManager.ResetInterfaccia(ActiveViewIndex(), False)
                    End If
                Else
                    ' Removes the unused capture target.
                    ThemeDelete(sNomeTheme)
                End If

                ' ripristina il raster come era prima della capture da galleria
                SetActiveTheme(ThemeActivationType.ByCombo)

                MainForm.SharcMultiViewerMain.Refresh()

            Case "RTLSrasterCalculate"  ' CALCOLATRICE RASTER

                ' Same create, run and keep-or-delete pattern as the capture, with the
                ' raster-arithmetic tool.
                sNomeTheme = Theme.ThemeNew("", True, ThemeType.SamplesLayer, 9999, False)
                If sNomeTheme = "" Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                MainForm.ShArcMF.TNLexecute("RASTERS_ARITHMETIC_RASTER |" & sNomeTheme & "|")
                MainForm.ShArcMF.DoCommandID(CMD_RASTERS_ARITHMETIC)
                MainForm.ShArcMF.TNLexecute("RASTERS_ARITHMETIC_RASTER")

                ' On confirm, the result raster is shown alone, converted with CMD_RASTER8TO24 and
                ' auto-stretched by theme name.
                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT RasterArithmetic")) = 1 Then
                    ComponentSetVisibility(ActiveViewIndex(), sNomeTheme, VisibilityCompTypeSet.RasterHideOther, True)
                    ' The conversion runs before THEME_RASTER_AUTOSTRETCH, in that order, on the
                    ' new theme.
                    MainForm.ShArcMF.DoCommandID(CMD_RASTER8TO24)      ' THEME_RASTER_AUTOSTRETCH
                    MainForm.ShArcMF.TNLexecute("THEME_RASTER_AUTOSTRETCH |" & sNomeTheme & "|")
                Else
                    ThemeDelete(sNomeTheme)
                End If

                SetActiveTheme(ThemeActivationType.ByCombo)
                MainForm.SharcMultiViewerMain.Refresh()

            Case "RTLSpolygonAverage"

                ' Activation is synced first so that the combo text read next names the active
                ' theme.
                SetActiveTheme(ThemeActivationType.ByCombo)
                sCodiceTheme = MainForm.comboThemes.Text
                'LAYER/OBJECTS CONTROL

                If Theme.ThemeNumPolygons(ThemeType.Other, sCodiceTheme) < 1 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                'IMAGE CHOICE
                Dim strRasterComb As String, strAttribute As String

                ' The command stops only when the band dialog is not OK and its Tag is blank. A
                ' non-OK result with a Tag still set proceeds with that Tag.
                If genSelectRasterBand.ShowDialog(MainForm) <> Windows.Forms.DialogResult.OK AndAlso Trim(CStr(genSelectRasterBand.Tag)) = "" Then
                    sReturn = True
                    genSelectRasterBand.Close()
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                Else
                    ' Builds "<band> |<theme>| ". For Tag "1 2 3" and theme "Main", that is "1 2 3
                    ' |Main| ", and the attribute name is appended after it.
                    strRasterComb = genSelectRasterBand.Tag & " |" & MainForm.comboThemes.Text & "| "
                    genSelectRasterBand.Close()
                End If

                'ATTRIBUTES
                strAttribute = SetAttribute(FeatureType.Polygons, MainForm.comboThemes.Text)
                ' An empty attribute name from SetAttribute means the choice was cancelled.
                If strAttribute = "" Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' FUNZIONE RASTER_AVERAGE_TO_POLYGON_ATTRIBUTE

                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Theme.CurTheme & "| POLYGON")
                ' The selection of the current theme is cleared before the averages are written
                ' into the chosen attribute, and the polygon table is then opened to show them.
                MainForm.ShArcMF.TNLexecute("RASTER_AVERAGE_TO_POLYGON_ATTRIBUTE " & strRasterComb & strAttribute)
                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE)

            Case "RTLSclip"

                If Not GetRGBcombination(ActiveViewIndex()) = "" Then
                    MsgBox(My.Resources.Resources.ErrorNotWithRGBcombination)
                    Exit Select
                End If
                If Not ActiveVisibleRasterTheme(ActiveViewIndex()) Then
                    MsgBox(My.Resources.Resources.ErrorNoRasterVisible)
                    Exit Select
                End If
                ' A non-empty THEME_RADEX_THEME answer, the same test MADCATloadRDE uses, marks
                ' the current theme as bound to the RDE connection. Clipping is only offered on
                ' rasters that are not bound.
                If CStr(MainForm.ShArcMF.TNLrequest("THEME_RADEX_THEME |" & Theme.CurTheme & "|")) <> "" Then
                    MsgBox(My.Resources.Resources.ErrorOnlyOnTrueRaster, MsgBoxStyle.Information)
                    Exit Select
                End If

                MainForm.ShArcMF.DoCommandID(CMD_RASTERCLIPRECT)  ' RASTER_CLIP

            Case "MCMLload" ' CARICA IL POLY ISTITUZIONALE

                ' Loads a polygon shapefile into the main layer through the shared
                ' OpenFileDialog1.
                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.shp"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    ' The chosen folder is remembered under Interface/LastOpenedFolder, as in
                    ' every open and save case here.
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    ' The file is checked again after the dialog; a missing file reports the path
                    ' and stops.
                    If Not File.Exists(MainForm.OpenFileDialog1.FileName) Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If

                    ' When the main layer already has polygons, Yes adds the file to them, No
                    ' replaces them with the file, and Cancel stops.
                    If Theme.ThemeNumPolygons(ThemeType.MainLayer) > 0 Then
                        Select Case MsgBox(My.Resources.Resources.InfoAddToExistingPolyons, MsgBoxStyle.YesNoCancel)
                            Case MsgBoxResult.Yes
                                ' Yes path: the file is loaded into a temporary theme, all its
                                ' polygons are copied, and they are pasted into the main layer.
                                MainForm.ShArcMF.TNLexecute("THEME_NEW TempCopyUnder")
                                MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE TempCopyUnder")
                                MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE TempCopyUnder |" & MainForm.OpenFileDialog1.FileName & "| POLYGON NODELETE")
                                HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerMain & ")")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL TempCopyUnder POLYGON")
                                MainForm.ShArcMF.TNLexecute("CLIPBOARD_COPY POLYGON")
                                MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerMain & "|")
                                ' POLYUNDER is passed to the paste; the temporary theme is deleted
                                ' right after, so only the pasted copies remain.
                                MainForm.ShArcMF.TNLexecute("CLIPBOARD_PASTE POLYGON POLYUNDER")
                                MainForm.ShArcMF.TNLexecute("THEME_DELETE TempCopyUnder")

                            Case MsgBoxResult.No
                                ' No path: the main layer is reloaded from the file, and a sibling
                                ' .att file, when present, supplies the attributes. "c:\d\a.shp"
                                ' looks for "c:\d\a.att".
                                MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & MainForm.OpenFileDialog1.FileName & "| POLYGON")
                                If File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att")) Then
                                    MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerMain & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                                End If
                                ' Only the replace paths record the file as the layer's Path; the
                                ' add path leaves the previous Path in place.
                                Settings.GeneralThemes.Item(Settings.LayerMain).Path = MainForm.OpenFileDialog1.FileName
                                HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerMain & ")")

                            Case MsgBoxResult.Cancel
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function

                        End Select
                    Else

                        ' An empty main layer is loaded exactly as in the replace path, without
                        ' asking.
                        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & MainForm.OpenFileDialog1.FileName & "| POLYGON")
                        If File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att")) Then
                            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerMain & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                        End If
                        Settings.GeneralThemes.Item(Settings.LayerMain).Path = MainForm.OpenFileDialog1.FileName
                        HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerMain & ")")

                    End If
                    ' After any load, the fill type is refreshed from the layer's legend and the
                    ' view zooms to the layer.
                    LegendSetFillTypeFromLegend(Settings.LayerMain)
                    MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & Settings.LayerMain & "|")
                End If

            Case "MCMLdefineTable" ' MODIFICA DELLA TABELLA

                ' The table and query commands name no theme, so these main-layer entries make the
                ' same calls as their MCSL and MCEL counterparts.
                MainForm.ShArcMF.DoCommandID(CMD_POLYDEFTABLE)

            Case "MCMLshowTable" ' APRI LA TABELLA

                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE)

            Case "MCMLqueryTable" ' INTERROGA TABELLA

                MainForm.ShArcMF.TNLexecute("QUERY_WINDOW POLYGON")

            Case "MCMLeditPOLS" ' EDITA POLIGONI

                ' Editing is started by resetting the action tree to the polygon-drawing mode.
                ActionTreeReset("DrawingByPolygons")


            Case "MCMLaddTrainingArea" ' COPIA POLYGON

                ' With no polygon selected in the current theme, the user confirms copying all of
                ' them; the message shows the total count.
                If Theme.ThemeNumPolygons(ThemeType.Current, , True) < 1 Then
                    If MsgBox(My.Resources.Resources.InfoCopyAllFeatures & ": " & Theme.ThemeNumPolygons(ThemeType.Current, , False), vbOKCancel) = MsgBoxResult.Cancel Then
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If

                ' The current theme name is kept so that it can be reactivated after the paste
                ' into the samples layer.
                sCodiceTheme = Theme.CurTheme
                MainForm.ShArcMF.DoCommandID(CMD_COPY) ' copy selection

                ' The samples layer is activated directly by its resource name so that CMD_PASTE
                ' lands there.
                SetActiveTheme(ThemeActivationType.Direct, My.Resources.Resources.ThemeMadCatSamplesLayer, False, True, False)

                MainForm.ShArcMF.DoCommandID(CMD_PASTE)
                ' The clipboard is emptied after pasting, so the copied polygons are not pasted
                ' again by a later paste.
                MainForm.ShArcMF.TNLexecute("CLIPBOARD_EMPTY")

                SetActiveTheme(ThemeActivationType.Direct, sCodiceTheme)

            Case "MCMLsymbPresets" ' SIMBOLOGIE PREDEFINITE

                ' The preset dialog opens only when the main layer has polygons.
                If Theme.ThemeNumPolygons(ThemeType.MainLayer) > 0 Then
                    genPresetSymbology.ShowDialog(MainForm)
                Else
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

            ' These commands arrive either from the open preset dialog or from the menu. The
            ' preset dialog's visibility decides which.
            Case "MCMLsymbology", "MCMLsymbStrokedDefault", "MCMLsymbFilledUnique", "MCMLsymbFilledRamp", "MCMLsymbVELMELIN"

                ' All of them need at least one polygon in the main layer.
                If Theme.ThemeNumPolygons(ThemeType.MainLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' While the preset dialog is visible, each command applies its own style.
                ' Otherwise every command of this group just opens the polygon symbol editor.
                If genPresetSymbology.Visible = True Then
                    Select Case Cmd
                        Case "MCMLsymbology" ' EDITOR SIMBOLOGIA
                            MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                            ' After the editor, colours are updated through
                            ' SHOupdateColorsAfterAnyChange.
                            SHOupdateColorsAfterAnyChange()

                        Case "MCMLsymbStrokedDefault", "MCMLsymbFilledUnique", "MCMLsymbFilledRamp"
                            ' Applying a non-VELMELIN style unloads the VELMELIN legend, so the user must
                            ' confirm when one is loaded. Cancel leaves everything unchanged.
                            If DichiarazioniGeoVIS.Pro.VELMELIN.IsLoaded Then
                                If MsgBox(My.Resources.Resources.InfoVelmelinFormUnlinked, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                                    sReturn = True
                                    ExecuteFunction_MadCat = sReturn
                                    Exit Function
                                End If
                            End If

                            Select Case Cmd
                                Case "MCMLsymbStrokedDefault" ' SIMBOLOGIA STANDARD
                                    ' The VELMELIN legend is unloaded and its window hidden before
                                    ' the standard legends of the main, samples and extra layers
                                    ' are reloaded.
                                    DichiarazioniGeoVIS.Pro.VELMELIN.LCCSunloadLegend(MainForm.ShArcMF)
                                    velmelinLegend.Visible = False
                                    velmelinLegend.Refresh()
                                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons)
                                    ' The current theme then receives the standard single legend
                                    ' from DefaultMain.sho in the support folder, and its fill
                                    ' type is recorded as ColoredOutline to match the menu check.
                                    LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.StandardSingle, DichiarazioniGeoVIS.Settings.DirSupport + "\DefaultMain.sho")
                                    DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.ColoredOutline
                                    ToolMenuCheck("MCMLcoloredOutline", True)

                                Case "MCMLsymbFilledUnique" ' SIMBOLOGIA PIENA UNICA
                                    ' The attribute is chosen before anything is unloaded, so
                                    ' cancelling here leaves the VELMELIN legend in place.
                                    sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)
                                    If sCodiceTheme = "" Then
                                        AudioUtilities.Beep()
                                        sReturn = True
                                        ExecuteFunction_MadCat = sReturn
                                        Exit Function
                                    End If

                                    DichiarazioniGeoVIS.Pro.VELMELIN.LCCSunloadLegend(MainForm.ShArcMF)
                                    velmelinLegend.Visible = False
                                    velmelinLegend.Refresh()

                                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons)
                                    ' A base legend from DefaultBase.sho is loaded first, and
                                    ' THEME_RANDOMCOLOR_LEGEND then builds a random-colour legend
                                    ' on the chosen attribute.
                                    LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport + "\DefaultBase.sho")

                                    MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Theme.CurTheme & "| POLYGON " & sCodiceTheme & " 9999 1 1 0 0 0 255 255 255")

                                    ' The legend is loaded again without a file after the engine
                                    ' has built it, and the fill type is set to FillTranspOutline
                                    ' to match the menu check.
                                    LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)
                                    DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FillTranspOutline
                                    ToolMenuCheck("MCMLfillTraspNormOutline", True) ' imposta la ui

                                Case "MCMLsymbFilledRamp" ' SIMBOLOGIA PIENA RAMPA

                                    sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)
                                    If sCodiceTheme = "" Then
                                        AudioUtilities.Beep()
                                        sReturn = True
                                        ExecuteFunction_MadCat = sReturn
                                        Exit Function
                                    End If

                                    DichiarazioniGeoVIS.Pro.VELMELIN.LCCSunloadLegend(MainForm.ShArcMF)
                                    velmelinLegend.Visible = False
                                    velmelinLegend.Refresh()

                                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons)
                                    LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons)

                                    ' The ramp dialog is preset to light green and red, 5 classes
                                    ' and border width 1 before it opens.
                                    genCreateRampLegend.lblColorFrom.BackColor = Color.LightGreen
                                    genCreateRampLegend.lblColorTo.BackColor = Color.Red
                                    genCreateRampLegend.txtNumberClasses.Text = "5"
                                    genCreateRampLegend.txtBorderWidth.Text = "1"
                                    genCreateRampLegend.ShowDialog(MainForm)

                                    ' Only a Tag of "UPDATE" confirms the ramp. By this point the
                                    ' VELMELIN legend has already been unloaded and the three
                                    ' layer legends reloaded.
                                    If Not genCreateRampLegend.Tag = "UPDATE" Then
                                        AudioUtilities.Beep()
                                        sReturn = True
                                        ExecuteFunction_MadCat = sReturn
                                        Exit Function
                                    End If

                                    LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport + "\DefaultBase.sho")
                                    ' The ramp command takes the class count, the border width, a
                                    ' 0 and the two colours read from the labels' Tag values, not
                                    ' from their BackColor.
                                    MainForm.ShArcMF.TNLexecute("THEME_RAMPCOLOR_LEGEND |" & Theme.CurTheme & "| POLYGON " & sCodiceTheme & " " & genCreateRampLegend.txtNumberClasses.Text & " " & genCreateRampLegend.txtBorderWidth.Text & " 0 " & genCreateRampLegend.lblColorFrom.Tag & " " & genCreateRampLegend.lblColorTo.Tag)
                                    LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)
                                    DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FillTranspOutline
                                    ToolMenuCheck("MCMLfillTraspNormOutline", True) ' imposta la ui

                            End Select

                        Case "MCMLsymbVELMELIN" ' SIMBOLOGIA VELMELIN

                            ' IsLoaded is compared with zero here and used as a Boolean elsewhere.
                            ' Without a loaded VELMELIN legend there is nothing to apply.
                            If DichiarazioniGeoVIS.Pro.VELMELIN.IsLoaded = 0 Then
                                AudioUtilities.Beep()
                                MsgBox(My.Resources.Resources.ErrorVelmelinNotNoLegendDefined)
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If

                            ' The last VELMELIN legend type is loaded from SHOdefaultPath(True),
                            ' and the VELMELIN settings are applied to the current theme.
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLastLegendType, SHOdefaultPath(True))
                            DichiarazioniGeoVIS.Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, Theme.CurTheme)
                            ' The fill type is taken from the value that
                            ' LegendSetFillTypeFromLegend returns for the current theme.
                            DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)

                    End Select
                Else
                    ' The flag is cleared before the editor, so the check after it only sees a
                    ' change made in this editor session.
                    FlagSymbologyEdited = False
                    MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                    If FlagSymbologyEdited = True Then
                        ' An VELMELIN legend in use is closed first, and the reload keeps the VELMELIN or
                        ' standard legend kind currently active.
                        If DichiarazioniGeoVIS.Pro.VELMELIN.IsLoaded Then ExecuteFunction_Base("LCCSstyleCLOSE")
                        ' Both VELMELIN kinds reload VELMELIN.sho from the project folder as
                        ' VelmelinSingle; any other kind reloads as StandardSingle without a file.
                        If VELMELINCurLegendType = VELMELINLegendType.VelmelinSingle OrElse VELMELINCurLegendType = VELMELINLegendType.VelmelinMultiple Then
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.VelmelinSingle, DichiarazioniGeoVIS.Settings.ProjectFolder & "\VELMELIN.sho")
                        Else
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.StandardSingle)
                        End If
                        LegendSetFillTypeFromLegend(Theme.CurTheme)
                    End If
                End If

                MainForm.SharcMultiViewerMain.Refresh()


            Case "MCMLsymbAdditional" ' EDITOR SIMBOLOGIA

                ' The flag is cleared, then the overlay symbol editor runs; no legend is reloaded
                ' afterwards.
                FlagSymbologyEdited = False
                MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOLOVER)


            Case "MCMLfillSolidNormOutline"

                ' With no theme counted at all, there is nothing to restyle.
                If Settings.GeneralThemes.CountThemes(True, True, True, True) = 0 Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' The switch starts from the fill type recorded for the current theme. Solid fill
                ' differs from the transparent variant only in the LEGEND_CHANGE_TYPE_ALL value, 0
                ' here against 7 there.
                Select Case DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType

                    ' Already solid: nothing to do.
                    Case BralaRo.GeoVISpro.FillType.FilledNoOutline
                        Exit Select

                    Case BralaRo.GeoVISpro.FillType.FillTranspOutline
                        ' From transparent fill, only the fill type changes; the two
                        ' LEGEND_CHANGE_COLOR_VALUE lines are reapplied after every fill change in
                        ' this file.
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_TYPE_ALL |" & Theme.CurTheme & "| POLYGON 0")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGON ||| 10 10 10 5 8")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGONBORDER ||| 0 0 0 5 8")
                        ' The legend is reloaded with the current VELMELIN legend kind, so the
                        ' kind does not change when the fill does.
                        LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINCurLegendType)
                        DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FilledNoOutline
                        MainForm.SharcMultiViewerMain.Refresh()

                    Case BralaRo.GeoVISpro.FillType.ColoredOutline

                        ' From an outline style, the outline is first turned into a fill, then
                        ' outline colour, width 1 and clipping off are set.
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_OUTLINE2FILL |" & Theme.CurTheme & "| POLYGON")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_TYPE_ALL |" & Theme.CurTheme & "| POLYGON 0")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_OUTLINECOLOR_ALL |" & Theme.CurTheme & "| POLYGON 0 0 0")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_WIDTH_ALL |" & Theme.CurTheme & "| POLYGON 1")
                        MainForm.ShArcMF.TNLexecute("LEGEND_SET_CLIPPED |" & Theme.CurTheme & "| POLYGON OFF")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGON ||| 10 10 10 5 8")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGONBORDER ||| 0 0 0 5 8")
                        LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINCurLegendType)
                        DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FilledNoOutline
                        MainForm.SharcMultiViewerMain.Refresh()

                End Select

            Case "MCMLfillTraspNormOutline" ' imposta solo se viene cliccato quello gia pressato vedi ui

                ' Same transitions towards the transparent fill, with type 7.
                Select Case DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType

                    Case BralaRo.GeoVISpro.FillType.FilledNoOutline
                        ' From solid fill, only the type changes, and the two colour values are
                        ' reapplied.
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_TYPE_ALL |" & Theme.CurTheme & "| POLYGON 7")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGON ||| 10 10 10 5 8")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGONBORDER ||| 0 0 0 5 8")
                        LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINCurLegendType)
                        DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FillTranspOutline
                        MainForm.SharcMultiViewerMain.Refresh()

                    ' Already transparent: nothing to do.
                    Case BralaRo.GeoVISpro.FillType.FillTranspOutline

                    Case BralaRo.GeoVISpro.FillType.ColoredOutline
                        ' From an outline style, the same steps as for the solid fill are used,
                        ' but with type 7.
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_OUTLINE2FILL |" & Theme.CurTheme & "| POLYGON")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_TYPE_ALL |" & Theme.CurTheme & "| POLYGON 7")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_OUTLINECOLOR_ALL |" & Theme.CurTheme & "| POLYGON 0 0 0")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_WIDTH_ALL  |" & Theme.CurTheme & "| POLYGON 1")
                        MainForm.ShArcMF.TNLexecute("LEGEND_SET_CLIPPED |" & Theme.CurTheme & "| POLYGON OFF")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGON ||| 10 10 10 5 8")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGONBORDER ||| 0 0 0 5 8")
                        LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINCurLegendType)
                        DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.FillTranspOutline
                        MainForm.SharcMultiViewerMain.Refresh()
                End Select

            Case "MCMLcoloredOutline"
                ' Both fill styles go back to the outline style; a theme already in ColoredOutline
                ' is left untouched.
                Select Case DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType
                    Case BralaRo.GeoVISpro.FillType.FilledNoOutline, BralaRo.GeoVISpro.FillType.FillTranspOutline
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_FILL2OUTLINE |" & Theme.CurTheme & "| POLYGON")
                        ' The fill becomes an outline, all colours are set to one value, and
                        ' clipping is switched on before the two shared colour values are applied.
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_ALL |" & Theme.CurTheme & "| POLYGON 250 250 250 4 9")
                        MainForm.ShArcMF.TNLexecute("LEGEND_SET_CLIPPED |" & Theme.CurTheme & "| POLYGON ON")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGON ||| 10 10 10 5 8")
                        MainForm.ShArcMF.TNLexecute("LEGEND_CHANGE_COLOR_VALUE |" & Theme.CurTheme & "| POLYGONBORDER ||| 0 0 0 5 8")

                        LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINCurLegendType)
                        DichiarazioniGeoVIS.Settings.GeneralThemes.Item(Theme.CurTheme).FillType = BralaRo.GeoVISpro.FillType.ColoredOutline
                        MainForm.SharcMultiViewerMain.Refresh()

                End Select

            Case "MCMLhighlightChanges" ' EVIDENZIA CAMBIAMENTI

                ' Both change-highlight commands are handed to ExecuteFunction_Base.
                ExecuteFunction_Base("GENEhighlightChanges")

            Case "MCMLhideChanges" ' NASCONDI CAMBIAMENTI

                ExecuteFunction_Base("GENEhideChanges")


            Case "RTLSsegmentToRaster" ' SEGMENTAZIONE


                ' Segmentation needs confirmation first; Cancel stops before any theme is created.
                If MsgBox(My.Resources.Resources.MadCatSegmentation, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If


                ' prepara i dati

                sCodiceTheme = Theme.CurTheme
                ' The current theme name is kept in sCodiceTheme, and bReProject starts False.
                bReProject = False

                ' The configured segmented-raster theme is reused when it exists. Otherwise it is
                ' created as a SamplesLayer theme, and bReProject records that it was created
                ' here.
                sLayer = Settings.LayerSegmentatedRaster
                If Not Settings.GeneralThemes.ListThemes.ContainsKey(sLayer) Then
                    sLayer = Theme.ThemeNew(sLayer, False, ThemeType.SamplesLayer, 9999)
                    If sLayer = "" Then
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                    bReProject = True
                End If

                ' sResult will hold the three-letter ROI code and sShapefile a temporary shapefile
                ' path; both stay empty when no ROI is used.
                sResult = String.Empty
                sShapefile = String.Empty

                ' verifica l'opzione tagliati a una roi
                If Not Settings.ROIcurrent = String.Empty Then

                    ' determina il tipo di ROI da considerare (lo memorizza e lo riapplica in caso di uscita dal menu)
                    If madROItype.ShowDialog(MainForm) = Windows.Forms.DialogResult.Yes Then

                        ' legge la ROI e la ritaglia
                        If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) <= 0 Then
                            ' A ROI that cannot be loaded removes the target theme, restores
                            ' activation and refreshes before leaving.
                            MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                            ' rimuove tema dal GeoVIS
                            ThemeDelete(sLayer)
                            sReturn = True
                            ExecuteFunction_MadCat = sReturn
                            SetActiveTheme(ThemeActivationType.ByCombo)
                            MainForm.SharcMultiViewerMain.Refresh()
                            Exit Function
                        End If

                        ' The first letter is "O" when RoiProcess is "Outside"; any other value,
                        ' including the default, gives "I".
                        If LoadSetting("Interface", "RoiProcess", "Inside") = "Outside" Then
                            sResult = "O"
                        Else
                            sResult = "I"
                        End If


                        ' The second letter is "S" when RoiPreserveInside is "Yes", otherwise "N".
                        If LoadSetting("Interface", "RoiPreserveInside", "No") = "Yes" Then
                            sResult = sResult & "S"
                        Else
                            sResult = sResult & "N"
                        End If

                        ' The third letter is "S" when RoiPreserveOutside is "Yes", otherwise "N".
                        ' For example, Outside, Yes and No give "OSN".
                        If LoadSetting("Interface", "RoiPreserveOutside", "No") = "Yes" Then
                            sResult = sResult & "S"
                        Else
                            sResult = sResult & "N"
                        End If

                        Select Case sResult

                            Case "INN"
                                ' "INN": clip to the ROI with no union shape.
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| CLIP")

                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE")


                            Case "INS"
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| CLIP")


                                ' "INS": the polygons outside the loaded ROI selection are saved
                                ' by inverting the selection, saving only the selected polygons,
                                ' and inverting back. That file becomes the union shape.
                                sShapefile = GetTempFileName(".shp")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON ONLYSELECTED")
                                ' The second invert restores the ROI selection on the main layer
                                ' before segmentation runs.
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE |" & sShapefile & "|")

                            Case "ISN"
                                ' "ISN": clip while preserving, with no union shape.
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| CLIPPRESERVE")

                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE")


                            Case "ISS"
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| CLIPPRESERVE")

                                sShapefile = GetTempFileName(".shp")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON ONLYSELECTED")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE |" & sShapefile & "|")

                            Case "ONN"
                                ' "ONN": erase the ROI with no union shape.
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| ERASE")

                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE")


                            Case "ONS"
                                ' "ONS": erase, with the polygons outside the selection as the
                                ' union shape, saved with the same invert trick.
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| ERASE")

                                sShapefile = GetTempFileName(".shp")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON ONLYSELECTED")
                                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_INVERT |" & Settings.LayerMain & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE |" & sShapefile & "|")

                            Case "OSN"
                                ' "OSN": erase, with the selected ROI polygons themselves saved as
                                ' the union shape.
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| ERASE")

                                sShapefile = GetTempFileName(".shp")
                                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON ONLYSELECTED")
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE |" & sShapefile & "|")

                            Case "OSS"
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(Settings.ROIcurrent, "shp") & "| ERASE")

                                sShapefile = GetTempFileName(".shp")
                                ' "OSS": erase, with the whole main layer saved as the union
                                ' shape.
                                MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON")
                                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_UNIONSHAPE |" & sShapefile & "|")

                        End Select
                    End If

                    ' verifica se occorre prima riprogettare il tema dei campioni e verifica se il tema shp deve essere tagliato da una roi
                ElseIf Theme.ThemeNumPolygons(ThemeType.MainLayer) > 0 Then
                    ' Without a ROI but with main-layer polygons, Yes saves the whole layer to a
                    ' temporary shapefile, passes it as a CLIPPRESERVE shape, then selects all
                    ' polygons.
                    If MsgBox(My.Resources.Resources.InfoSegmentationUpdate, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        sShapefile = GetTempFileName(".shp")
                        MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sShapefile & "| POLYGON")
                        MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_ROISHAPE |" & sShapefile & "| CLIPPRESERVE")
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
                    End If
                End If

                ' The target raster theme and the main polygon layer are passed as parameters
                ' before the segmentation tool runs.
                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_RASTER |" & sLayer & "|")
                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_POLIGONI |" & Settings.LayerMain & "|")


                ' avvia dialogo

                MainForm.ShArcMF.DoCommandID(CMD_RASTER_SEGMENTATION)
                ' The parameters are cleared after the tool closes.
                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_RASTER")
                MainForm.ShArcMF.TNLexecute("RASTERS_SEGMENTATION_POLIGONI")

                ' Runs only when a ROI code was built above.
                If sResult <> String.Empty Then
                    MainForm.ShArcMF.TNLrequest("RASTERS_SEGMENTATIOON_ROISHAPE")
                    MainForm.ShArcMF.TNLrequest("RASTERS_SEGMENTATIOON_UNIONSHAPE")
                End If


                ' se viene premuto Ok

                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT RasterSegmentation")) = 1 Then
                    ' On confirm, the target theme is deleted and the main polygons are shown; on
                    ' cancel, it is deleted only if this case created it.
                    ThemeDelete(sLayer)
                    ComponentSetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)
                Else
                    If bReProject Then
                        ThemeDelete(sLayer)
                    End If
                End If

                ' cancella lo shapefile temporaneo, se esiste
                If File.Exists(sShapefile) Then File.Delete(sShapefile)
                ' Cleanup covers the .shp, .shx and .dbf files of the temporary shapefile. With an
                ' empty path, File.Exists is false and ChangeExtension returns it unchanged, so
                ' nothing is touched.
                sShapefile = Path.ChangeExtension(sShapefile, "shx")
                If File.Exists(sShapefile) Then File.Delete(sShapefile)
                sShapefile = Path.ChangeExtension(sShapefile, "dbf")
                If File.Exists(sShapefile) Then File.Delete(sShapefile)

                ' ripridistina il raster
                SetActiveTheme(ThemeActivationType.ByCombo)
                MainForm.SharcMultiViewerMain.Refresh()
                ' The elapsed time runs from entry to this point. An entry at 10:00:00 and a
                ' finish at 10:01:05 report 65 seconds.
                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)

            Case "RTLSrasterClassify" ' CLASSIFICAZIONE RASTER

                If MsgBox(My.Resources.Resources.MadCatClassification, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' prepara i dati

                bReProject = False
                ' Same create-or-reuse handling as segmentation, with the classified-raster theme.
                sLayer = Settings.LayerClassifiedRaster
                If Not Settings.GeneralThemes.ListThemes.ContainsKey(sLayer) Then
                    sLayer = Theme.ThemeNew(sLayer, False, ThemeType.SamplesLayer, 9999)
                    If sLayer = "" Then
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                    bReProject = True
                End If

                ' The samples layer supplies the signatures, the new theme receives the raster,
                ' and the main layer supplies the polygons.
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_FIRME |" & Settings.LayerSamples & "|")
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_RASTER |" & sLayer & "|")
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_POLIGONI |" & Settings.LayerMain & "|")


                ' avvia dialogo

                MainForm.ShArcMF.DoCommandID(CMD_RASTER_CLASSIFY)
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_FIRME")
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_RASTER")
                MainForm.ShArcMF.TNLexecute("RASTERS_CLASSIFY_POLIGONI")

                ' se viene premuto Ok

                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT RasterClassify")) = 1 Then
                    ' On confirm the target theme is deleted and the main polygons are shown; on
                    ' cancel it is deleted only when created here.
                    ThemeDelete(sLayer)
                    ComponentSetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)
                Else
                    If bReProject Then
                        ThemeDelete(sLayer)
                    End If
                End If

                ' ripridistina il raster
                SetActiveTheme(ThemeActivationType.ByCombo)
                MainForm.SharcMultiViewerMain.Refresh()
                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "RTLSrasterToPolygons" ' RASTER TO POLYGON


                If MsgBox(My.Resources.Resources.MadCatRaster2Polygons, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' The extra layer is passed as the polygon target of the raster-to-polygons tool,
                ' then the parameter is cleared.
                MainForm.ShArcMF.TNLexecute("RASTER2POLYGONS_POLIGONI |" & Settings.LayerExtra & "|")
                MainForm.ShArcMF.DoCommandID(CMD_RASTER_TO_POLYGONS)
                MainForm.ShArcMF.TNLexecute("RASTER2POLYGONS_POLIGONI")

                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "MCRLreferenceManager"

                ' Modal reference-layer manager; its Tag is read by the MCRL commands below as the
                ' selected layer name.
                madReferenceManager.ShowDialog(MainForm)

            Case "MCRLaddLayer" ' Carica tema da esterno

                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.shp"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    ' verifica che esista lo shapefile
                    If Not File.Exists(MainForm.OpenFileDialog1.FileName) Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If


                    ' importa il tema shapefile come reference layer
                    sResult = Theme.ThemeNewReferenceFromFile(MainForm.OpenFileDialog1.FileName)

                    ' The new reference theme's name comes from ThemeNewReferenceFromFile, and the
                    ' view zooms to it after activation is synced.
                    SetActiveTheme(ThemeActivationType.ByCombo)
                    MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & sResult & "|")
                End If

            Case "MCRLmoveUp", "MCRLmoveDown"
                ' A layer selected in the reference manager is used directly. Otherwise, when
                ' reference layers exist, genSelectTheme asks for one, and if none exist the
                ' command only beeps.
                If Not Trim(CStr(madReferenceManager.Tag)) = String.Empty Then

                    ' With Option Compare Text, "MCRLMOVEUP" also matches "MCRLmoveUp", so this
                    ' branch moves the layer up; any other command moves it down through the False
                    ' argument.
                    If Cmd = "MCRLMOVEUP" Then
                        ThemeMove(CStr(madReferenceManager.Tag))
                    Else
                        ThemeMove(CStr(madReferenceManager.Tag), False)
                    End If

                    ' The manager's list is reloaded so that it shows the new order.
                    madReferenceManager.LoadRefLayerSelection()

                    MainForm.SharcMultiViewerMain.Refresh()
                    SetActiveTheme(ThemeActivationType.ByCombo)

                ElseIf Settings.GeneralThemes.CountThemes(False, False, False, True) > 0 Then

                    genSelectTheme.LoadRefLayerSelection()
                    If genSelectTheme.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                        If Not genSelectTheme.Tag = String.Empty Then

                            If Cmd = "MCRLMOVEUP" Then
                                ThemeMove(CStr(genSelectTheme.Tag))
                            Else
                                ThemeMove(CStr(genSelectTheme.Tag), False)
                            End If

                            MainForm.SharcMultiViewerMain.Refresh()
                            SetActiveTheme(ThemeActivationType.ByCombo)

                            ' After a change made through genSelectTheme, the themes manager is
                            ' rebuilt for view 0.
                            madThemesManager.ResetInterfaccia(0, False)

                        End If
                    End If
                Else
                    AudioUtilities.Beep()
                End If

            Case "MCRLsymbology" ' SIMBOLOGIA

                If Not Trim(CStr(madReferenceManager.Tag)) = String.Empty Then
                    ' The layer is activated first so that the symbol editor works on it.
                    MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & madReferenceManager.Tag & "|")

                    ' The geometry is tested in the order points, arcs, polygons, and the first
                    ' kind with a count above 0 picks the editor. A layer with both points and
                    ' polygons gets the point editor.
                    If Theme.ThemeNumPoints(ThemeType.ReferenceLayer, CStr(madReferenceManager.Tag)) > 0 Then
                        FlagSymbologyEdited = False
                        MainForm.ShArcMF.DoCommandID(CMD_POINTSYMBOL) ' editor simbologia puntuale
                        LoadLegendSHO(CStr(madReferenceManager.Tag), FeatureType.Points)
                    ElseIf Theme.ThemeNumArcs(ThemeType.ReferenceLayer, CStr(madReferenceManager.Tag)) > 0 Then
                        FlagSymbologyEdited = False
                        MainForm.ShArcMF.DoCommandID(CMD_ARCSYMBOL) ' editor simbologia lineare
                        LoadLegendSHO(CStr(madReferenceManager.Tag), FeatureType.Arcs)
                    ElseIf Theme.ThemeNumPolygons(ThemeType.ReferenceLayer, CStr(madReferenceManager.Tag)) > 0 Then
                        FlagSymbologyEdited = False
                        MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL) ' editor simbologia areale
                        LoadLegendSHO(CStr(madReferenceManager.Tag), FeatureType.Polygons)
                    End If
                    ' Activation is synced back after editing.
                    SetActiveTheme(ThemeActivationType.ByCombo)
                ElseIf Settings.GeneralThemes.CountThemes(False, False, False, True) > 0 Then

                    genSelectTheme.LoadRefLayerSelection()
                    If genSelectTheme.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                        If Not genSelectTheme.Tag = String.Empty Then
                            MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & genSelectTheme.Tag & "|")
                            ' Same order for the layer chosen in genSelectTheme.
                            If Theme.ThemeNumPoints(ThemeType.ReferenceLayer, CStr(genSelectTheme.Tag)) > 0 Then
                                MainForm.ShArcMF.DoCommandID(CMD_POINTSYMBOL)
                                LoadLegendSHO(CStr(genSelectTheme.Tag), FeatureType.Points)
                            ElseIf Theme.ThemeNumArcs(ThemeType.ReferenceLayer, CStr(genSelectTheme.Tag)) > 0 Then
                                MainForm.ShArcMF.DoCommandID(CMD_ARCSYMBOL)
                                LoadLegendSHO(CStr(genSelectTheme.Tag), FeatureType.Arcs)
                            ElseIf Theme.ThemeNumPolygons(ThemeType.ReferenceLayer, CStr(genSelectTheme.Tag)) > 0 Then
                                FlagSymbologyEdited = False
                                MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                                LoadLegendSHO(CStr(genSelectTheme.Tag), FeatureType.Polygons)
                            End If
                            SetActiveTheme(ThemeActivationType.ByCombo)

                        End If
                    End If
                Else
                    ' With no reference layer at all, the user is told, unlike move and delete,
                    ' which only beep.
                    MsgBox(My.Resources.Resources.ToolMadCatReferenceNoLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

            Case "MCRLdelLayer"

                If Not Trim(CStr(madReferenceManager.Tag)) = String.Empty Then

                    ' Deletes the manager's selected layer, then refreshes and syncs activation.
                    ThemeDelete(CStr(madReferenceManager.Tag))

                    MainForm.SharcMultiViewerMain.Refresh()
                    SetActiveTheme(ThemeActivationType.ByCombo)


                ElseIf Settings.GeneralThemes.CountThemes(False, False, False, True) > 0 Then

                    genSelectTheme.LoadRefLayerSelection()
                    If genSelectTheme.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                        If Not genSelectTheme.Tag = String.Empty Then

                            ThemeDelete(CStr(genSelectTheme.Tag))

                            MainForm.SharcMultiViewerMain.Refresh()
                            SetActiveTheme(ThemeActivationType.ByCombo)

                            madThemesManager.ResetInterfaccia(0, False)

                        End If
                    End If
                Else
                    AudioUtilities.Beep()
                End If

            Case "MCMLresetCur" ' RESET CUR

                ' Clears the main-layer selection and forgets the current .cur file, then disables
                ' the .cur navigation tools.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON") ' deseleziona objects nella theme attiva
                Settings.CURcurrent = ""
                CurEnableTools(False)

            Case "MCMLbackupCur" ' BACKUP CUR

                ' iIntHeight receives all main polygons and iIntWidth the selected ones.
                iIntHeight = Theme.ThemeNumPolygons(ThemeType.MainLayer)
                iIntWidth = Theme.ThemeNumPolygons(ThemeType.MainLayer, , True)
                If iIntHeight <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                ' With nothing selected, OK selects all polygons and recounts, so the saved list
                ' holds every feature.
                If iIntWidth <= 0 Then
                    If MsgBox(My.Resources.Resources.InfoNoSelectedFeatures & "." & vbCrLf & My.Resources.Resources.InfoExtendRoiToAllPolygons, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
                    iIntWidth = Theme.ThemeNumPolygons(ThemeType.MainLayer, , True)
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterCursor
                MainForm.SaveFileDialog1.OverwritePrompt = True
                ' The suggested name is "<project folder>\<main layer>.cur", or "Cursor.cur" when
                ' no project folder is set.
                If Not Settings.ProjectFolder = "" Then
                    MainForm.SaveFileDialog1.FileName = Settings.ProjectFolder & "\" & Settings.LayerMain & ".cur"
                Else
                    MainForm.SaveFileDialog1.FileName = "Cursor.cur"
                End If

                If MainForm.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' The selected feature IDs are read as one comma-separated string before the
                    ' file is written.
                    sCommand = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON")

                    ' An existing file is deleted after the overwrite prompt, so that the writer
                    ' starts from an empty file.
                    If My.Computer.FileSystem.FileExists(MainForm.SaveFileDialog1.FileName) Then
                        My.Computer.FileSystem.DeleteFile(MainForm.SaveFileDialog1.FileName)
                    End If

                    ' Writes five "key;value" lines, e.g. "SELECTED FEATURES;12,15,40",
                    ' "THEME;Main", "NUMBER OF SELECTED FEATURES;3", "NUMBER OF ALL FEATURES;120",
                    ' "DATE;<now>".
                    swCurArea = New StreamWriter(MainForm.SaveFileDialog1.FileName)
                    swCurArea.WriteLine("SELECTED FEATURES" & ";" & sCommand)
                    swCurArea.WriteLine("THEME" & ";" & Settings.LayerMain)
                    swCurArea.WriteLine("NUMBER OF SELECTED FEATURES" & ";" & iIntWidth)
                    swCurArea.WriteLine("NUMBER OF ALL FEATURES" & ";" & iIntHeight)
                    swCurArea.WriteLine("DATE" & ";" & Now.ToString)
                    swCurArea.Close()

                    ' The saved file becomes the current .cur list.
                    Settings.CURcurrent = MainForm.SaveFileDialog1.FileName

                    ' The list is rebuilt from the same ID string, keyed by position: "12,15,40"
                    ' adds "12", "15", "40" under keys "0", "1", "2". The keys cannot repeat, even
                    ' if an ID does.
                    sIn = Split(sCommand, ",")
                    Settings.CURlist.Clear()
                    For i = 0 To sIn.Length - 1
                        Settings.CURlist.Add(sIn(i), CStr(i))
                    Next

                    ' Navigation starts at the first ID before the tools are enabled.
                    CurManageTools(CurMoveToIDEnum.MoveFirst)

                    MsgBox(My.Resources.Resources.InfoDataSaved)
                    CurEnableTools(True)

                End If

            Case "MCMLrestoreCur"

                ' Restoring needs polygons in the main layer to select from.
                iIntHeight = Theme.ThemeNumPolygons(ThemeType.MainLayer)
                If iIntHeight <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterCursor
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.cur"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    ' A True result from LoadCurrentCUR marks the file as current and enables the
                    ' tools.
                    If LoadCurrentCUR(Settings.LayerMain, MainForm.OpenFileDialog1.FileName) Then
                        Settings.CURcurrent = MainForm.OpenFileDialog1.FileName
                        CurEnableTools(True)

                    Else
                        ' On failure, the current file, the list and CURid are all reset so that
                        ' the tools do not keep a partial state.
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                        Settings.CURcurrent = ""
                        Settings.CURlist.Clear()
                        Settings.CURid = 0
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If

            Case "MCMLfirstCur"

                ' The navigation commands all call CurManageTools with the matching
                ' CurMoveToIDEnum value.
                CurManageTools(CurMoveToIDEnum.MoveFirst)

            Case "MCMLnextCur"

                CurManageTools(CurMoveToIDEnum.MoveNext)

            Case "MCMLpreviousCur"

                CurManageTools(CurMoveToIDEnum.MoevPrevious)

            Case "MCMLlastCur"

                CurManageTools(CurMoveToIDEnum.MoveLast)

            Case "MCMLdelitemCur"

                CurManageTools(CurMoveToIDEnum.DelItem)

            Case "MCMLshowCur"

                ' Without a current .cur file, the user is only told that none is defined.
                If Not Trim(Settings.CURcurrent) = "" Then

                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")

                    For i = 1 To Settings.CURlist.Count
                        ' The selection is cleared first, then each ID in CURlist, read by
                        ' positions 1 to Count, is added by its TNSHARCUNIQUEID value with ADD, so
                        ' the selection grows to the whole list.
                        MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON TNSHARCUNIQUEID = " & Settings.CURlist(i) & " ADD")
                    Next

                    ComponentSetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)

                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                    ' Redraw is switched back on before zooming to the selection, so the result is
                    ' painted once.
                    MainForm.ShArcMF.TNLexecute("ZOOM_THEME_SELECTED |" & Settings.LayerMain & "|")

                Else
                    MsgBox(My.Resources.Resources.InfoCURundefined)
                End If


            Case "MCMLresetSel"  ' RESET SELEZIONE

                ' Clears the main-layer selection and forgets the current ROI; the menu then
                ' offers restore and hides reset and show.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON") ' deseleziona objects nella theme attiva
                Settings.ROIcurrent = ""
                ToolMenuEnable("MCMLresetSel", False)
                ToolMenuEnable("MCMLrestoreSel", True)
                ToolMenuEnable("MCMLshowSel", False)

            Case "MCMLbackupSel"  ' BACKUP SELEZIONE

                ' Same counting and select-all fallback as the .cur backup.
                iIntHeight = Theme.ThemeNumPolygons(ThemeType.MainLayer)
                iIntWidth = Theme.ThemeNumPolygons(ThemeType.MainLayer, , True)
                If iIntHeight <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                If iIntWidth <= 0 Then
                    If MsgBox(My.Resources.Resources.InfoNoSelectedFeatures & "." & vbCrLf & My.Resources.Resources.InfoExtendRoiToAllPolygons, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
                    iIntWidth = Theme.ThemeNumPolygons(ThemeType.MainLayer, , True)
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterShapeSelection
                MainForm.SaveFileDialog1.OverwritePrompt = True
                If Not Settings.ProjectFolder = "" Then
                    MainForm.SaveFileDialog1.FileName = Settings.ProjectFolder & "\" & Settings.LayerMain & ".roi"
                Else
                    MainForm.SaveFileDialog1.FileName = "Selection.roi"
                End If

                If MainForm.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' The engine writes the selection to the chosen .roi file.
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BACKUP |" & Settings.LayerMain & "| |" & MainForm.SaveFileDialog1.FileName & "| POLYGON")

                    ' GENERA PRO2D20
                    sResult = Path.ChangeExtension(MainForm.SaveFileDialog1.FileName, "shp")
                    ' A shapefile of only the selected polygons is written beside it with the same
                    ' base name. "c:\p\Main.roi" gives "c:\p\Main.shp", the file that segmentation
                    ' uses as the ROI shape.
                    MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & sResult & "| POLYGON NO_DGC_CODICE ONLYSELECTED")
                    ' The info file name is the .roi name with "nfo" appended, so "c:\p\Main.roi"
                    ' becomes "c:\p\Main.roinfo". An existing one is deleted before the four
                    ' "key;value" lines are written.
                    If My.Computer.FileSystem.FileExists(MainForm.SaveFileDialog1.FileName & "nfo") Then
                        My.Computer.FileSystem.DeleteFile(MainForm.SaveFileDialog1.FileName & "nfo")
                    End If
                    swCurAreaInfo = New StreamWriter(MainForm.SaveFileDialog1.FileName & "nfo")
                    swCurAreaInfo.WriteLine("THEME" & ";" & Settings.LayerMain)
                    swCurAreaInfo.WriteLine("NUMBER OF SELECTED FEATURES" & ";" & iIntWidth)
                    swCurAreaInfo.WriteLine("NUMBER OF ALL FEATURES" & ";" & iIntHeight)
                    swCurAreaInfo.WriteLine("DATE" & ";" & Now.ToString)
                    swCurAreaInfo.Close()

                    ' The saved .roi becomes the current ROI that the classification, cluster and
                    ' segmentation cases load; the menu enables reset and show.
                    Settings.ROIcurrent = MainForm.SaveFileDialog1.FileName
                    MsgBox(My.Resources.Resources.InfoDataSaved)
                    ToolMenuEnable("MCMLresetSel", True)
                    ToolMenuEnable("MCMLrestoreSel", False)
                    ToolMenuEnable("MCMLshowSel", True)
                End If


            Case "MCMLrestoreSel"

                iIntHeight = Theme.ThemeNumPolygons(ThemeType.MainLayer)
                If iIntHeight <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If


                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterShapeSelection
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.roi"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    'ROI LOADING
                    If LoadCurrentROI(Settings.LayerMain, MainForm.OpenFileDialog1.FileName) > 0 Then
                        ' A positive count from LoadCurrentROI means the selection was restored,
                        ' so the file becomes the current ROI.
                        Settings.ROIcurrent = MainForm.OpenFileDialog1.FileName
                        ToolMenuEnable("MCMLresetSel", True)
                        ToolMenuEnable("MCMLrestoreSel", False)
                        ToolMenuEnable("MCMLshowSel", True)
                    Else
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                        ' On failure the current ROI is cleared so later commands do not try to
                        ' load it.
                        Settings.ROIcurrent = ""
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If

                End If

            Case "MCMLshowSel"

                If Not Trim(Settings.ROIcurrent) = "" Then
                    ' The current ROI is reloaded into the main layer each time, shown and zoomed
                    ' to; a load count of 0 or less reports the file as missing.
                    If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) > 0 Then
                        ComponentSetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)
                        MainForm.ShArcMF.TNLexecute("ZOOM_THEME_SELECTED |" & Settings.LayerMain & "|")
                    Else
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                    End If
                Else
                    MsgBox(My.Resources.Resources.InfoROIundefined)
                End If

            Case "MCSLload"

                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.shp"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    If File.Exists(MainForm.OpenFileDialog1.FileName) Then
                        ' Loads the file into the samples layer, with attributes from a sibling
                        ' .att when present, records the Path and zooms.
                        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerSamples & "| |" & MainForm.OpenFileDialog1.FileName & "| POLYGON")
                        If File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att")) Then
                            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerSamples & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                        End If
                        Settings.GeneralThemes.Item(Settings.LayerSamples).Path = MainForm.OpenFileDialog1.FileName
                        HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerSamples & ")")
                        MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & Settings.LayerSamples & "|")
                    Else
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)

                    End If
                End If

            Case "MCSLdefineTable" ' MODIFICA DELLA TABELLA

                MainForm.ShArcMF.DoCommandID(CMD_POLYDEFTABLE)

            Case "MCSLshowTable" ' APRI LA TABELLA

                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE)

            Case "MCSLqueryTable" ' INTERROGA TABELLA

                MainForm.ShArcMF.TNLexecute("QUERY_WINDOW POLYGON")

            Case "MCSLeditPOLS" ' EDITA POLIGONI

                ActionTreeReset("DrawingByPolygons")

            Case "MCSLsymbPresets" ' SIMBOLOGIE PREDEFINITE

                ' Same preset check as for the main layer, on the samples layer.
                If Theme.ThemeNumPolygons(ThemeType.SamplesLayer) > 0 Then
                    genPresetSymbology.ShowDialog(MainForm)
                Else
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If


            Case "MCSLsymbology", "MCSLsymbStrokedDefault", "MCSLsymbFilledUnique", "MCSLsymbFilledRamp"
                If Theme.ThemeNumPolygons(ThemeType.SamplesLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' As for the main layer, the preset dialog's visibility chooses between the
                ' specific style and the plain editor; no VELMELIN legend is touched for samples.
                If genPresetSymbology.Visible = True Then
                    Select Case Cmd
                        Case "MCSLsymbology" ' EDITOR SIMBOLOGIA
                            FlagSymbologyEdited = False
                            MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                            LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons)

                        Case "MCSLsymbStrokedDefault" ' SIMBOLOGIA STANDARD
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.StandardSingle, DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultSamples.sho")

                        Case "MCSLsymbFilledUnique" ' SIMBOLOGIA PIENA UNICA
                            sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)

                            If sCodiceTheme = "" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                            ' The random-colour legend is built on the samples layer by name,
                            ' while the legend files are loaded for the current theme.
                            MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Settings.LayerSamples & "| POLYGON " & sCodiceTheme & " 9999 1 1 0 0 0 255 255 255")
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)

                        Case "MCSLsymbFilledRamp" ' SIMBOLOGIA PIENA RAMPA

                            sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)
                            If sCodiceTheme = "" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If

                            ' Same ramp presets, confirmation Tag and command as for the main
                            ' layer, applied to the samples layer.
                            genCreateRampLegend.lblColorFrom.BackColor = Color.LightGreen
                            genCreateRampLegend.lblColorTo.BackColor = Color.Red
                            genCreateRampLegend.txtNumberClasses.Text = "5"
                            genCreateRampLegend.txtBorderWidth.Text = "1"
                            genCreateRampLegend.ShowDialog(MainForm)

                            If Not genCreateRampLegend.Tag = "UPDATE" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If

                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                            MainForm.ShArcMF.TNLexecute("THEME_RAMPCOLOR_LEGEND |" & Settings.LayerSamples & "| POLYGON " & sCodiceTheme & " " & genCreateRampLegend.txtNumberClasses.Text & " " & genCreateRampLegend.txtBorderWidth.Text & " 0 " & genCreateRampLegend.lblColorFrom.Tag & " " & genCreateRampLegend.lblColorTo.Tag)
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)

                    End Select
                Else
                    FlagSymbologyEdited = False
                    MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                    LoadLegendSHO(Settings.LayerSamples, FeatureType.Polygons)
                End If

                MainForm.SharcMultiViewerMain.Refresh()


            Case "RTLSpolygonsClassByPixel" ' CLASSIFICAZIONE POLIGONI IN BASE AL PIXEL

                ' Classification by pixel needs at least one training polygon in the samples
                ' layer.
                If Theme.ThemeNumPolygons(ThemeType.SamplesLayer) < 1 Then
                    MsgBox(My.Resources.Resources.InfoNoTraingAreas & My.Resources.Resources.ThemeMadCatSamplesLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                If MsgBox(My.Resources.Resources.MadCatClassByPixel, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' Redraw is switched off here and switched back on only in the confirmed branch
                ' below.
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")

                ' A current ROI is loaded as the main-layer selection before the tool runs; a
                ' failed load stops the command.
                If Not Settings.ROIcurrent = String.Empty Then
                    ' carica roi
                    If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) <= 0 Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If


                ' The samples layer supplies the signatures and the main layer the polygons, and
                ' both parameters are cleared after the tool.
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_FIRME |" & Settings.LayerSamples & "|")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_POLIGONI |" & Settings.LayerMain & "|")

                MainForm.ShArcMF.DoCommandID(CMD_POLYGON_CLASSIFY_PIXEL)
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_FIRME")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_POLIGONI")

                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT PolygonsClassifyByPixel")) = 1 Then

                    ' On confirm, rasters in the active view are hidden through RasterNone so that
                    ' the classified polygons stand out.
                    ComponentSetVisibility(Servizio.ActiveViewIndex(), "", VisibilityCompTypeSet.RasterNone, False)

                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                    ' The result is coloured on the attribute CLASS1, over the DefaultBase.sho
                    ' base legend, then the legend is reloaded.
                    MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Settings.LayerMain & "| POLYGON CLASS1 9999 1 1 0 0 0 255 255 255")
                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)

                    ' The selection is cleared before redraw is switched back on and the views are
                    ' refreshed.
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")

                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                    MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")
                    MainForm.SharcMultiViewerMain.Refresh()
                End If
                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)

            Case "RTLSpolygonsClassByObject" ' CLASSIFICAZIONE POLIGONI IN BASE alla firma

                If Theme.ThemeNumPolygons(ThemeType.SamplesLayer) < 1 Then
                    MsgBox(My.Resources.Resources.InfoNoTraingAreas & My.Resources.Resources.ThemeMadCatSamplesLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                If MsgBox(My.Resources.Resources.MadCatClassByObject, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")

                If Not Settings.ROIcurrent = String.Empty Then
                    ' carica roi
                    If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) <= 0 Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If

                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_FIRME |" & Settings.LayerSamples & "|")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_POLIGONI |" & Settings.LayerMain & "|")

                MainForm.ShArcMF.DoCommandID(CMD_POLYGON_CLASSIFY_OBJECT)
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_FIRME")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLASSIFY_POLIGONI")

                ' Same flow as by pixel, with the object-based tool and its own dialog-result key.
                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT PolygonsClassifyByObject")) = 1 Then

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), "", VisibilityCompTypeSet.RasterNone, False)

                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                    ' The attribute to colour is asked from the engine through the
                    ' SignatureAttribute result instead of being fixed.
                    MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Settings.LayerMain & "| POLYGON " & MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT SignatureAttribute") & " 9999 1 1 0 0 0 255 255 255")
                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)
                End If

                ' Here the selection is cleared and redraw restored whether or not the user
                ' confirmed.
                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")
                MainForm.SharcMultiViewerMain.Refresh()
                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)

            Case "RTLSpolygonsCluster" ' CLUSTER

                If MsgBox(My.Resources.Resources.MadCatClusterPolygons, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")

                If Not Settings.ROIcurrent = String.Empty Then
                    ' carica roi
                    If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) <= 0 Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If

                ' Clustering uses the main layer only, optionally restricted by the current ROI.
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLUSTER_POLIGONI |" & Settings.LayerMain & "|")

                MainForm.ShArcMF.DoCommandID(CMD_POLYGON_CLUSTER)
                MainForm.ShArcMF.TNLexecute("POLYGONS_CLUSTER_POLIGONI")

                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT PolygonsCluster")) = 1 Then

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), "", VisibilityCompTypeSet.RasterNone, False)

                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                    ' The cluster result is coloured on the attribute CLASS.
                    MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Settings.LayerMain & "| POLYGON CLASS 9999 1 1 0 0 0 255 255 255")
                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons)

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)

                End If

                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")

                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                MainForm.ShArcMF.TNLexecute("APPLICATION_REDRAW")
                MainForm.SharcMultiViewerMain.Refresh()

                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "RTLSchangeDetection" ' CHANGE DETECTION

                If MsgBox(My.Resources.Resources.MadCatChangeDetection, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If


                ' A temporary theme receives the change raster and is deleted at the end whatever
                ' the dialog result.
                sLayer = Theme.ThemeNew("#TMPCHANGEDETECTION#", False, ThemeType.SamplesLayer, 9999)
                If sLayer = "" Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")

                If Not Settings.ROIcurrent = String.Empty Then
                    ' carica roi
                    If LoadCurrentROI(Settings.LayerMain, Settings.ROIcurrent) <= 0 Then
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & Settings.ROIcurrent)
                        sReturn = True
                        ExecuteFunction_MadCat = sReturn
                        Exit Function
                    End If
                End If

                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_POLIGONI |" & Settings.LayerMain & "|")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_RASTER |" & sLayer & "|")
                MainForm.ShArcMF.DoCommandID(CMD_CHANGE_DETECTION_PIXEL)
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_POLIGONI")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_RASTER")

                ' On confirm, rasters are hidden and the main layer gets the five-class legend
                ' from DefaultCD5classes.sho.
                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT PolygonsChangeDetectionByPixel")) = 1 Then

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), "", VisibilityCompTypeSet.RasterNone, False)

                    LoadLegendSHO(Settings.LayerMain, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultCD5classes.sho")

                    ComponentSetVisibility(Servizio.ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)

                End If

                MainForm.ShArcMF.TNLexecute("THEME_SELECTION_NONE |" & Settings.LayerMain & "| POLYGON")

                ' The temporary raster is removed after the selection is cleared and before redraw
                ' is switched back on.
                ThemeDelete(sLayer)

                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                SetActiveTheme(ThemeActivationType.ByCombo)

                MainForm.SharcMultiViewerMain.Refresh()

                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "RTLSpatternRecognition" ' PATTERN RECOGNITION

                If MsgBox(My.Resources.Resources.MadCatPatternRecognition, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' The textural-features parameter names the main layer; the tool runs and the
                ' parameter is cleared.
                MainForm.ShArcMF.TNLexecute("POLYGONS_TEXTURAL_FEATURES_POLIGONI |" & Settings.LayerMain & "|")
                MainForm.ShArcMF.DoCommandID(CMD_PATTERN_RECOGNITION)
                MainForm.ShArcMF.TNLexecute("POLYGONS_TEXTURAL_FEATURES_POLIGONI")
                SetActiveTheme(ThemeActivationType.ByCombo)

                MainForm.SharcMultiViewerMain.Refresh()

                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "RTLScrossCorrelation" ' CROSS CORRELATION

                If MsgBox(My.Resources.Resources.MadCatCrossCorrelation, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' A new "CrossCorrelation" theme receives the result raster; an empty name stops
                ' the command.
                sLayer = Theme.ThemeNew("CrossCorrelation", True, ThemeType.SamplesLayer, 9999)

                If sLayer = "" Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_CROSS_POLIGONI |" & Settings.LayerMain & "|")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_CROSS_RASTER |" & sLayer & "|")
                MainForm.ShArcMF.DoCommandID(CMD_CROSS_CORRELATION)
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_CROSS_POLIGONI")
                MainForm.ShArcMF.TNLexecute("POLYGONS_CHANGE_DETECTION_CROSS_RASTER")

                If CDbl(MainForm.ShArcMF.TNLrequest("IMAGEPROCESSING_DIALOG_RESULT PolygonsChangeDetectionByCross")) = 1 Then

                    ' blocca hotlink
                    ComponentSetVisibility(Servizio.ActiveViewIndex(), sLayer, VisibilityCompTypeSet.Raster, True)

                    ' seleziona e conteggiao numero di tracciati cambiati
                    MainForm.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON CHANGEPERC > 50 NEW")
                    ' After the tool, polygons with CHANGEPERC above 50 replace the selection
                    ' (NEW), and the selected count is read back as text.
                    sResult = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" & Settings.LayerMain & "| POLYGON")
                    ' Val of the count decides the message: "7" puts 7 in place of %N%, while "0"
                    ' or an empty answer gives the no-changes message.
                    If Val(sResult) > 0 Then
                        MsgBox(Replace(My.Resources.Resources.MadCatCrossCorrelationSelectedChangedPolygons, "%N%", sResult))
                    Else
                        MsgBox(My.Resources.Resources.MadCatCrossCorrelationNoChangedPolygons)
                    End If
                    ComponentSetVisibility(Servizio.ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.Polygons, True)
                    SetActiveTheme(ThemeActivationType.ByCombo)
                Else
                    ' On cancel, rasters are hidden and the unused result theme is deleted.
                    ComponentSetVisibility(Servizio.ActiveViewIndex(), "", VisibilityCompTypeSet.RasterNone, True)
                    ThemeDelete(sLayer)
                    SetActiveTheme(ThemeActivationType.ByCombo)
                End If

                MainForm.SharcMultiViewerMain.Refresh()

                MsgBox(My.Resources.Resources.InfoElapsedTime & ": " & CStr(DateDiff(DateInterval.Second, dTempoTrascorso, Now)) & " " & VB.LCase(My.Resources.Resources.InfoSecond), vbExclamation)


            Case "RTLScrossCorrChangeDetection" ' CROSS CORRELATION AND CHANGE DETECTION (old)


            Case "RTLSsmartLabeling" ' SMART LABELING

                ' Opens the smart-labeling tool; no result is read.
                MainForm.ShArcMF.DoCommandID(CMD_SMART_LABELING)

            Case "LCCSeditMods"

                ' Sets a cursor file from the support folder and then an interaction state on the
                ' engine.
                MainForm.ShArcMF.TNLexecute("SET_CURSOR |" & DichiarazioniGeoVIS.Settings.DirSupport & "LCCSeditMods.cur|")
                MainForm.ShArcMF.TNLexecute("SET_INTERACT_STATE 40003")


            Case "RTLScodeByTemplate" ' ALLOCA CODICI CON TEMPLATE

                ' Each template and sample command toggles its modeless form: shown when hidden,
                ' closed when visible.
                If Not velmelinSetCoverByTemplate.Visible Then
                    velmelinSetCoverByTemplate.Show(MainForm)
                Else
                    velmelinSetCoverByTemplate.Close()
                End If

            Case "RTLScodeBySubSample" ' ALLOCA CODICI CON CAMPIONAMENTO


                If Not velmelinSetCoverBySample.Visible Then
                    velmelinSetCoverBySample.Show(MainForm)
                Else
                    velmelinSetCoverBySample.Close()
                End If


            Case "RTLSdotGrid" ' Griglia regolare + poligonazione

                If MsgBox(My.Resources.Resources.MadCatDotGrid, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' The extra layer is activated directly because the dot grid is built there,
                ' seeded from the main layer's polygons.
                MainForm.SharcMultiViewerMain.Refresh()
                SetActiveTheme(ThemeActivationType.Direct, My.Resources.Resources.ThemeMadCatExtraLayer, , True)


                MainForm.ShArcMF.TNLexecute("DOTGRID_IMPORT_FROM_POLYGONS |" & Settings.LayerMain & "|")                   ' Alloca automaticamente a partire dai poligoni del tema principale
                MainForm.ShArcMF.DoCommandID(CMD_DOT_GRID)                                             ' Strumento griglia regolare

            Case "RTLSdotDelAll" ' CANCELLA GRIGLIA

                ' All points are deleted in the extra layer, then the main layer is reactivated
                ' directly.
                SetActiveTheme(ThemeActivationType.Direct, My.Resources.Resources.ThemeMadCatExtraLayer, , True)
                MainForm.ShArcMF.DoCommandID(CMD_POINTDELALL)
                SetActiveTheme(ThemeActivationType.Direct, My.Resources.Resources.ThemeMadCatMainLayer, , True)
                If MadThemesManager.Visible Then
                    MadThemesManager.ResetInterfaccia(ActiveViewIndex(), True)
                End If

            Case "RTLSdotToggle" ' NASCONDI GRIGLIA

                ' The grid's visibility flips: "1" from THEME_POINTSVISIBLE hides the points, and
                ' any other answer shows them.
                If MainForm.ShArcMF.TNLrequest("THEME_POINTSVISIBLE |" & Settings.LayerExtra & "|") = "1" Then
                    ComponentSetVisibility(ActiveViewIndex(), Settings.LayerExtra, VisibilityCompTypeSet.Points, False)
                Else
                    ComponentSetVisibility(ActiveViewIndex(), Settings.LayerExtra, VisibilityCompTypeSet.Points, True)
                End If
                MainForm.SharcMultiViewerMain.Refresh()
                If MadThemesManager.Visible Then
                    MadThemesManager.ResetInterfaccia(ActiveViewIndex(), True)
                End If

            Case "RTLSdot2seg" ' CONVERSIONE GRIGLIA IN POLYGON

                ' Conversion needs an open dot grid; "0" from DOTGRID_ISOPEN shows guidance and
                ' stops.
                If MainForm.ShArcMF.TNLrequest("DOTGRID_ISOPEN") = "0" Then
                    MsgBox(My.Resources.Resources.MadCatDotGridToSegmentation)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                SetActiveTheme(ThemeActivationType.Direct, My.Resources.Resources.ThemeMadCatExtraLayer, , True)


                ' chiede quali direzioni utilizzare e mette ok a si
                sResult = InputBox(My.Resources.Resources.MenuToolsDot2SegMinSingle & " ?", My.Resources.Resources.MenuToolsDot2SegSettings, Dot2SegSingle)
                ' The single-class minimum is accepted only when its value is strictly between 0
                ' and 100. A cancelled InputBox gives "", whose value is 0, so the previous value
                ' stays.
                If Val(sResult) > 0 And Val(sResult) < 100 Then Dot2SegSingle = sResult
                sResult = InputBox(My.Resources.Resources.MenuToolsDot2SegMinMixed & " ?", My.Resources.Resources.MenuToolsDot2SegSettings, Dot2SegMixed)
                ' The mixed minimum must be above 0 and below the single minimum, otherwise it
                ' becomes single minus 1: single 60 with 70 entered gives Str(59), " 59".
                If Val(sResult) > 0 And Val(sResult) < Val(Dot2SegSingle) Then
                    Dot2SegMixed = sResult
                Else
                    Dot2SegMixed = Str(Val(Dot2SegSingle) - 1)
                End If
                ' Both thresholds are saved before the export, so the next run proposes them.
                SaveSetting("Interface", "Dot2SegSingle", Dot2SegSingle)
                SaveSetting("Interface", "Dot2SegMixed", Dot2SegMixed)

                ' trasforma
                MainForm.ShArcMF.TNLexecute("DOTGRID_EXPORT_TO_POLYGONS |" & Settings.LayerMain & "| " & Dot2SegSingle & " " & Dot2SegMixed)

                ' After conversion the VELMELIN symbology is reapplied through ExecuteFunction
                ' whenever an VELMELIN legend is loaded, and the main layer is made visible if it was
                ' hidden.
                If DichiarazioniGeoVIS.Pro.VELMELIN.IsLoaded Then
                    ExecuteFunction("MCMLsymbVELMELIN", "")
                    ' The main layer is made fully visible only if it was hidden, and the themes
                    ' manager is rebuilt only while it is open.
                    If Not ComponentGetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeGet.All) Then
                        ComponentSetVisibility(ActiveViewIndex(), Settings.LayerMain, VisibilityCompTypeSet.All, True)
                        If MadThemesManager.Visible Then
                            MadThemesManager.ResetInterfaccia(ActiveViewIndex(), False)
                        End If
                    End If
                    MainForm.SharcMultiViewerMain.Refresh()
                End If

            Case "MCELload" ' CARICA TEMA POLYGON ISTITUZIONALE

                MainForm.OpenFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.FileName = "*.shp"

                If MainForm.OpenFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))

                    If File.Exists(MainForm.OpenFileDialog1.FileName) Then
                        ' Loads the file into the extra layer, with its .att when present, records
                        ' the Path and zooms.
                        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerExtra & "| |" & MainForm.OpenFileDialog1.FileName & "| POLYGON")
                        If File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att")) Then
                            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerExtra & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                        End If
                        Settings.GeneralThemes.Item(Settings.LayerExtra).Path = MainForm.OpenFileDialog1.FileName
                        HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerExtra & ")")
                        MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & Settings.LayerExtra & "|")
                    Else
                        MsgBox(My.Resources.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                    End If
                End If

            Case "MCELdefineTable" ' MODIFICA DELLA TABELLA

                MainForm.ShArcMF.DoCommandID(CMD_POLYDEFTABLE)

            Case "MCELshowTable" ' APRI LA TABELLA

                MainForm.ShArcMF.DoCommandID(CMD_POLYSHOWTABLE)

            Case "MCELqueryTable" ' INTERROGA TABELLA

                MainForm.ShArcMF.TNLexecute("QUERY_WINDOW POLYGON")

            Case "MCELeditPOLS" ' EDITA POLIGONI

                ActionTreeReset("DrawingByPolygons")

            Case "MCELsymbPresets" ' SIMBOLOGIE PREDEFINITE

                ' Same preset check as for the other layers, on the extra layer.
                If Theme.ThemeNumPolygons(ThemeType.ExtraLayer) > 0 Then
                    genPresetSymbology.ShowDialog(MainForm)
                Else
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

            Case "MCELsymbology", "MCELsymbStrokedDefault", "MCELsymbFilledUnique", "MCELsymbFilledRamp"

                If Theme.ThemeNumPolygons(ThemeType.ExtraLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    sReturn = True
                    ExecuteFunction_MadCat = sReturn
                    Exit Function
                End If

                ' Same three-way style handling as for samples; the unique-colour case loads
                ' DefaultBase.sho as StandardSingle before colouring.
                If genPresetSymbology.Visible = True Then
                    Select Case Cmd
                        Case "MCELsymbology" ' EDITOR SIMBOLOGIA
                            FlagSymbologyEdited = False
                            MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                            LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons)

                        Case "MCELsymbStrokedDefault" ' SIMBOLOGIA STANDARD
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.StandardSingle, DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultExtra.sho")

                        Case "MCELsymbFilledUnique" ' SIMBOLOGIA PIENA UNICA
                            sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)
                            If sCodiceTheme = "" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, VELMELINLegendType.StandardSingle, DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                            ' The random-colour legend is built on the extra layer by name.
                            MainForm.ShArcMF.TNLexecute("THEME_RANDOMCOLOR_LEGEND |" & Settings.LayerExtra & "| POLYGON " & sCodiceTheme & " 9999 1 1 0 0 0 255 255 255")
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)

                        Case "MCELsymbFilledRamp" ' SIMBOLOGIA PIENA RAMPA

                            sCodiceTheme = SetAttribute(FeatureType.Polygons, Theme.CurTheme)

                            If sCodiceTheme = "" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If

                            genCreateRampLegend.lblColorFrom.BackColor = Color.LightGreen
                            genCreateRampLegend.lblColorTo.BackColor = Color.Red
                            genCreateRampLegend.txtNumberClasses.Text = "5"
                            genCreateRampLegend.txtBorderWidth.Text = "1"
                            genCreateRampLegend.ShowDialog(MainForm)

                            If Not genCreateRampLegend.Tag = "UPDATE" Then
                                AudioUtilities.Beep()
                                sReturn = True
                                ExecuteFunction_MadCat = sReturn
                                Exit Function
                            End If

                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons, , DichiarazioniGeoVIS.Settings.DirSupport & "\DefaultBase.sho")
                            MainForm.ShArcMF.TNLexecute("THEME_RAMPCOLOR_LEGEND |" & Settings.LayerExtra & "| POLYGON " & sCodiceTheme & " " & genCreateRampLegend.txtNumberClasses.Text & " " & genCreateRampLegend.txtBorderWidth.Text & " 0 " & genCreateRampLegend.lblColorFrom.Tag & " " & genCreateRampLegend.lblColorTo.Tag)
                            LoadLegendSHO(Theme.CurTheme, FeatureType.Polygons)

                    End Select
                Else
                    FlagSymbologyEdited = False
                    MainForm.ShArcMF.DoCommandID(CMD_POLYSYMBOL)
                    LoadLegendSHO(Settings.LayerExtra, FeatureType.Polygons)
                End If

                MainForm.SharcMultiViewerMain.Refresh()

            Case "MCMLsave"

                ' Saving is refused when the main layer has no polygons.
                If Theme.ThemeNumPolygons(ThemeType.MainLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.SaveFileDialog1.OverwritePrompt = True

                If MainForm.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' The shapefile and its .att sibling are written from the chosen name, so
                    ' "c:\o\m.shp" also writes "c:\o\m.att", and the save is logged.
                    MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerMain & "| |" & MainForm.SaveFileDialog1.FileName & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("THEME_SAVEATTRIBUTES |" & Settings.LayerMain & "| |" & Replace(MainForm.SaveFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                    HistoryMemo("Saved shapefile " & MainForm.SaveFileDialog1.FileName & " (" & Settings.LayerMain & ")")
                    MsgBox(My.Resources.Resources.InfoDataSaved)
                End If

            Case "MCSLsave"

                If Theme.ThemeNumPolygons(ThemeType.SamplesLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.SaveFileDialog1.OverwritePrompt = True

                If MainForm.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' Same save for the samples layer.
                    MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerSamples & "| |" & MainForm.SaveFileDialog1.FileName & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("THEME_SAVEATTRIBUTES |" & Settings.LayerSamples & "| |" & Replace(MainForm.SaveFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                    HistoryMemo("Saved shapefile " & MainForm.SaveFileDialog1.FileName & " (" & Settings.LayerSamples & ")")
                    MsgBox(My.Resources.Resources.InfoDataSaved)
                End If

            Case "MCELsave"

                If Theme.ThemeNumPolygons(ThemeType.ExtraLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.SaveFileDialog1.OverwritePrompt = True

                If MainForm.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' Same save for the extra layer's polygons.
                    MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerExtra & "| |" & MainForm.SaveFileDialog1.FileName & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("THEME_SAVEATTRIBUTES |" & Settings.LayerExtra & "| |" & Replace(MainForm.SaveFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                    HistoryMemo("Saved shapefile " & MainForm.SaveFileDialog1.FileName & " (" & Settings.LayerExtra & ")")
                    MsgBox(My.Resources.Resources.InfoDataSaved)
                End If

            Case "MCELsavePTS"

                ' The points variant requires points in the extra layer.
                If Theme.ThemeNumPoints(ThemeType.ExtraLayer) <= 0 Then
                    MsgBox(My.Resources.Resources.ErrorNoObjectInCurrentLayer)
                    Exit Select
                End If

                MainForm.SaveFileDialog1.Filter = My.Resources.Resources.FilterShapefile
                MainForm.SaveFileDialog1.OverwritePrompt = True

                If MainForm.SaveFileDialog1.ShowDialog = DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", Path.GetDirectoryName(MainForm.SaveFileDialog1.FileName))

                    ' Writes the extra layer's points and their attributes under the chosen name.
                    MainForm.ShArcMF.TNLexecute("THEME_SAVESHAPE |" & Settings.LayerExtra & "| |" & MainForm.SaveFileDialog1.FileName & "| POINT")
                    MainForm.ShArcMF.TNLexecute("THEME_SAVEATTRIBUTES |" & Settings.LayerExtra & "| |" & Replace(MainForm.SaveFileDialog1.FileName, ".shp", ".att") & "| POINT")
                    HistoryMemo("Saved shapefile " & MainForm.SaveFileDialog1.FileName & " (" & Settings.LayerExtra & ")")
                    MsgBox(My.Resources.Resources.InfoDataSaved)
                End If

            Case Else
                ' Unknown commands return "False" at once, without the final assignment below.
                sReturn = False
                ExecuteFunction_MadCat = sReturn
                Exit Function
        End Select


        ' Every listed command that reaches this point returns "True", whether it did work, showed
        ' a message or was cancelled inside a dialog.
        sReturn = True

        ExecuteFunction_MadCat = sReturn

    End Function


#End Region


End Module
