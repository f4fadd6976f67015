' Wraps the project lifecycle operations of Pro.Projects (new, close, load, save) and keeps the
' application's Settings, menus and main window in step with their results. Each entry point first
' runs the solid-fill display action and checks its menu item, then passes the multi-viewer, the
' macro TNL, the legend type and the VELMELIN legend path to the matching Pro.Projects call. When
' New, Load or Save succeed they route through InitProjectInterface, which stores the project
' path, rewrites the window title and clears zoom history. Load and Save also record an existing
' project file as the last loaded one and clear the modified flag. Option Compare Text makes
' string comparisons here case-insensitive, including the ".mdb" extension test.
Option Compare Text

Imports GeoVISpro
Imports BralaRo.VELMELIN

Namespace GeoVIS
Module Project

#Region "Procedure auxiliare progetti"

    ''' <summary>
    ''' Gestisce la procedure per l'inizializzazione di un nuovo progetto
    ''' </summary>
    ''' <param name="FlagAskUserSave">Se Vero chiede all'utente il path di salvataggio del progetto</param>
    ''' <param name="ForcedProjectNewPath">Utilizzo interno per forzare il percorso atteso del progetto</param>
    ''' <returns>True se il nuovo progetto è stato inizializzato</returns>
    Public Function NewProject(Optional ByVal FlagAskUserSave As Boolean = True, Optional ByVal ForcedProjectNewPath As String = "", Optional ByVal FlagSilent As Boolean = False) As Boolean
        ' RetBool is only assigned in the success branch, so the failure path returns its default
        ' False.
        Dim ret As String, RetBool As Boolean
        ExecuteFunction_MadCat("MCMLfillSolidNormOutline")
        ToolMenuCheck("MCMLfillSolidNormOutline")
        ret = Pro.Projects.NewProject(Settings.ProjectPath, MainForm.ShArcMultiViewerMain, Settings.MacroTNL, VELMELINCurLegendType, LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName), FlagAskUserSave)
        Select Case ret
            ' An empty string from Pro.Projects.NewProject means no project was created; nothing
            ' is reset and the function falls through to RefreshInfo and returns False.
            Case String.Empty

            ' Any non-empty result counts as success; this branch returns True directly, so the
            ' RefreshInfo call after the Select is not reached.
            Case Else
                ' With a forced path such as "D:\Work\Alpha.prj", ProjectParent becomes "D:\Work"
                ' and ProjectFolder "D:\Work\Alpha".
                If ForcedProjectNewPath <> String.Empty Then
                    Settings.ProjectPath = Trim(ForcedProjectNewPath)
                    Settings.ProjectParent = System.IO.Path.GetDirectoryName(ForcedProjectNewPath)
                    Settings.ProjectFolder = System.IO.Path.GetDirectoryName(ForcedProjectNewPath) & "\" & System.IO.Path.GetFileNameWithoutExtension(ForcedProjectNewPath)
                Else
                    ' Without a forced path the project fields are cleared; InitProjectInterface
                    ' then keeps ProjectPath empty because it ignores blank paths, so the title
                    ' gets no project suffix.
                    Settings.ProjectPath = String.Empty
                    Settings.ProjectParent = String.Empty
                    Settings.ProjectFolder = String.Empty
                End If
                ' Clears the current ROI and CUR selections and disables those tools so nothing
                ' from the previous project stays active.
                Settings.ROIcurrent = String.Empty
                Settings.CURcurrent = String.Empty
                CurEnableTools(False)

                RetBool = InitProjectInterface(ForcedProjectNewPath)
                ' The legend type for the new project depends on whether a VELMELIN legend is
                ' currently loaded.
                If Pro.VELMELIN.IsLoaded Then
                    VELMELINCurLegendType = VELMELINLegendType.VelmelinSingle
                Else
                    VELMELINCurLegendType = VELMELINLegendType.StandardSingle
                End If
                ViewsResetCaption()
                SetProjectModified(False)
                ' The legend window is hidden, closed and disposed so the new project starts
                ' without the previous legend displayed.
                velmelinLegend.Hide()
                velmelinLegend.Close()
                velmelinLegend.Dispose()
                ' Checked again after the reset steps so the solid-fill item ends up as the
                ' checked display mode.
                ToolMenuCheck("MCMLfillSolidNormOutline")
                ' FlagSilent suppresses only the confirmation box; all reset steps still run.
                If FlagSilent = False Then
                    MsgBox(My.Resources.InfoProjectInitalized)
                End If
                Return True
        End Select
        RefreshInfo()
        Return RetBool
    End Function

    ''' <summary>
    ''' Gestisce la procedura di chiusura del progetto. Azzera la lista dei temi attivi.
    ''' </summary>
    ''' <returns>
    ''' True: chiusura avvenuta
    ''' False: chiusura non avvenuta
    ''' </returns>
    Public Function CloseProject() As Boolean
        Dim RetBool As Boolean
        ExecuteFunction_MadCat("MCMLfillSolidNormOutline")
        ToolMenuCheck("MCMLfillSolidNormOutline")
        ' Passes the main layer's current fill type, so Settings.LayerMain must name a theme
        ' present in GeneralThemes; the result is returned without resetting any local settings.
        RetBool = Pro.Projects.CloseProject(Settings.ProjectPath, MainForm.ShArcMultiViewerMain, Settings.MacroTNL, VELMELINCurLegendType, Settings.UseAdditionalSymbology, Settings.GeneralThemes.Item(Settings.LayerMain).FillType, LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName))
        Return RetBool
    End Function


    ''' <summary>
    '''Gestisce la procedura di apertura del progetto. In questa fase il progetto precedente viene 
    ''' automaticamente chiuso.
    ''' </summary>
    ''' <param name="ProjectToLoadPath">path progetto da aprire</param>
    ''' <returns>
    ''' True: apertura avvenuta
    ''' False: apertura non avvenuta
    ''' </returns>
    Public Function LoadGeoVisProject(ByVal ProjectToLoadPath As String, ByVal FlagAskWhatToLoad As Boolean, ByVal FlagAskToSaveOld As Boolean, Optional ByVal FlagSilent As Boolean = False) As Boolean

        Dim ThTemp As ThemesPRO.Theme, IdTh As Integer, RetBool As Boolean
        Dim FillTypeTemp As FillType

        ' Captures the viewer layout before loading so a layout change made by the loaded project
        ' can be detected afterwards.
        Dim TT As MultiViewerMode = MainForm.ShArcMultiViewerMain.ViewMode

        Cursor.Current = Cursors.WaitCursor

        ExecuteFunction_MadCat("MCMLfillSolidNormOutline")
        ToolMenuCheck("MCMLfillSolidNormOutline")

        ' FillTypeTemp is read after this call to restore the main layer's fill style from the
        ' loaded project.
        RetBool = Pro.Projects.LoadGeoVisProject(ProjectToLoadPath, Settings.ProjectPath, FlagAskWhatToLoad, FlagAskToSaveOld, MainForm.ShArcMultiViewerMain, Settings.MacroTNL, VELMELINCurLegendType, Settings.UseAdditionalSymbology, FillTypeTemp, LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName))

        ' Toolbar and menu are updated only when the layout changed; SplitHorizontal maps to the
        ' "Vertical" action and MULTIvertical, SplitVertical to the "Horizontal" ones.
        If TT <> MainForm.ShArcMultiViewerMain.ViewMode Then
            Select Case MainForm.ShArcMultiViewerMain.ViewMode
                Case MultiViewerMode.SingleView
                    ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterData")
                    ToolMenuCheck("MULTIunique")
                Case MultiViewerMode.SplitHorizontal
                    ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataVertical")
                    ToolMenuCheck("MULTIvertical")
                Case MultiViewerMode.SplitVertical
                    ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataHorizontal")
                    ToolMenuCheck("MULTIhorizontal")
                Case MultiViewerMode.SplitBoth
                    ToolbarAdd(ActionsTreeGetWindowList, "MadCatLoadRasterDataFour")
                    ToolMenuCheck("MULTIfour")
            End Select
        End If

        ' If applying the fill type throws, for example because the main layer is not in
        ' GeneralThemes, only the solid-fill menu item is checked.
        Try
            Select Case FillTypeTemp
                Case FillType.Translucent
                    Settings.GeneralThemes.Item(Settings.LayerMain).FillType = FillTypeTemp
                    ToolMenuCheck("MCMLfillTraspNormOutline")
                Case FillType.COLOREDOUTLINE
                    Settings.GeneralThemes.Item(Settings.LayerMain).FillType = FillTypeTemp
                    ToolMenuCheck("MCMLcoloredOutline")
                Case FillType.SOLIDFILL
                    Settings.GeneralThemes.Item(Settings.LayerMain).FillType = FillTypeTemp
                    ToolMenuCheck("MCMLfillSolidNormOutline")
                ' Any other fill value is replaced by the fill type derived from the main layer's
                ' legend.
                Case Else
                    Settings.GeneralThemes.Item(Settings.LayerMain).FillType = LegendSetFillTypeFromLegend(Settings.LayerMain)
            End Select
        Catch ex As Exception
            ToolMenuCheck("MCMLfillSolidNormOutline")
        End Try

        ' The interface setup runs only after a successful load; RetBool then takes the result of
        ' InitProjectInterface, which returns True.
        If RetBool Then
            FillRasterShortName() 'Legge i nomi di tutti i raster senza lazy (11/04/2011)
            RetBool = InitProjectInterface(ProjectToLoadPath)
            Settings.ROIcurrent = String.Empty
            Settings.CURcurrent = String.Empty
            CurEnableTools(False)
            WindowToolsReset()

            ' The class collection is reloaded only when the VELMELIN path, the legend name and the
            ' project path are all non-empty. Otherwise the legend window is hidden.
            If Pro.VELMELIN.LCCSpath <> String.Empty And Pro.VELMELIN.LCCSlegendName <> String.Empty And Trim(ProjectToLoadPath) <> String.Empty Then
                Settings.ProjectPath = Trim(ProjectToLoadPath)
                ClassCollectionReloadFromFile()
                WindowFullRebuild(, , True)
            Else
                velmelinLegend.Visible = False
            End If

            ' The selection is reset before theme extents are recomputed.
            ExecuteFunction_MadCat("MCMLresetSel")
            For IdTh = 0 To Settings.GeneralThemes.CountThemes
                ThTemp = Settings.GeneralThemes.Item(IdTh)
                ' Only TAU polygon and TAU raster themes get their extents refreshed, using the
                ' TNL query "THEME_EXTENT |name|" rounded by ExtentsRound.
                If ThTemp.ThemeType = ThemeType.TAU_Poly Or ThTemp.ThemeType = ThemeType.TAU_raster Then
                    ThTemp.Extents = QUARELIO.Utilities.ExtentsRound(MainForm.ShArcMF.TNLrequest("THEME_EXTENT |" & ThTemp.InternalName & "|"))
                End If
            Next
            ' Makes the main layer the active theme in the TNL engine after loading.
            MainForm.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerMain & "|")

            ' Only a path that exists on disk is stored as the last loaded project.
            If IO.File.Exists(ProjectToLoadPath) Then
                SaveSettingLoadedProject(ProjectToLoadPath)
            End If

            ViewsResetCaption()
            HistoryMemo("Loaded project " & ProjectToLoadPath)
            ' Ends any digitising in progress; the modified flag is cleared afterwards so the
            ' loading steps do not leave the project marked as changed.
            MainForm.ShArcMF.TNLexecute("DIGIT_STOP")
            SetProjectModified(False)
        End If
        ' RefreshInfo and the cursor reset run whether or not the load succeeded.
        RefreshInfo()
        Cursor.Current = Cursors.Default
        Return RetBool
    End Function

    ''' <summary>
    ''' Gestisce la procedura interna e l'interfaccia utente dopo l'apertura o la creazione
    ''' di un progetto.
    ''' </summary>
    ''' <param name="ProjectPath">Percorso Progetto</param>
    Public Function InitProjectInterface(ByVal ProjectPath As String) As Boolean
        Dim RetBool As Boolean = False

        ' A blank path keeps the current Settings.ProjectPath, which New relies on when no forced
        ' path is given.
        If Trim(ProjectPath) <> String.Empty Then
            Settings.ProjectPath = Trim(ProjectPath)
        End If

        AllowNormalSymbEditWhenVelmelinIsSet = False

        MainForm.ShArcMF.TNLexecute("PROJECT_SETADVANCED ON")

        ' The title is cut at its first colon and the project name re-appended, so "App : Old"
        ' with path "...\New.prj" becomes "App : New".
        If InStr(MainForm.Text, ":", CompareMethod.Text) > 0 Then
            MainForm.Text = Trim(Left(MainForm.Text, InStr(MainForm.Text, ":", CompareMethod.Text) - 1))
        End If
        If Settings.ProjectPath <> "" Then
            MainForm.Text = MainForm.Text & " : " & System.IO.Path.GetFileNameWithoutExtension(Settings.ProjectPath)
        End If

        ' The themes manager is reset only when its window is visible.
        If madThemesManager.Visible Then
            madThemesManager.ResetInterfaccia(ActiveViewIndex)
        End If

        ' Zoom history belongs to the previous project, so it is cleared.
        LastZoom = Nothing
        LastZoomIndex = 0

        RetBool = True

        Return RetBool
    End Function

    ''' <summary>
    ''' Gestisce il salvataggio del progetto.
    ''' </summary>
    ''' <param name="ProjectPath">path del progetto da salvare</param>
    ''' <param name="FlagAskUser">True richiede per l'utente in caso di creazione di un nuovo progetto la path del progetto.</param>
    ''' <returns>True se il salvataggio è avvenuto</returns>
    Public Function SaveGeoVisProject(Optional ByVal ProjectPath As String = "", Optional ByVal FlagAskUser As Boolean = True) As Boolean
        Dim VelmelinPath As String, SourceFile As String
        ' An empty argument saves to the current project path.
        If ProjectPath = "" Then ProjectPath = Settings.ProjectPath

        ExecuteFunction_MadCat("MCMLfillSolidNormOutline")
        ToolMenuCheck("MCMLfillSolidNormOutline")

        ' The result is held in the function name; False means the save did not happen, such as a
        ' cancelled dialog, and leads to the Else branch.
        SaveGeoVisProject = Pro.Projects.SaveGeoVisProject(ProjectPath, FlagAskUser, MainForm.ShArcMultiViewerMain, Settings.MacroTNL, VELMELINCurLegendType, Settings.UseAdditionalSymbology, Settings.GeneralThemes.Item(Settings.LayerMain).FillType, LCCUSpath(Pro.VELMELIN.LCCSpath, Pro.VELMELIN.LCCSlegendName))
        If SaveGeoVisProject = True Then
            SaveGeoVisProject = InitProjectInterface(ProjectPath)
            If IO.File.Exists(ProjectPath) Then
                SaveSettingLoadedProject(ProjectPath)
            End If
            VelmelinPath = Pro.VELMELIN.LCCSpath
            If VelmelinPath <> String.Empty Then
                ' The legend copy is offered only when the legend file exists and lies outside the
                ' project folder; GetFullPath normalises ProjectFolder before the comparison.
                If IO.File.Exists(VelmelinPath) And System.IO.Path.GetDirectoryName(VelmelinPath) <> System.IO.Path.GetFullPath(Settings.ProjectFolder) Then
                    If MsgBox(My.Resources.InfoVelmelinDoYouWantToSaveLocally, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' An .mdb legend is copied through CopyLegend; any other legend copies
                        ' every file sharing its base name, so "Legend.lcs" brings along every
                        ' "Legend.*" in that directory.
                        If System.IO.Path.GetExtension(VelmelinPath) = ".mdb" Then
                            CopyLegend(VelmelinPath, Settings.ProjectFolder, True)
                        Else
                            For Each SourceFile In System.IO.Directory.GetFiles(System.IO.Path.GetDirectoryName(VelmelinPath), System.IO.Path.GetFileNameWithoutExtension(VelmelinPath) & ".*")
                                Dim TargetFile As String = Settings.ProjectFolder & "\" & System.IO.Path.GetFileName(SourceFile)
                                ' Existing targets are deleted first because File.Copy without the
                                ' overwrite flag throws when the target exists.
                                If IO.File.Exists(TargetFile) Then IO.File.Delete(TargetFile)
                                System.IO.File.Copy(SourceFile, TargetFile)
                            Next
                            ' An extra file located by SHObesideLegendPath is copied the same way
                            ' when one is returned.
                            SourceFile = SHObesideLegendPath(VelmelinPath, LegendInfo(VelmelinPath, VELMELIN3legendInfoType.Name), True)
                            If SourceFile <> String.Empty Then
                                Dim TargetFile As String = Settings.ProjectFolder & "\" & System.IO.Path.GetFileName(SourceFile)
                                If IO.File.Exists(TargetFile) Then IO.File.Delete(TargetFile)
                                System.IO.File.Copy(SourceFile, TargetFile)
                            End If
                        End If
                        ' LCCSpath is repointed to the copied legend in the project folder;
                        ' declining the prompt keeps the original path.
                        Pro.VELMELIN.LCCSpath = Settings.ProjectFolder & "\" & System.IO.Path.GetFileName(VelmelinPath)
                    End If
                End If
            End If

            ' User groups are saved only for VELMELIN version 3.0 legends.
            If Pro.VELMELIN.GetVersion = LCCSsettings.LCCSversionType.TNLCCSV30 Then
                velmelinLegend.UserSettings_SaveSettings(velmelinLegend.UserSettingsType.UserGroups)
            End If

            ' The modified flag is cleared again after SetActiveTheme, so the project ends
            ' unmodified even if theme activation marks a change.
            SetProjectModified(False)
            MsgBox(My.Resources.InfoProjectSaved)
            HistoryMemo("Saved project " & ProjectPath)
            ' Theme re-activation with the same arguments runs in both branches, so the
            ' combo-driven active theme is refreshed even when the save is cancelled.
            SetActiveTheme(ThemeActivationType.ByCombo, , True, True, True, True, False)
            SetProjectModified(False)
        Else
            'Dialog Cancelled
            SetActiveTheme(ThemeActivationType.ByCombo, , True, True, True, True, False)
        End If
    End Function

#End Region

End Module
End Namespace
