' Keeps the theme list held in Settings.GeneralThemes in step with the multi-view map control, and
' reads theme data from the map component through pipe-delimited text commands sent with
' TNLrequest and TNLexecute. Create, rename and delete change the settings collection first,
' refresh view captions, and pass the change on to the viewer only when the settings step
' succeeded. The count properties turn a layer role into a theme name before asking for a count,
' and the feature-type property chains those counts. Both loaders create a theme first, fill it
' through component commands, and only then record its path and metadata. The raster loader works
' under a placeholder name that it later renames or deletes, depending on what was actually
' loaded.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO

Namespace GeoVIS
Module Theme
    ''' <summary>
    ''' Returns the name chosen by NewTheme, and an empty string when no theme was created. Raster
    ''' short names and captions are refreshed either way, but the viewer only gets a theme when the
    ''' name is non-empty. The default position of 9999 is passed through unchanged.
    ''' </summary>
    Function ThemeNew(ByVal ThmName As String, ByVal FlagAskUser As Boolean, ByVal ThemeType As ThemeType, Optional ByVal ThmPosition As Long = 9999, Optional ByVal SetFlagRedraw As Boolean = False) As String
        ThemeNew = Settings.GeneralThemes.NewTheme(ThmName, FlagAskUser, ThemeType, ThmPosition, SetFlagRedraw)
        Servizio.FillRasterShortName()
        ViewsResetCaption()
        If ThemeNew <> String.Empty Then
            MainForm.ShArcMultiViewerMain.ThemeNew(ThemeNew)
        End If
    End Function
    ''' <summary>
    ''' True only when both the settings rename and the viewer rename succeed. The viewer is not
    ''' touched when the settings rename fails, though captions are still reset.
    ''' </summary>
    Function ThemeRename(ByVal OldThmName As String, ByVal NewThmName As String) As Boolean
        ThemeRename = Settings.GeneralThemes.RenameTheme(OldThmName, NewThmName)
        ViewsResetCaption()
        If ThemeRename Then
            ThemeRename = MainForm.ShArcMultiViewerMain.ThemeRename(OldThmName, NewThmName)
        End If
    End Function
    ''' <summary>
    ''' Follows the same order as ThemeRename: settings first, captions always, viewer only after a
    ''' settings success.
    ''' </summary>
    Function ThemeDelete(ByVal ThmName As String) As Boolean
        ThemeDelete = Settings.GeneralThemes.DeleteTheme(ThmName)
        ViewsResetCaption()
        If ThemeDelete Then
            ThemeDelete = MainForm.ShArcMultiViewerMain.ThemeDelete(ThmName)
        End If
    End Function
    ''' <summary>
    ''' Only reorders the settings collection; neither the viewer nor the captions are refreshed
    ''' here.
    ''' </summary>
    Function ThemeMove(ByVal ThmName As String, Optional ByVal MoveUp As Boolean = True) As Boolean
        ThemeMove = Settings.GeneralThemes.MoveTheme(ThmName, MoveUp)
    End Function
    ReadOnly Property CurTheme() As String
        Get
            ' Asked of the map component on every read, so it follows whatever theme is active at
            ' that moment.
            CurTheme = MainForm.ShArcMF.TNLrequest("THEME_ACTIVE")
        End Get
    End Property
    ''' <summary>
    ''' Only the Current, MainLayer, SamplesLayer and ExtraLayer roles replace ThemeName. Every
    ''' other type, including the default Other and ReferenceLayer, uses the name passed in. For
    ''' example, ThemeNumPoints(ThemeType.MainLayer, "X") ignores "X" and counts Settings.LayerMain.
    ''' </summary>
    ReadOnly Property ThemeNumPoints(Optional ByVal ThemeType As ThemeType = ThemeType.Other, Optional ByVal ThemeName As String = "", Optional ByVal OnlySelected As Boolean = False) As Long
        Get
            Select Case ThemeType
                Case ThemeType.Current
                    ThemeName = CurTheme
                Case ThemeType.MainLayer
                    ThemeName = Settings.LayerMain
                Case ThemeType.SamplesLayer
                    ThemeName = Settings.LayerSamples
                Case ThemeType.ExtraLayer
                    ThemeName = Settings.LayerExtra
            End Select
            If OnlySelected Then
                ' The reply is converted implicitly to Long, which Option Strict Off allows; the
                ' theme name goes between pipes.
                ThemeNumPoints = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" + ThemeName + "| POINT")
            Else
                ThemeNumPoints = MainForm.ShArcMF.TNLrequest("THEME_NUMPOINTS |" + ThemeName + "|")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resolves the name exactly as ThemeNumPoints does, but sends the ARC and NUMARCS keywords.
    ''' </summary>
    ReadOnly Property ThemeNumArcs(Optional ByVal ThemeType As ThemeType = ThemeType.Other, Optional ByVal ThemeName As String = "", Optional ByVal OnlySelected As Boolean = False) As Long
        Get
            Select Case ThemeType
                Case ThemeType.Current
                    ThemeName = CurTheme
                Case ThemeType.MainLayer
                    ThemeName = Settings.LayerMain
                Case ThemeType.SamplesLayer
                    ThemeName = Settings.LayerSamples
                Case ThemeType.ExtraLayer
                    ThemeName = Settings.LayerExtra
            End Select
            If OnlySelected Then
                ThemeNumArcs = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" + ThemeName + "| ARC")
            Else
                ThemeNumArcs = MainForm.ShArcMF.TNLrequest("THEME_NUMARCS |" + ThemeName + "|")
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resolves the name exactly as ThemeNumPoints does, but sends the POLYGON and NUMPOLYGONS
    ''' keywords.
    ''' </summary>
    ReadOnly Property ThemeNumPolygons(Optional ByVal ThemeType As ThemeType = ThemeType.Other, Optional ByVal ThemeName As String = "", Optional ByVal OnlySelected As Boolean = False) As Long
        Get
            Select Case ThemeType
                Case ThemeType.Current
                    ThemeName = CurTheme
                Case ThemeType.MainLayer
                    ThemeName = Settings.LayerMain
                Case ThemeType.SamplesLayer
                    ThemeName = Settings.LayerSamples
                Case ThemeType.ExtraLayer
                    ThemeName = Settings.LayerExtra
            End Select
            If OnlySelected Then
                ThemeNumPolygons = MainForm.ShArcMF.TNLrequest("THEME_SELECTED_NUMBER |" + ThemeName + "| POLYGON")
            Else
                ThemeNumPolygons = MainForm.ShArcMF.TNLrequest("THEME_NUMPOLYGONS |" + ThemeName + "|")
            End If
        End Get
    End Property
    ''' <summary>
    ''' The first feature kind with a positive count wins, in the order points, arcs, polygons. A
    ''' theme with 0 points and 12 arcs gives Arcs, and polygons are never queried. A theme with no
    ''' features at all falls through to the Points default.
    ''' </summary>
    ReadOnly Property ThemeGetFeatureType(ByVal ThmName As String) As FeatureType
        Get
            ThemeGetFeatureType = FeatureType.Points
            Dim ThmPoints, ThmArcs, ThmPolygons As Long
            ' ReferenceLayer is not one of the roles the count properties rewrite, so ThmName is
            ' used exactly as given.
            ThmPoints = ThemeNumPoints(ThemeType.ReferenceLayer, ThmName)
            If ThmPoints > 0 Then
                Return FeatureType.Points
            End If
            ThmArcs = ThemeNumArcs(ThemeType.ReferenceLayer, ThmName)
            If ThmArcs > 0 Then
                Return FeatureType.Arcs
            End If
            ThmPolygons = ThemeNumPolygons(ThemeType.ReferenceLayer, ThmName)
            If ThmPolygons > 0 Then
                Return FeatureType.Polygons
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the new theme name once the shapefile is loaded, and an empty string is the starting
    ''' value.
    ''' </summary>
    Function ThemeNewReferenceFromFile(ByVal FilePath As String) As String
        ThemeNewReferenceFromFile = String.Empty
        Dim ThemeShortName As String = Path.GetFileNameWithoutExtension(FilePath)
        Dim i As Integer = 0
        ' Appends a counter with no separator until the name is free: if "roads" and "roads1"
        ' exist, the theme becomes "roads2".
        Do While Settings.GeneralThemes.ListThemes.ContainsKey(ThemeShortName)
            i += 1
            ThemeShortName = Path.GetFileNameWithoutExtension(FilePath) + CStr(i)
        Loop
        ' Reference themes are created at position 4, without prompting the user.
        ThemeNew(ThemeShortName, False, ThemeType.ReferenceLayer, 4)
        'Reference Layer
        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" + ThemeShortName + "| |" + FilePath + "| POINT")
        ' Attributes come from a file with the same path, where ".shp" is replaced by ".att", and
        ' are loaded only if that file exists.
        If File.Exists(Replace(FilePath, ".shp", ".att")) Then
            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" + ThemeShortName + "| |" + Replace(FilePath, ".shp", ".att") + "| POINT")
        End If
        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" + ThemeShortName + "| |" + FilePath + "| ARC")
        If File.Exists(Replace(FilePath, ".shp", ".att")) Then
            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" + ThemeShortName + "| |" + Replace(FilePath, ".shp", ".att") + "| ARC")
        End If
        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" + ThemeShortName + "| |" + FilePath + "| POLYGON")
        If File.Exists(Replace(FilePath, ".shp", ".att")) Then
            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" + ThemeShortName + "| |" + Replace(FilePath, ".shp", ".att") + "| POLYGON")
        End If
        ' The source path is stored only after loading, on the theme that ThemeNew registered
        ' under this name.
        Settings.GeneralThemes.Item(ThemeShortName).Path = FilePath
        ' The theme manager is redrawn only while its window is open.
        If madThemesManager.Visible Then
            madThemesManager.ResetInterfaccia(ActiveViewIndex, True)
        End If
        HistoryMemo("Loaded shapefile " + FilePath + " (" + ThemeShortName + ")", False)
        ThemeNewReferenceFromFile = ThemeShortName
    End Function
    ''' <summary>
    ''' Returns True only when the final line is reached. Every early exit, and silent mode without
    ''' an existing RasterPath, leaves it False.
    ''' </summary>
    Function ThemeNewRaster(Optional ByVal SilentMode As Boolean = False, Optional ByVal RasterPath As String = "", Optional ByVal RasterShortName As String = "", Optional ByVal DateReference As String = "", Optional ByVal Bands As String = "") As Boolean
        ThemeNewRaster = False
        Dim SplitString() As String
        Dim ViewPortion, ThemeRasterUnique, NewTheme As String
        Dim ConteggioThm, bn As Integer
        NewTheme = String.Empty
        RasterPath = Trim(RasterPath)
        RasterShortName = Trim(RasterShortName)
        DateReference = Trim(DateReference)
        If SilentMode Then
            If RasterPath = String.Empty Then Exit Function
            If Not File.Exists(RasterPath) Then Exit Function
        End If
        ' Redrawing is switched off here and switched back on only on interactive paths, so a
        ' silent call leaves it off.
        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW OFF")
        ' The placeholder number is the current count plus one: with 3 counted themes the
        ' placeholder is "#RASTER#4". Trim removes the leading space that Str gives positive
        ' numbers.
        ConteggioThm = Settings.GeneralThemes.CountThemes(False, True, True, False) + 1
        ThemeRasterUnique = "#RASTER#" + Trim(Str(ConteggioThm))
        ThemeNew(ThemeRasterUnique, False, ThemeType.SamplesLayer)
        'Load raster image
        Dim LastRaSTerConenctCommand As String = MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND")
        If Not SilentMode Then
            If Settings.InterfaceType = InterfaceType.FRA Then
                ' A cancelled dialog loads nothing; the emptiness check after this block then
                ' deletes the placeholder.
                If fraLoadRaster.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                    Settings.GeneralThemes.Item(ThemeRasterUnique).LoadRaster(MainForm.ShArcMF, fraLoadRaster.txtFilename.Text, False, CStr(fraLoadRaster.Tag))
                    RasterShortName = fraLoadRaster.txtShortName.Text
                    If RasterShortName = String.Empty Then
                        ' The fallback short name is built from at most the first five characters
                        ' of the file's base name, for example "lands" from "landsat_2001.tif".
                        RasterShortName = GetRasterShortName(fraLoadRaster.txtFilename.Text, Path.GetFileNameWithoutExtension(fraLoadRaster.txtFilename.Text).Substring(0, Math.Min(5, Path.GetFileNameWithoutExtension(fraLoadRaster.txtFilename.Text).Length)), False)
                    End If
                    If fraLoadRaster.chkDateReference.Checked Then
                        DateReference = fraLoadRaster.dtDateReference.Value.ToShortDateString
                    Else
                        DateReference = String.Empty
                    End If
                End If
                If fraLoadRaster.Visible Then
                    fraLoadRaster.Close()
                End If
            Else
                ' If the load command fails, the handler shows a message, runs the command once
                ' more and resumes at the line after the failing one.
                On Error GoTo ERR_ERR
                MainForm.ShArcMF.DoCommandID(CMD_RASTERLOAD)
                On Error GoTo 0
                ' Portion and band choice are read back from the component after its own load
                ' dialog.
                Settings.GeneralThemes.Item(ThemeRasterUnique).Portion = MainForm.ShArcMF.TNLrequest("RASTER_PORTION")
                Settings.GeneralThemes.Item(ThemeRasterUnique).ChosenBands = MainForm.ShArcMF.TNLrequest("LOADRASTER_TRANSLATE")
            End If
        Else
            ' A band list is passed to LoadRaster as a "-TRANSLATE" argument.
            If Bands <> String.Empty Then
                Settings.GeneralThemes.Item(ThemeRasterUnique).LoadRaster(MainForm.ShArcMF, RasterPath, False, "", "-TRANSLATE " & Bands, False)
            Else
                Settings.GeneralThemes.Item(ThemeRasterUnique).LoadRaster(MainForm.ShArcMF, RasterPath)
            End If
            If RasterShortName = String.Empty Then
                RasterShortName = GetRasterShortName(RasterPath, Path.GetFileNameWithoutExtension(RasterPath).Substring(0, Math.Min(5, Path.GetFileNameWithoutExtension(RasterPath).Length)), False)
            End If
        End If
        ' Nothing was loaded when the theme has no raster name and the connection command is empty
        ' or unchanged, so the placeholder is removed.
        If Trim(MainForm.ShArcMF.TNLrequest("THEME_RASTERNAME " + ThemeRasterUnique)) = String.Empty And _
                        (Trim(MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND")) = String.Empty Or MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND") = LastRaSTerConenctCommand) Then
            'Non è stato caricato nulla
            ThemeDelete(ThemeRasterUnique)
            If Not SilentMode Then
                MainInterface.SetActiveTheme(ThemeActivationType.ByCombo, , True, True, True, True)
                MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
            End If
            Exit Function
        End If
        ' Reached when there is no raster name but the connection command has changed; the user's
        ' answer decides whether the placeholder is kept.
        If Trim(MainForm.ShArcMF.TNLrequest("THEME_RASTERNAME " + ThemeRasterUnique)) = String.Empty And Not MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND") = String.Empty Then
            If MsgBox("Have you selected an RDE layer ?", vbYesNo) = vbNo Then
                ThemeDelete(ThemeRasterUnique)
                If Not SilentMode Then
                    MainInterface.SetActiveTheme(ThemeActivationType.ByCombo, , True, True, True, True)
                    MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                End If
                Exit Function
            End If
        End If
        ' A path picked in a dialog is recovered from the raster name of the theme.
        If RasterPath = String.Empty Then
            RasterPath = MainForm.ShArcMF.TNLrequest("THEME_RASTERNAME " + ThemeRasterUnique)
        End If
        ViewPortion = String.Empty
        If RasterPath <> "" Then
            ViewPortion = "RASTER"
        End If
        ' The connection command is split on pipes, and field 5 is taken as the source path. A
        ' matching base name, or no raster path at all, marks the load as RDE.
        If Trim(MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND")) <> "" Then
            SplitString = Split(MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND"), "|")
            If Path.GetFileNameWithoutExtension(RasterPath) = Path.GetFileNameWithoutExtension(SplitString(5)) Then
                ViewPortion = "RDE"
            ElseIf RasterPath = "" Then
                ViewPortion = "RDE"
            End If
        End If
        ' RASTER themes become samples layers, and RDE themes become extra layers whose Path holds
        ' the whole connection command. Any other outcome only deletes the placeholder.
        Select Case ViewPortion
            Case "RASTER"
                HistoryMemo("Loaded raster " + RasterPath)
                NewTheme = Path.GetFileNameWithoutExtension(RasterPath)
                ConteggioThm = 0
                ' Name clashes take an underscore counter: if "dem" exists, the theme becomes
                ' "dem_1".
                Do While Settings.GeneralThemes.ListThemes.ContainsKey(NewTheme)
                    ConteggioThm += 1
                    NewTheme = Path.GetFileNameWithoutExtension(RasterPath) + "_" + CStr(ConteggioThm)
                Loop
                ThemeRename(ThemeRasterUnique, NewTheme)
                Settings.GeneralThemes.Item(NewTheme).Path = RasterPath
                Settings.GeneralThemes.Item(NewTheme).ThemeType = GeoVISpro.ThemeType.SamplesLayer
            Case "RDE"
                SplitString = Split(MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND"), "|")
                RasterPath = SplitString(5)
                HistoryMemo("Loaded Raster/RDE " + RasterPath)
                NewTheme = Path.GetFileNameWithoutExtension(RasterPath)
                ConteggioThm = 0
                Do While Settings.GeneralThemes.ListThemes.ContainsKey(NewTheme)
                    ConteggioThm += 1
                    NewTheme = Path.GetFileNameWithoutExtension(RasterPath) + "_" + CStr(ConteggioThm)
                Loop
                ThemeRename(ThemeRasterUnique, NewTheme)
                Settings.GeneralThemes.Item(NewTheme).Path = MainForm.ShArcMF.TNLrequest("RADEX_CONNECT_COMMAND")
                Settings.GeneralThemes.Item(NewTheme).ThemeType = GeoVISpro.ThemeType.ExtraLayer
                Settings.GeneralThemes.Item(NewTheme).Portion = MainForm.ShArcMF.TNLrequest("THEME_RADEX_THEME |" + NewTheme + "|")
            Case Else
                ThemeDelete(ThemeRasterUnique)
        End Select
        ' A short name is first requested with True, then retried with False if that returns
        ' empty. Both requests use at most five characters of the theme name.
        If RasterShortName = String.Empty Then
            RasterShortName = GetRasterShortName(RasterPath, Path.GetFileName(NewTheme).Substring(0, Math.Min(5, Path.GetFileName(NewTheme).Length)), True)
            If RasterShortName = String.Empty Then
                RasterShortName = GetRasterShortName(RasterPath, Path.GetFileName(NewTheme).Substring(0, Math.Min(5, Path.GetFileName(NewTheme).Length)), False)
            End If
        End If
        Settings.GeneralThemes.Item(NewTheme).ShortName = RasterShortName
        ' When no date was given or chosen, it is derived from the theme name.
        If DateReference = String.Empty Then
            DateReference = GetRasterDataReference(Path.GetFileName(NewTheme))
        End If
        Settings.GeneralThemes.Item(NewTheme).DateReference = DateReference
        ' Extents are rounded by the shared utility before they are stored.
        Settings.GeneralThemes.Item(NewTheme).Extents = QUARELIO.Utilities.ExtentsRound(MainForm.ShArcMF.TNLrequest("THEME_EXTENT |" + NewTheme + "|"), " ", -1)
        MainInterface.SetActiveTheme(ThemeActivationType.ByCombo, , True, True, True, True)
        'Visibility
        For bn = 0 To 3
            If bn = ActiveViewIndex() Then
                ComponentSetVisibility(bn, NewTheme, VisibilityCompTypeSet.RasterHideOther, True)
            Else
                If Settings.GeneralThemes.CountThemes(, True, True) > 1 Then
                    MainForm.ShArcMultiViewerMain.Item(bn).Item(NewTheme).InternalObjects.RasterVisible = False
                Else
                    MainForm.ShArcMultiViewerMain.Item(bn).Item(NewTheme).InternalObjects.RasterVisible = True
                End If
            End If
        Next
        ' Interactive loads restore redrawing, zoom to the new theme and refresh every view.
        If Not SilentMode Then
            MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
            MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" + NewTheme + "|")
            MainForm.ShArcMultiViewerMain.Refresh()
        End If
        ThemeNewRaster = True
        Exit Function
' Reached only through the handler set before the component's load command.
ERR_ERR:
        MsgBox(My.Resources.ErrorRasterUseShift, vbOKOnly + vbExclamation)
        MainForm.ShArcMF.DoCommandID(CMD_RASTERLOAD)
        ' Continues with the statement after the one that failed, which turns error handling back
        ' off.
        Resume Next
    End Function
End Module
End Namespace
