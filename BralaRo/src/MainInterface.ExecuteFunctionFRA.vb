' Routes the GeoVIS interface commands handled here to steps that build a project, load bundled or
' user-chosen VELMELIN legends, and map tree cover or forest land use change between two dated
' attributes of the current polygon layer. The two new-project commands run a fixed order: create
' the project, load and standardize the main polygon layer, attach a legend, then add rasters and
' reference layers. The branches share state through Settings, Theme.CurTheme, Pro.VELMELIN and
' the map control on MainForm, which they drive with TNLexecute text commands. Change maps
' override the layer's legend until FRAWresetVelmelinLegend restores the VELMELIN one.
Option Explicit On
Option Compare Text

Imports BralaRo.VELMELIN.SHOmanagement
Imports BralaRo.VELMELIN.OutputDefaultValues
Imports QUARELIO.QuarelioStrings
Imports QUARELIO.AudioUtilities
Imports QUARELIO.QuarelioFileNames
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS
Imports BralaRo.GeoVIS.Servizio
Imports BralaRo.FRA.MainProcedures

Partial Module MainInterface

    'Used to manage interface commands run only by the GeoVIS main interface
    Public Function ExecuteFunction_FRA(ByVal Cmd As String) As String 'Funzioni di GeoVIS

        'Variable declaration
        Dim FileDir As String = String.Empty, DbEdbSource As String = String.Empty
        ' Only the fixed-legend commands set ShpDef and ShdDef. ShdDef is the bundled .sho in
        ' DirSupport and ShpDef is its copy one folder up. DbEdbSource and FileDir pair the same
        ' way for the .dat source and its .mdb copy.
        Dim ShpDef As String, ShdDef As String, FieldTemp As String
        ' FileTemp and LegName are reused as the name argument of LCCSloadLegendFromFile in
        ' several branches. FieldTemp serves as a path holder and as a loop variable in the
        ' folder-based project command.
        Dim FileTemp As String, LegName As String

        ' The function returns String, so this sets the implicit return value to "False", which is
        ' what Exit Function hands back. Every Return True or Return False below is likewise
        ' converted to "True" or "False".
        ExecuteFunction_FRA = False

        ' Option Compare Text makes these Case matches ignore letter case, so "frawnewproject"
        ' selects the same branch as "FRAWnewProject".
        Select Case Cmd

            ' Interactive project creation runs in this order: a new project, the main polygon
            ' layer from a chosen shapefile, an optional VELMELIN legend, rasters through the
            ' reference manager, then a save.
            Case "FRAWnewProject"
                Cursor.Current = Cursors.WaitCursor
                ' If NewProject reports failure, the cursor is restored and the command ends
                ' before anything else in the branch runs.
                If Project.NewProject(True) = False Then
                    Cursor.Current = Cursors.Default
                    Return True
                End If

                'Setup layout
                SetActiveTheme(DichiarazioniGeoVIS.ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True)

                'Load administrative limits
                MainForm.OpenFileDialog1.Filter = My.Resources.FilterShapefile
                ' Cancelling the shapefile dialog ends the whole command, so no legend, raster or
                ' save step runs without a main layer.
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.Title = My.Resources.ToolMadCatSegmentationLoad
                MainForm.OpenFileDialog1.FileName = "*.shp"
                If MainForm.OpenFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Return True
                Else
                    If Not IO.File.Exists(MainForm.OpenFileDialog1.FileName) Then
                        MsgBox(My.Resources.ErrorFileNotFound & ": " & MainForm.OpenFileDialog1.FileName)
                        Return True
                    Else
                        ' The folder is stored under Interface/LastOpenedFolder, the same key the
                        ' folder-based command reads as its starting path.
                        SaveSetting("Interface", "LastOpenedFolder", IO.Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))
                        ' The layer name and the file path are each wrapped in pipes inside the
                        ' TNL command string, and POLYGON gives the feature type.
                        MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & MainForm.OpenFileDialog1.FileName & "| POLYGON")

                        ' Attribute (.att) and legend (.sho) files are looked for beside the
                        ' shapefile by swapping the extension. For example, C:\maps\zone.shp leads
                        ' to C:\maps\zone.att and C:\maps\zone.sho, and each is loaded only when
                        ' it exists.
                        If IO.File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att")) Then
                            MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerMain & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".att") & "| POLYGON")
                        End If
                        If IO.File.Exists(Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".sho")) Then
                            MainForm.ShArcMF.TNLexecute("THEME_LOADLEGEND |" & Settings.LayerMain & "| |" & Replace(MainForm.OpenFileDialog1.FileName, ".shp", ".sho") & "| POLYGON")
                        End If

                        ' This runs only after the file-existence check passed, so a missing file
                        ' is never recorded as the main layer's path.
                        Settings.GeneralThemes.Item(Settings.LayerMain).Path = MainForm.OpenFileDialog1.FileName
                    End If
                    ' This command always standardizes as land cover ("LC"). The folder-based
                    ' command instead lets the user pick LC, LU or EXISTING.
                    FRAstandardizeStructure(Settings.LayerMain, "LC")
                    HistoryMemo("Loaded shapefile " & MainForm.OpenFileDialog1.FileName & " (" & Settings.LayerMain & ")")
                End If

                ''Load or create VELMELIN legend
                MainForm.OpenFileDialog1.Filter = My.Resources.FilterVelmelinLegend
                ' The legend step is optional: closing this dialog without OK skips the legend and
                ' goes straight to the raster step.
                MainForm.OpenFileDialog1.CheckFileExists = True
                MainForm.OpenFileDialog1.Title = My.Resources.ToolLegendOpenVELMELINStyleLegend
                MainForm.OpenFileDialog1.FileName = "*.mdb"
                If MainForm.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    SaveSetting("Interface", "LastOpenedFolder", IO.Path.GetDirectoryName(MainForm.OpenFileDialog1.FileName))
                    LegName = MainForm.OpenFileDialog1.FileName
                    FileTemp = ""
                    With MainForm
                        ' The loader works on the chosen .mdb for the current theme, receives
                        ' FileTemp empty as its name argument, and reports its outcome as a
                        ' DialogResult.
                        Select Case BralaRo.VELMELIN.LegendSelection.LCCSloadLegendFromFile(.ShArcMF, LegName, FileTemp, Theme.CurTheme)
                            Case Windows.Forms.DialogResult.Cancel
                                ' Cancelling the legend clears the VELMELIN path and name. It also
                                ' ends the command before the raster dialog and the save.
                                Pro.VELMELIN.LCCSpath = String.Empty : Pro.VELMELIN.LCCSlegendName = String.Empty
                                Return True
                            ' On OK the symbology is loaded from the default .sho path, the
                            ' theme's fill type is derived from that legend, the class collection
                            ' is reloaded and the VELMELIN windows are rebuilt. Each successful
                            ' legend load in this function runs these four calls in this order.
                            Case Windows.Forms.DialogResult.OK
                                Call LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, BralaRo.VELMELIN.SHOmanagement.SHOdefaultPath(True))
                                Settings.GeneralThemes.Item(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                                Call BralaRo.VELMELIN.ClassCollection.ClassCollectionReloadFromFile()
                                Call BralaRo.VELMELIN.WindowManagement.WindowFullRebuild("", "", True)
                            ' Any other result leaves the project without a VELMELIN legend but
                            ' lets the command carry on.
                            Case Else
                        End Select
                    End With
                End If
                Theme.ThemeNewRaster(False)

                'Load raster
                madReferenceManager.ShowDialog(MainForm)

                'Zoom and refresh
                MainForm.ShArcMF.TNLexecute("ZOOM_PROJECT")
                ' The view is redrawn after zooming to the full project extent, so the newly
                ' loaded layers are shown.
                MainForm.ShArcMultiViewerMain.Refresh()

                ' The project is marked unmodified only when the save succeeds; a failed save
                ' leaves the modified flag as it was.
                If Project.SaveGeoVisProject() = True Then SetProjectModified(False)
                Cursor.Current = Cursors.Default

            ' Project creation from a folder: madProjectByFolder, primed with the chosen folder
            ' path, supplies the project name, segmentation file, legend option and the checked
            ' raster and reference files, which are then all loaded in one pass.
            Case "FRAWnewProjectByFolder"

                'Variable declaration
                Dim FBD As New FolderBrowserDialog

                With FBD
                    'Filter settings
                    .RootFolder = Environment.SpecialFolder.Desktop
                    ' The browser starts at the folder last stored under
                    ' Interface/LastOpenedFolder by either new-project command.
                    .SelectedPath = LoadSetting("Interface", "LastOpenedFolder", 0)
                    .Description = My.Resources.InfoSelectSourceDirectory
                    .ShowNewFolderButton = False
                    'Open dialog
                    If .ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Select
                    ' This line is reached only after OK. A cancelled folder dialog has already
                    ' left through Exit Select to the final Return True, without storing anything.
                    SaveSetting("Interface", "LastOpenedFolder", .SelectedPath)
                    madProjectByFolder.txtDir.Text = .SelectedPath
                    'Open madProjectByFolder
                    If madProjectByFolder.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                        'Setup
                        Cursor.Current = Cursors.WaitCursor
                        MainForm.StatusMessage.Text = My.Resources.InfoMakingNewProject ' "Making a new project..."
                        'Load images and winchip data
                        FieldTemp = Trim(madProjectByFolder.txtName.Text)
                        ' The project takes its name from the dialog's trimmed name box, and a
                        ' failed NewProject ends the command.
                        If Project.NewProject(True, FieldTemp) = False Then Return True
                        ' With no segmentation file chosen, the main layer is neither loaded nor
                        ' activated, and the legend, raster and reference steps still run.
                        If Trim(madProjectByFolder.cmbSegmentation.Text) <> String.Empty Then
                            'Load shapefile
                            FieldTemp = .SelectedPath & "\" & Trim(madProjectByFolder.cmbSegmentation.Text)
                            If IO.File.Exists(FieldTemp) Then
                                MainForm.StatusMessage.Text = My.Resources.InfoLoadingSegmentation & .SelectedPath
                                MainForm.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & FieldTemp & "| POLYGON")

                                ' Unlike the interactive command, only attributes are looked for
                                ' beside the shapefile here, not a .sho legend.
                                If IO.File.Exists(Replace(FieldTemp, ".shp", ".att")) Then
                                    MainForm.ShArcMF.TNLexecute("THEME_LOADATTRIBUTES |" & Settings.LayerMain & "| |" & Replace(FieldTemp, ".shp", ".att") & "| POLYGON")
                                End If

                                Settings.GeneralThemes.Item(Settings.LayerMain).Path = FieldTemp

                                ' The radio buttons pick the standard structure: land cover gives
                                ' "LC", land use gives "LU", and any other choice gives
                                ' "EXISTING".
                                If madProjectByFolder.radLandCover.Checked = True Then
                                    FRAstandardizeStructure(Settings.LayerMain, "LC")
                                ElseIf madProjectByFolder.radLandUse.Checked = True Then
                                    FRAstandardizeStructure(Settings.LayerMain, "LU")
                                Else
                                    FRAstandardizeStructure(Settings.LayerMain, "EXISTING")
                                End If

                            End If
                            ' Activation is sent whenever a segmentation name was given, including
                            ' when the named file was not found.
                            MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerMain & "|")
                        End If

                        'Load VELMELIN legend
                        If madProjectByFolder.radCustom.Checked = True Then
                            ' The custom option needs a non-empty legend path. An empty box, or a
                            ' path to a missing file, leaves the project without a VELMELIN legend
                            ' and moves on to the rasters.
                            If Trim(madProjectByFolder.txtLegend.Text) <> String.Empty Then
                                FieldTemp = Trim(madProjectByFolder.txtLegend.Text)
                                MainForm.StatusMessage.Text = My.Resources.InfoSettingLegend & FieldTemp
                                If IO.File.Exists(FieldTemp) = False Then
                                Else
                                    FileTemp = ""
                                    With MainForm
                                        Select Case BralaRo.VELMELIN.LegendSelection.LCCSloadLegendFromFile(.ShArcMF, FieldTemp, FileTemp, Theme.CurTheme)
                                            Case Windows.Forms.DialogResult.Cancel : Pro.VELMELIN.LCCSpath = String.Empty : Pro.VELMELIN.LCCSlegendName = String.Empty : GoTo NextStep
                                            Case Windows.Forms.DialogResult.OK
                                                Call LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, BralaRo.VELMELIN.SHOmanagement.SHOdefaultPath(True))
                                                Settings.GeneralThemes.Item(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                                                Call BralaRo.VELMELIN.ClassCollection.ClassCollectionReloadFromFile()
                                                Call BralaRo.VELMELIN.WindowManagement.WindowFullRebuild("", "", True)
                                            Case Else : GoTo NextStep
                                        End Select
                                    End With
' Both the Cancel and the other-result branches jump here, which only skips to the end of the
' custom-legend block.
NextStep:
                                End If
                            End If
                        ElseIf madProjectByFolder.radLandCover.Checked = True Then
                            MainForm.StatusMessage.Text = My.Resources.InfoSettingLegend ' "Setting legend..."
                            ' Built-in legends are loaded by calling this function recursively
                            ' with the matching legend command, so its file copy and legend load
                            ' run here too. The land use option takes the simple land use legend.
                            ExecuteFunction_FRA("FRAWopenLandCoverLegend")
                        ElseIf madProjectByFolder.radLandUse.Checked = True Then
                            MainForm.StatusMessage.Text = My.Resources.InfoSettingLegend ' "Setting legend..."
                            ExecuteFunction_FRA("FRAWopenLandUseSimpleLegend")
                        End If

                        'Load rasters
                        For Each FieldTemp In madProjectByFolder.clbRaster.CheckedItems
                            ' Each checked entry is a file name relative to the folder.
                            ' Reassigning the For Each variable to the full path does not disturb
                            ' the enumeration of CheckedItems.
                            FieldTemp = .SelectedPath & "\" & FieldTemp
                            MainForm.StatusMessage.Text = My.Resources.InfoLoadingRaster & FieldTemp
                            With New RasterInfo(FieldTemp)
                                ' A raster whose RasterInfo reports a ColorDepth of 48 is added
                                ' twice, with bands "1 2 3" and "4 5 6". Each theme is named by a
                                ' band prefix plus the first two characters of the file name, so
                                ' ab_2010.tif gives themes 123ab and 456ab. The file name needs at
                                ' least two characters for Substring(0, 2).
                                If .ColorDepth = 48 Then
                                    Theme.ThemeNewRaster(True, FieldTemp, "123" & IO.Path.GetFileName(FieldTemp).Substring(0, 2), , "1 2 3")
                                    Theme.ThemeNewRaster(True, FieldTemp, "456" & IO.Path.GetFileName(FieldTemp).Substring(0, 2), , "4 5 6")
                                Else
                                    Theme.ThemeNewRaster(True, FieldTemp)
                                End If
                            End With
                        Next

                        'Load ancillary data
                        For Each FieldTemp In madProjectByFolder.clbReference.CheckedItems
                            ' Reference files are joined to the folder the same way as the
                            ' rasters, and each is added through ThemeNewReferenceFromFile.
                            FieldTemp = .SelectedPath & "\" & FieldTemp
                            MainForm.StatusMessage.Text = My.Resources.InfoLoadingReferenceLayer & FieldTemp
                            Theme.ThemeNewReferenceFromFile(FieldTemp)
                        Next

                        'Zoom and refresh
                        MainForm.ShArcMF.TNLexecute("APPLICATION_FLAGREDRAW ON")
                        ' Redraw is switched on and the view zoomed to the main layer only after
                        ' every layer has been added.
                        MainForm.ShArcMF.TNLexecute("ZOOM_THEME |" & Settings.LayerMain & "|")
                        HistoryMemo("New project by folder " & .SelectedPath & " (" & madProjectByFolder.txtName.Text & ")")
                        SetActiveTheme(DichiarazioniGeoVIS.ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True)
                        ' The new project is marked unmodified without being saved, unlike the
                        ' interactive command, which saves first.
                        SetProjectModified(False)

                        ' VELMELIN settings are applied only when a legend was actually loaded above.
                        If Pro.VELMELIN.IsLoaded = True Then Call ExecuteFunction_Base("LCCSchangeSettings")
                        Cursor.Current = Cursors.Default
                    End If
                End With

            ' This standardizes the current theme, not the main layer, as land cover; the next
            ' command does the same as land use.
            Case "FRAWstandardizeStructureLC"
                FRAstandardizeStructure(Theme.CurTheme, "LC")

            Case "FRAWstandardizeStructureLU"
                FRAstandardizeStructure(Theme.CurTheme, "LU")

            ' Each fixed legend ships as a .dat database and a .sho symbology in DirSupport. Both
            ' are copied one folder up, the .dat becoming an .mdb, and that .mdb copy is what the
            ' loader opens.
            Case "FRAWopenLandCoverLegend", "FRAWopenLandCoverAfricaLegend", "FRAWopenLandUseSimpleLegend", "FRAWopenLandUseFullLegend"

                Select Case Cmd
                    Case "FRAWopenLandCoverLegend"
                        ' For example, with DirSupport set to C:\App\Support, the source is
                        ' C:\App\Support\FRALandCover.dat and the copy is
                        ' C:\App\Support\..\LandCover.mdb, that is, C:\App\LandCover.mdb.
                        DbEdbSource = DichiarazioniGeoVIS.Settings.DirSupport & "\FRALandCover.dat"
                        FileDir = DichiarazioniGeoVIS.Settings.DirSupport & "\..\LandCover.mdb"
                        ShdDef = DichiarazioniGeoVIS.Settings.DirSupport & "\UserDefinedLegend_LandCover.sho"
                        ShpDef = DichiarazioniGeoVIS.Settings.DirSupport & "\..\UserDefinedLegend_LandCover.sho"
                    Case "FRAWopenLandCoverAfricaLegend"
                        DbEdbSource = DichiarazioniGeoVIS.Settings.DirSupport & "\FRALandCoverAfrica.dat"
                        FileDir = DichiarazioniGeoVIS.Settings.DirSupport & "\..\LandCoverAfrica.mdb"
                        ShdDef = DichiarazioniGeoVIS.Settings.DirSupport & "\UserDefinedLegend_LandCoverAfrica.sho"
                        ShpDef = DichiarazioniGeoVIS.Settings.DirSupport & "\..\UserDefinedLegend_LandCoverAfrica.sho"
                    Case "FRAWopenLandUseSimpleLegend"
                        DbEdbSource = DichiarazioniGeoVIS.Settings.DirSupport & "\FRALandUseSimple.dat"
                        FileDir = DichiarazioniGeoVIS.Settings.DirSupport & "\..\LandUseSimple.mdb"
                        ShdDef = DichiarazioniGeoVIS.Settings.DirSupport & "\UserDefinedLegend_LandUseSimple.sho"
                        ShpDef = DichiarazioniGeoVIS.Settings.DirSupport & "\..\UserDefinedLegend_LandUseSimple.sho"
                    Case "FRAWopenLandUseFullLegend"
                        DbEdbSource = DichiarazioniGeoVIS.Settings.DirSupport & "\FRALandUseFull.dat"
                        FileDir = DichiarazioniGeoVIS.Settings.DirSupport & "\..\LandUseFull.mdb"
                        ShdDef = DichiarazioniGeoVIS.Settings.DirSupport & "\UserDefinedLegend_LandUseFull.sho"
                        ShpDef = DichiarazioniGeoVIS.Settings.DirSupport & "\..\UserDefinedLegend_LandUseFull.sho"
                    Case Else
                        Interaction.Beep()
                        ' Exit Function returns the "False" set at the start of the function.
                        Exit Function
                End Select

                'Check selected file
                If Not IO.File.Exists(DbEdbSource) Then
                    ' Only the bundled .dat and .sho are required; their copies one folder up are
                    ' rebuilt from them on every run.
                    MsgBox(My.Resources.ErrorSetupProblems & ". " & My.Resources.ErrorFileNotFound & ": " & DbEdbSource, MsgBoxStyle.Critical)
                    Return True
                End If
                If Not IO.File.Exists(ShdDef) Then
                    MsgBox(My.Resources.ErrorSetupProblems & ". " & My.Resources.ErrorFileNotFound & ": " & ShdDef, MsgBoxStyle.Critical)
                    Return True
                End If

                'Copy files from source
                Try
                    ' Existing copies are deleted first because File.Copy without the overwrite
                    ' flag throws when the target exists. Any error in the deletes or copies is
                    ' ignored, and loading goes on with whatever file is at FileDir.
                    If IO.File.Exists(FileDir) Then IO.File.Delete(FileDir)
                    IO.File.Copy(DbEdbSource, FileDir)
                    If IO.File.Exists(ShpDef) Then IO.File.Delete(ShpDef)
                    IO.File.Copy(ShdDef, ShpDef)
                Catch ex As Exception
                End Try

                'Load legend
                LegName = ""
                With MainForm
                    Select Case BralaRo.VELMELIN.LegendSelection.LCCSloadLegendFromFile(.ShArcMF, FileDir, LegName, Theme.CurTheme, True)
                        ' Cancel clears the VELMELIN path and legend name in the same way as the
                        ' new-project commands.
                        Case Windows.Forms.DialogResult.Cancel : Pro.VELMELIN.LCCSpath = String.Empty : Pro.VELMELIN.LCCSlegendName = String.Empty
                        Case Windows.Forms.DialogResult.OK
                            ' On OK the VELMELIN tool windows are reset before the usual sequence
                            ' of symbology load, fill type, class reload and window rebuild.
                            Call BralaRo.VELMELIN.WindowManagement.WindowToolsReset()
                            Call LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.VelmelinSingle, BralaRo.VELMELIN.SHOmanagement.SHOdefaultPath(True))
                            Settings.GeneralThemes.Item(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                            Call BralaRo.VELMELIN.ClassCollection.ClassCollectionReloadFromFile()
                            Call BralaRo.VELMELIN.WindowManagement.WindowFullRebuild("", "", True)
                        Case Else
                    End Select
                End With

            ' This needs polygons in the main layer and a loaded VELMELIN legend. If either is
            ' missing, a message is shown and the command ends with "True".
            Case "FRAWresetVelmelinLegend"

                'Check shapefile
                If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.MainLayer) <= 0 Then MsgBox(My.Resources.ErrorNoObjectInCurrentLayer) : Return True

                'Load VELMELIN legend
                If Not Pro.VELMELIN.IsLoaded Then
                    QUARELIO.AudioUtilities.Beep()
                    MsgBox(My.Resources.ErrorVelmelinNotNoLegendDefined) : Return True
                Else
                    ' The legend is reloaded from the .sho beside the legend file. This restores
                    ' the VELMELIN symbology after a change map has replaced it.
                    LoadLegendSHO(Theme.CurTheme, DichiarazioniGeoVIS.FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLastLegendType, BralaRo.VELMELIN.SHOmanagement.SHObesideLegendPath)
                    ' After the legend is restored, the main layer's tooltips are reset, dropping
                    ' the attributes added by the change maps. The VELMELIN settings are then
                    ' reapplied and the fill type is derived again before the redraw.
                    MainForm.ShArcMF.TNLexecute("THEME_TOOLTIPS_RESET |" & DichiarazioniGeoVIS.Settings.LayerMain & "| POLYGON")
                    Pro.VELMELIN.ApplySettings(MainForm.ShArcMF, Theme.CurTheme)
                    Settings.GeneralThemes.Item(Theme.CurTheme).FillType = LegendSetFillTypeFromLegend(Theme.CurTheme)
                    MainForm.ShArcMultiViewerMain.Refresh()
                End If

            ' The main layer is made active and the base MCMLhighlightChanges command marks the
            ' changes. An empty current layer returns "False" instead of "True".
            Case "FRAWshowChanges"

                'Check number of objects
                If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current) < 1 Then
                    MsgBox(My.Resources.ErrorNoObjectInCurrentLayer, 48)
                    Return False
                Else
                    'Standard initialization
                    SetActiveTheme(DichiarazioniGeoVIS.ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True)
                    'Check changes
                    ExecuteFunction_Base("MCMLhighlightChanges")
                    Return True
                End If

            Case "FRAWhideChanges"
                ExecuteFunction_MadCat("MCMLhideChanges")
                ' Hiding changes ends by reapplying the VELMELIN legend, which undoes the override
                ' legend loaded by the show commands.
                ExecuteFunction_FRA("FRAWresetVelmelinLegend")

            ' The six change maps share one flow: the user picks a start and an end attribute in
            ' fraDeforestation, a formula column coding each polygon as a small integer is rebuilt
            ' on the current theme, and an override legend keyed to that column is shown.
            Case "FRAWshowTreeCoverChanges", "FRAWshowTreeCoverNew", "FRAWshowTreeCoverLost", "FRAWshowForestLandUseChanges", "FRAWshowForestLandUseNew", "FRAWshowForestLandUseLost"

                'Variable declaration
                Dim Map2useClass As String, ClassList As String = String.Empty
                Dim FrmStart As String, FrmEnd As String
                Dim MapYearStart As String, MapYearEnd As String, ThmTemp As String
                Dim LegOver As String

                'Check number of objects
                If Theme.ThemeNumPolygons(DichiarazioniGeoVIS.ThemeType.Current) < 1 Then
                    MsgBox(My.Resources.ErrorNoObjectInCurrentLayer, MsgBoxStyle.Exclamation)
                    Return False
                End If

                'Set dialog
                fraDeforestation.Text = My.Resources.InfoSetComparisonCriteria

                'Setup
                Select Case Cmd
                    Case "FRAWshowTreeCoverChanges", "FRAWshowTreeCoverNew", "FRAWshowTreeCoverLost"
                        ' If ResetWindow fails, a message is shown and the command ends. ClassList
                        ' holds the single class code the formulas test at both dates: 10 for the
                        ' tree cover maps and 11 for the land use maps.
                        If Not fraDeforestation.ResetWindow("LC") Then MsgBox(My.Resources.ErrorNoStandardLandCoverAttributeFound, 48) : Return True
                        fraDeforestation.radLandCover.Checked = True
                        ClassList = "10" 'forest or woodland
                    Case "FRAWshowForestLandUseChanges", "FRAWshowForestLandUseNew", "FRAWshowForestLandUseLost"
                        If Not fraDeforestation.ResetWindow("LU") Then MsgBox(My.Resources.ErrorNoStandardLandUseAttributeFound, 48) : Return True
                        fraDeforestation.radLandUse.Checked = True
                        ClassList = "11" 'forest
                End Select

                'Visualize fraDeforestation
                If fraDeforestation.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then

                    'Setup
                    Map2useClass = String.Empty : LegOver = String.Empty
                    ' NameArray and YearArray are read one past the combo index, so the first
                    ' combo entry maps to element 1. An empty attribute name for either date beeps
                    ' and ends the command.
                    FrmStart = fraDeforestation.NameArray(fraDeforestation.cmbStart.SelectedIndex + 1)
                    FrmEnd = fraDeforestation.NameArray(fraDeforestation.cmbEnd.SelectedIndex + 1)
                    If FrmStart = String.Empty Or FrmEnd = String.Empty Then
                        Interaction.Beep()
                        Return True
                    Else
                        Cursor.Current = Cursors.WaitCursor
                    End If
                    ' Only the last two characters of each year are kept, so 2005 and 2010 give 05
                    ' and 10 and a column named TCC_05_10. A year string shorter than two
                    ' characters makes Substring throw.
                    MapYearStart = fraDeforestation.YearArray(fraDeforestation.cmbStart.SelectedIndex + 1)
                    MapYearStart = MapYearStart.Substring(MapYearStart.Length - 2, 2)
                    MapYearEnd = fraDeforestation.YearArray(fraDeforestation.cmbEnd.SelectedIndex + 1)
                    MapYearEnd = MapYearEnd.Substring(MapYearEnd.Length - 2, 2)
                    Select Case Cmd
                        Case "FRAWshowTreeCoverChanges" : Map2useClass = "TCC_" & MapYearStart & "_" & MapYearEnd
                        Case "FRAWshowTreeCoverNew" : Map2useClass = "TCN_" & MapYearStart & "_" & MapYearEnd
                        Case "FRAWshowTreeCoverLost" : Map2useClass = "TCL_" & MapYearStart & "_" & MapYearEnd
                        Case "FRAWshowForestLandUseChanges" : Map2useClass = "FUC_" & MapYearStart & "_" & MapYearEnd
                        Case "FRAWshowForestLandUseNew" : Map2useClass = "FUN_" & MapYearStart & "_" & MapYearEnd
                        Case "FRAWshowForestLandUseLost" : Map2useClass = "FUL_" & MapYearStart & "_" & MapYearEnd
                    End Select
                    ' ThmTemp fixes the theme name once, so every command below targets the same
                    ' theme.
                    ThmTemp = Theme.CurTheme

                    'Execute command
                    Cursor.Current = Cursors.WaitCursor
                    ' The tooltips are rebuilt to show the start and end attributes; the new
                    ' column is added to them only after it exists.
                    MainForm.ShArcMF.TNLexecute("THEME_TOOLTIPS_RESET |" & ThmTemp & "| POLYGON")
                    MainForm.ShArcMF.TNLexecute("THEME_TOOLTIPS_ADD |" & ThmTemp & "| POLYGON " & FrmStart)
                    MainForm.ShArcMF.TNLexecute("THEME_TOOLTIPS_ADD |" & ThmTemp & "| POLYGON " & FrmEnd)
                    Select Case Cmd
                        Case "FRAWshowTreeCoverChanges"
                            ' Dropping the column before adding it means rerunning with the same
                            ' two dates rebuilds it from the current attribute values.
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' Changes coding: class at both dates gives 1, class only at the start
                            ' gives 3, class only at the end gives 2, and neither gives 0. With
                            ' ClassList 10, a start of 10 and an end of 4 give 3. The trailing "1
                            ' 1 0" is passed unchanged to ADDITEM_FORMULA.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " == " & ClassList & " , 1 , 3 ) , if( " & FrmEnd & " == " & ClassList & " , 2 , 0 ))| 1 1 0")
                            ' The override legend is written to DirTemp under the column name, for
                            ' example TCC_05_10_OVER.sho, and is derived from a default legend in
                            ' DirSupport with the new column as its attribute.
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLCchangesTreeCover.sho", LegOver, Map2useClass)
                        Case "FRAWshowTreeCoverNew"
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' New coding: class at both dates gives 1, class only at the end gives
                            ' 2, and class only at the start or at neither date gives 0.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " == " & ClassList & " , 1 , 0 ) , if( " & FrmEnd & " == " & ClassList & " , 2 , 0 ))| 1 1 0")
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLCnewTreeCover.sho", LegOver, Map2useClass)
                        Case "FRAWshowTreeCoverLost"
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' Lost coding: class at the start but not at the end gives 2, class at
                            ' both dates gives 1, and no class at the start gives 0 whatever the
                            ' end value.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " != " & ClassList & " , 2 , 1 ) , 0)| 1 1 0")
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLClostTreeCover.sho", LegOver, Map2useClass)
                        Case "FRAWshowForestLandUseChanges"
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' This uses the same coding as the tree cover changes map, tested
                            ' against land use class 11.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " == " & ClassList & " , 1 , 3 ) , if( " & FrmEnd & " == " & ClassList & " , 2 , 0 ))| 1 1 0")
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLUchangesForest.sho", LegOver, Map2useClass)
                        Case "FRAWshowForestLandUseNew"
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' This uses the same coding as the tree cover new map, tested against
                            ' land use class 11.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " == " & ClassList & " , 1 , 0 ) , if( " & FrmEnd & " == " & ClassList & " , 2 , 0 ))| 1 1 0")
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLUnewForest.sho", LegOver, Map2useClass)
                        Case "FRAWshowForestLandUseLost"
                            MainForm.ShArcMF.TNLexecute("DROPITEM |" & ThmTemp & "| POLYGON " & Map2useClass)
                            ' This uses the same coding as the tree cover lost map, tested against
                            ' land use class 11.
                            MainForm.ShArcMF.TNLexecute("ADDITEM_FORMULA |" & ThmTemp & "| POLYGON " & Map2useClass & " |if( " & FrmStart & " == " & ClassList & " , if( " & FrmEnd & " != " & ClassList & " , 2 , 1 ) , 0)| 1 1 0")
                            LegOver = Settings.DirTemp & Map2useClass & "_OVER.sho"
                            LegendChangeAttribute(Settings.DirSupport & "DefaultFraLUlostForest.sho", LegOver, Map2useClass)
                    End Select
                    ' The new column joins the tooltips only here, after ADDITEM_FORMULA has
                    ' created it.
                    MainForm.ShArcMF.TNLexecute("THEME_TOOLTIPS_ADD |" & ThmTemp & "| POLYGON " & Map2useClass)
                    ' The override legend is loaded as a standard legend rather than an VELMELIN one.
                    ' FRAWresetVelmelinLegend is what brings back the VELMELIN symbology afterwards.
                    LoadLegendSHO(ThmTemp, DichiarazioniGeoVIS.FeatureType.Polygons, BralaRo.VELMELIN.General.VELMELINLegendType.StandardSingle, LegOver)
                    MainForm.ShArcMultiViewerMain.Refresh()
                    Cursor.Current = Cursors.Default
                End If
                ' The dialog is closed whether or not it returned OK.
                fraDeforestation.Close()

            ' ResetInterfaccia prepares the reclassification dialog for the current theme. When it
            ' returns False, no attribute is available and the command ends with a message.
            Case "FRAWcover2use"

                'Select column and perform reclassification
                If genReclassTableValue.ResetInterfaccia(Theme.CurTheme, 2) Then
                    ' The land use attribute from the VELMELIN settings is preselected when one is
                    ' defined. Otherwise the dialog keeps its own default.
                    If Pro.VELMELIN.GetCode(BralaRo.LCCSsettings.LCCSsettingType.Use) <> String.Empty Then
                        genReclassTableValue.cmbAttribute.Text = Pro.VELMELIN.GetCode(BralaRo.LCCSsettings.LCCSsettingType.Use)
                    End If
                    ' The OK button starts disabled. The result of ShowDialog is not acted on
                    ' here, and the dialog is closed either way.
                    genReclassTableValue.btOK.Enabled = False
                    If genReclassTableValue.ShowDialog(MainForm) = Windows.Forms.DialogResult.OK Then
                    End If
                    genReclassTableValue.Close()
                Else
                    QUARELIO.AudioUtilities.Beep()
                    MsgBox(My.Resources.ErrorNoAttributeAvailable)
                    Return True
                End If

            ' An unrecognised command returns "False".
            Case Else
                Return False

        End Select

        ' Every handled branch that has not already returned ends here with "True".
        Return True

    End Function

End Module
