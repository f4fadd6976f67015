Imports BralaRo.GeoVIS

''' <summary>
''' Interface switch, projects, project information, options, actions tree, multiple
''' views, zoom and layers, driven through ExecuteFunction as the menus, toolbars and tree do.
''' </summary>
Public Class ProjectJobsTests

    ''' <summary>A new empty project (an unsaved change of a former test is dropped first).</summary>
    Private Shared Sub NewProject()
        ' Marking the project unmodified first means PROJnew finds nothing to offer for saving, so
        ' the one answer queued next always meets the same dialog, whatever the previous test left
        ' behind.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("PROJECT_SETMODIFIED OFF"))
        ' Run fails a step that leaves a queued answer unused or meets a modal dialog with none
        ' left, so PROJnew must open exactly one modal dialog here.
        ProgramHost.Answer(DialogResult.OK)
        ' Execute posts the command to the UI thread, where MainInterface.ExecuteFunction runs it
        ' with "Test" as its source, as a menu or toolbar click would.
        ProgramHost.Execute("PROJnew")
    End Sub

    ''' <summary>Adds a reference layer the way Reference layers > Add reference layer does.</summary>
    Private Shared Sub AddReferenceLayer(ByVal shp As String)
        ' The answer is queued before the command runs, because the host's timer hands queued
        ' answers out on the UI thread while the command's modal dialog is open. It types the path
        ' into the first editable box and clicks OK, Open or Save.
        ProgramHost.AnswerFile(shp)
        ProgramHost.Execute("MCRLaddLayer")
    End Sub

    ''' <summary>File > Save project as, answering No to saving rasters.</summary>
    Private Shared Sub SaveAs(ByVal project As String, Optional ByVal rasters As Integer = 0)
        ' Answers are used in the order the dialogs appear: the file name first, then one No for
        ' each raster, then the closing OK. The rasters count must match the rasters the project
        ' holds; a leftover answer or an unanswered dialog fails the step.
        ProgramHost.AnswerFile(project)
        For i As Integer = 1 To rasters
            ProgramHost.Answer(DialogResult.No)
        Next
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJsaveas")
    End Sub

    ''' <summary>
    ''' The main window's multi-viewer is indexed by view number, and each view by layer name. It is
    ''' read from the main window, so call it only inside Run.
    ''' </summary>
    Private Shared Function Views() As ShArcMultiViewer
        Return ProgramHost.Main.ShArcMultiViewerMain
    End Function

    <Fact>
    Public Sub InterfaceSwitchRebuildsMenusTreeAndTitleWithTheHideLists()
        ProgramHost.Execute("APPLFRAtools")
        ' Each snapshot is taken in one Run, so the title, menu names, shown tree titles and
        ' segmentation colour all come from the same state on the UI thread.
        Dim fra = ProgramHost.Run(Function() Tuple.Create(ProgramHost.Main.Text, MenuNames(), TreeTitles(), SegmentationColour()))
        ProgramHost.Execute("APPLMADtools")
        Dim mad = ProgramHost.Run(Function() Tuple.Create(ProgramHost.Main.Text, MenuNames(), TreeTitles(), SegmentationColour()))
        ' The segmentation label stays Gold under both interfaces. Only the other items tell the
        ' two apart.
        Assert.Equal(System.Drawing.Color.Gold, fra.Item4)
        Assert.Equal(System.Drawing.Color.Gold, mad.Item4)
        Assert.StartsWith("FRA MadCat", fra.Item1)
        ' The FRA interface's hide lists remove this menu, this menu item and the
        ' region-of-interest tree title. The MAD interface keeps all three.
        Assert.DoesNotContain("Menu_Applications", fra.Item2)
        Assert.DoesNotContain("IACTcut", fra.Item2)
        Assert.DoesNotContain(BralaRo.My.Resources.ActionMadCatRegionOfInterest, fra.Item3)
        Assert.StartsWith("ALVIRIA MadCat", mad.Item1)
        Assert.Contains("Menu_Applications", mad.Item2)
        Assert.Contains("IACTcut", mad.Item2)
        Assert.Contains(BralaRo.My.Resources.ActionMadCatRegionOfInterest, mad.Item3)
    End Sub

    Private Shared Function MenuNames() As List(Of String)
        Dim top = ProgramHost.Main.MenuStripMain.Items.Cast(Of ToolStripItem)()
        ' Only the top-level items and the first level of each top-level menu's drop-down are
        ' collected. Items nested deeper are not seen by the assertions.
        Return top.Select(Function(m) m.Name).Concat(top.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Name))).ToList()
    End Function

    Private Shared Function SegmentationColour() As System.Drawing.Color
        ' The label is found by its Tag, compared in upper case, rather than by its text. First
        ' throws if no label carries that tag.
        Return ProgramHost.Main.TableActionsTree.Controls.OfType(Of Label).First(Function(l) UCase(CStr(l.Tag)) = "MADCATSEGMENTATION").BackColor
    End Function

    Private Shared Function TreeTitles() As List(Of String)
        Dim tree = ProgramHost.Main.TableActionsTree
        ' A hidden title stays among the table's controls with its row set to zero height. So a
        ' title counts as shown only when its row's height is above zero.
        Return tree.Controls.OfType(Of Label).Where(Function(l) tree.RowStyles(tree.GetRow(l)).Height > 0).Select(Function(l) l.Text).ToList()
    End Function

    <Fact>
    Public Sub SaveAsWritesTheProjectFileAndItsLayersAndTheRecentItemOpensIt()
        Dim dir As String = ProgramHost.NewFolder()
        Dim project As String = Path.Combine(dir, "area.geovis")
        NewProject()
        ' The project file is expected to store the mode this command sets under the name
        ' SplitVertical.
        ProgramHost.Execute("MULTIhorizontal")
        ProgramHost.Run(Sub()
                            ' The shapefile written here has two records, A and B. That is why the
                            ' reopened project later reports two polygons in the main layer.
                            ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & TestShapefile.Write(dir, "seg", {"CODE"}, {"A"}, {"B"}) & "| POLYGON")
                            ' Hiding the polygons in view 2 only is what the saved layer line is
                            ' expected to end with: 1101, a 0 in the third of four places.
                            Views()(2)(Settings.LayerMain).InternalObjects.PolygonsVisible = False
                            ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 1 2 30 40")
                        End Sub)
        ' Saving copies the layers into a folder named after the project without its extension,
        ' here "area", as the file checks below expect.
        SaveAs(project)
        Dim lines() As String = File.ReadAllLines(project)
        Assert.Equal("VIEWERMODE;;0;SplitVertical", lines(0))
        Assert.Equal("EXTENTS;1|2|30|40;;", lines(1))
        Assert.StartsWith("POLYGON;MainLayer;", lines(2))
        Assert.EndsWith("SegmentationPOL.shp;1101", lines(2))
        Assert.Equal("FILLTYPE;FillSolid;;", lines.Last())
        Assert.True(File.Exists(Path.Combine(dir, "area", "SegmentationPOL.shp")))
        Assert.Equal(project, ProgramHost.Run(Function() MainInterface.LoadSetting("Interface", "LastProject0")))
        ' A Ctrl+S shortcut is expected to be registered once the project has a file to save to.
        Assert.True(ProgramHost.Run(Function() ToolStripManager.IsShortcutDefined(Keys.Control Or Keys.S)))

        ' the File menu, rebuilt, lists it first; its item opens it again
        NewProject()
        ' Switching the interface rebuilds the File menu, which is then expected to list the saved
        ' project as LOPRpreviousProject0.
        ProgramHost.Execute("APPLMADtools")
        ProgramHost.Run(Sub()
                            Dim menu = ProgramHost.Main.MenuStripMain.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Name = "Menu_File")
                            Dim recent = menu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Name = "LOPRpreviousProject0")
                            Assert.Equal(project, recent.Text)
                            ' No answer is queued, so opening from the recent item must show no
                            ' modal dialog. The project just made by NewProject is unmodified, so
                            ' nothing is offered for saving.
                            recent.PerformClick()
                        End Sub)
        Assert.Equal(project, ProgramHost.Run(Function() Settings.ProjectPath))
        Assert.Equal("2", ProgramHost.Request("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|"))
        Assert.Equal(MultiViewerMode.SplitVertical, ProgramHost.Run(Function() Views().ViewMode))
        ' The program is started once for all tests, so the view mode is put back to a single view
        ' for whatever runs next.
        ProgramHost.Execute("MULTIunique")
    End Sub

    <Fact>
    Public Sub ProjectFileLinesRoundTrip()
        Dim dir As String = ProgramHost.NewFolder()
        Dim img As String = Path.Combine(dir, "scene.png")
        ' A plain 20×10 PNG is enough to load as a raster theme.
        Using b As New System.Drawing.Bitmap(20, 10)
            b.Save(img, System.Drawing.Imaging.ImageFormat.Png)
        End Using
        NewProject()
        ProgramHost.Execute("MULTIfour")
        AddReferenceLayer(TestShapefile.Write(dir, "roads", {"NAME"}, {"R1"}))
        ProgramHost.Run(Sub()
                            ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & TestShapefile.Write(dir, "seg", {"CODE"}, {"A"}, {"B"}) & "| POLYGON")
                            ' The raster line is expected to name the layer after the image file,
                            ' "scene", with the label "scn" and the date given here.
                            Theme.ThemeNewRaster(True, img, "scn", "01/02/2010")
                            Views()(3)("roads").InternalObjects.PolygonsVisible = False
                        End Sub)
        ' The one No answers the question about saving the single raster.
        SaveAs(Path.Combine(dir, "first.geovis"), 1)
        NewProject()
        ProgramHost.AnswerFile(Path.Combine(dir, "first.geovis"))
        ProgramHost.Execute("PROJopen")
        SaveAs(Path.Combine(dir, "second.geovis"), 1)
        Dim first As String = File.ReadAllText(Path.Combine(dir, "first.geovis"))
        Assert.Contains("POLYGON;roads;", first)
        Assert.Contains("RASTER;scene;" & img & ";;scn;01/02/2010;", first)
        ' The two files may differ only where the project's own name appears, so this shows that
        ' reopening and saving again changes nothing else.
        Assert.Equal(first.Replace("first", "second"), File.ReadAllText(Path.Combine(dir, "second.geovis")))
        ' The attribute file copied into each project's folder must also match byte for byte.
        Assert.Equal(File.ReadAllText(Path.Combine(dir, "first", "SegmentationPOL.att")), File.ReadAllText(Path.Combine(dir, "second", "SegmentationPOL.att")))
        ProgramHost.Execute("MULTIunique")
    End Sub

    <Fact>
    Public Sub MovedThemeFileIsAskedForWhenTheProjectOpens()
        Dim dir As String = ProgramHost.NewFolder()
        NewProject()
        AddReferenceLayer(TestShapefile.Write(dir, "roads", {"NAME"}, {"R1"}))
        SaveAs(Path.Combine(dir, "area.geovis"))
        Dim moved As String = Path.Combine(dir, "moved")
        Directory.CreateDirectory(moved)
        ' The reference layer's copy in the project folder is moved out, leaving the saved project
        ' pointing at a path that no longer exists.
        For Each f In Directory.GetFiles(Path.Combine(dir, "area"), "roadsPOL.*")
            File.Move(f, Path.Combine(moved, Path.GetFileName(f)))
        Next
        ' The dialog handler sets this on the UI thread. Run waits for the step to end, so it can
        ' be read afterwards.
        Dim filter As String = Nothing
        NewProject()
        ProgramHost.AnswerFile(Path.Combine(dir, "area.geovis"))
        ProgramHost.Answer(DialogResult.Yes)  ' roadsPOL.shp does not exist: search for it?
        ProgramHost.Answer(Sub(f)
                               Dim boxes = ProgramHost.AllControls(f).OfType(Of ComboBox)
                               ' The non-editable combo holds the file-type filter and the
                               ' editable one holds the file name. This handler clicks a button
                               ' titled exactly "Open", unlike AnswerFile, which also accepts OK
                               ' or Save.
                               filter = boxes.First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDownList).Text
                               boxes.First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Path.Combine(moved, "roadsPOL.shp")
                               ProgramHost.AllControls(f).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                           End Sub)
        ProgramHost.Answer(DialogResult.No)   ' and its legend roadsPOL.sho?
        ProgramHost.Execute("PROJopen")
        Assert.Equal("File (*.shp)", filter)
        Assert.Equal("1", ProgramHost.Request("THEME_NUMPOLYGONS |roads|"))
        ' The theme keeps the new path the user picked.
        Assert.Equal(Path.Combine(moved, "roadsPOL.shp"), ProgramHost.Run(Function() Settings.GeneralThemes.Item("roads").Path))
    End Sub

    <Fact>
    Public Sub UnsavedChangeIsOfferedForSaving()
        Dim dir As String = ProgramHost.NewFolder()
        NewProject()
        AddReferenceLayer(TestShapefile.Write(dir, "roads", {"NAME"}, {"R1"}))
        ' Cancel on the save question stops PROJnew, so the reference layer is still loaded.
        ProgramHost.Answer(DialogResult.Cancel)
        ProgramHost.Execute("PROJnew")
        Assert.Equal("1", ProgramHost.Request("THEME_NUMPOLYGONS |roads|"))
        ' Yes, then the save dialog cancelled: the project stays open with its legend settings
        ProgramHost.Run(Sub() Pro.VELMELIN.EditSettings(1, "Y1Code UserLabel Y1Perc Y1Diam"))
        ProgramHost.Answer(DialogResult.Yes)
        ProgramHost.Answer(DialogResult.Cancel)
        ' CloseProject returns False when the user says Yes but cancels the save dialog.
        Assert.False(ProgramHost.Run(Function() Project.CloseProject()))
        Assert.Equal("Y1Code", ProgramHost.Run(Function() Pro.VELMELIN.GetCode(1)))
        ' closing (window or File > Exit) saves a never-saved project where the user says
        Dim closed As String = Path.Combine(dir, "closed.geovis")
        ProgramHost.Answer(DialogResult.Yes)
        ProgramHost.AnswerFile(closed)
        ' Yes then a file name: the never-saved project is written there, CloseProject returns
        ' True, and ProjectPath follows the new file.
        Assert.True(ProgramHost.Run(Function() Project.CloseProject()))
        Assert.Equal(closed, ProgramHost.Run(Function() Settings.ProjectPath))
        Assert.Contains("POLYGON;roads;", File.ReadAllText(closed))
    End Sub

    <Fact>
    Public Sub RecentProjectListPutsTheLastFirstOnceAndDropsMissingFiles()
        Dim dir As String = ProgramHost.NewFolder()
        Dim a As String = Path.Combine(dir, "a.geovis"), b As String = Path.Combine(dir, "b.geovis"), c As String = Path.Combine(dir, "c.geovis")
        For Each f In {a, b, c}
            File.WriteAllText(f, "")
        Next
        Dim list = ProgramHost.Run(Function()
                                       ' Every LastProject slot is cleared, from 0 to NumMemo
                                       ' inclusive, so earlier tests' entries cannot appear.
                                       For i As Integer = 0 To CInt(Settings.NumMemo)
                                           MainInterface.SaveSetting("Interface", "LastProject" & i, "")
                                       Next
                                       ' none.geovis is never created, and b is deleted before c
                                       ' is saved. The expected c, a, empty shows the repeated a
                                       ' kept once at its latest place and neither missing file
                                       ' kept.
                                       For Each f In {a, b, a, Path.Combine(dir, "none.geovis")}
                                           MainInterface.SaveSettingLoadedProject(f)
                                       Next
                                       File.Delete(b)
                                       MainInterface.SaveSettingLoadedProject(c)
                                       ' Stored values are trimmed before they are compared.
                                       Return Enumerable.Range(0, 3).Select(Function(i) Trim(MainInterface.LoadSetting("Interface", "LastProject" & i))).ToList()
                                   End Function)
        Assert.Equal({c, a, ""}, list)
    End Sub

    <Fact>
    Public Sub ProjectInformationHistoryAndAdvancedVisualization()
        Dim dir As String = ProgramHost.NewFolder()
        NewProject()
        SaveAs(Path.Combine(dir, "area.geovis"))
        ProgramHost.Execute("PROJgeneralInformation")
        Assert.Equal("32781", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        Dim shown As New List(Of String)
        ' Each history command opens one modal window. Its title, the history file's path, is
        ' recorded and the window closed, with one answer queued per command because Run clears
        ' the queue after each step.
        For Each cmd In {"PROJhistory", "GENEhistory"}
            ProgramHost.Answer(Sub(f)
                                   shown.Add(f.Text)
                                   f.Close()
                               End Sub)
            ProgramHost.Execute(cmd)
        Next
        ' The project's history lives in its own folder, and the general history under
        ' DirUserData.
        Assert.EndsWith(dir & "\area\History.txt", shown(0))
        Assert.Contains("Saved project " & Path.Combine(dir, "area.geovis"), File.ReadAllText(Path.Combine(dir, "area", "History.txt")))
        Assert.EndsWith(ProgramHost.Run(Function() Settings.DirUserData) & "History.txt", shown(1))
        Dim before As String = ProgramHost.Request("PROJECT_ADVANCED")
        ProgramHost.Execute("PROJvisualizationAdvanced")
        ' The command is expected to change what PROJECT_ADVANCED reports.
        Assert.NotEqual(before, ProgramHost.Request("PROJECT_ADVANCED"))
    End Sub

    <Fact>
    Public Sub OptionsOpenOnTheLastTabShowTheStoredSettingsAndApplyAndResetThem()
        Dim tab As Integer = -1, back As System.Drawing.Color
        ProgramHost.Run(Sub()
                            BralaRo.My.MyProject.Forms.genOptions = Nothing   ' a fresh dialog loads the settings
                            ' The stored tab index and red component are what the fresh dialog
                            ' should show.
                            MainInterface.SaveSetting("Interface", "OptionsTab", "1")
                            MainInterface.SaveSetting("Interface", "BackColorR", "10")
                        End Sub)
        ProgramHost.Answer(Sub(f)
                               Dim options = CType(f, genOptions)
                               ' The values are read before the handler changes the tab or
                               ' symbology, so they show what the dialog loaded.
                               tab = options.TabControl1.SelectedIndex
                               back = options.picBackColor.BackColor
                               options.TabControl1.SelectedIndex = 0
                               options.radioOutline.Checked = True
                               f.Close()
                           End Sub)
        ProgramHost.Execute("GENEoptions")
        Assert.Equal(1, tab)
        Assert.Equal(10, CInt(back.R))
        Assert.Equal("Outline", ProgramHost.Run(Function() MainInterface.LoadSetting("Interface", "SelectionSymbology")))
        ' Choosing Outline both stores the setting and changes the editor's selection fill.
        Assert.Equal("OUTLINED M", ProgramHost.Request("SELECTION_FILL"))
        ProgramHost.Answer(Sub(f)
                               ' Reset restores the defaults: Fill symbology, a white background,
                               ' and a filled selection.
                               CType(f, genOptions).btReset.PerformClick()
                               f.Close()
                           End Sub)
        ProgramHost.Execute("GENEoptions")
        Assert.Equal("Fill", ProgramHost.Run(Function() MainInterface.LoadSetting("Interface", "SelectionSymbology")))
        Assert.Equal("255 255 255", ProgramHost.Request("SET_BACK_COLOR"))
        Assert.Equal("FILLED", ProgramHost.Request("SELECTION_FILL"))
    End Sub

    <Fact>
    Public Sub OptionsSynchronisationSwitchedTwiceComesBack()
        ' Each option change is its own Execute with its own dialog. No then Full should end with
        ' view 0 linked again.
        For Each radio As String In {"radioSyncroNo", "radioSyncroFull"}
            ProgramHost.Answer(Sub(f)
                                   CType(ProgramHost.AllControls(f).First(Function(c) c.Name = radio), RadioButton).Checked = True
                                   f.Close()
                               End Sub)
            ProgramHost.Execute("GENEoptions")
        Next
        Assert.True(ProgramHost.Run(Function() Views()(0).IsLinked))
        ' synchronised on the centre, the view of the editor keeps its window
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 0 0 100 100"))
        Dim centred As String = Nothing
        For Each radio As String In {"radioSyncroCenter", "radioSyncroFull"}
            ProgramHost.Answer(Sub(f)
                                   CType(ProgramHost.AllControls(f).First(Function(c) c.Name = radio), RadioButton).Checked = True
                                   f.Close()
                               End Sub)
            ProgramHost.Execute("GENEoptions")
            ' Only the extent after the Center choice is kept, and it is expected to be unchanged
            ' from the window set above.
            If centred Is Nothing Then centred = ProgramHost.Request("ZOOM_CURREXTREME")
        Next
        Assert.Equal(" 0 0 100 100", centred)
    End Sub

    <Fact>
    Public Sub ProjectWithAVelmelinLegendSavedTwiceKeepsItsLines()
        Dim dir As String = LegendJobsTests.NewProject({"LC_CODE"}, {""})
        File.WriteAllLines(Path.Combine(dir, "forest.velmelin"), LegendJobsTests.ForestLegend)
        LegendJobsTests.OpenLegend(Path.Combine(dir, "forest.velmelin"))
        For i As Integer = 1 To 2
            ' Each PROJsave asks whether to copy the legend into the project, then shows a dialog
            ' closed with OK. Saving twice shows that the second save keeps the VELMELIN line.
            ProgramHost.Answer(DialogResult.No) ' the legend not copied into the project
            ProgramHost.Answer(DialogResult.OK)
            ProgramHost.Execute("PROJsave")
        Next
        Assert.Contains(File.ReadAllLines(Path.Combine(dir, "p.geovis")), Function(l) l.StartsWith("VELMELIN;" & Path.Combine(dir, "forest.velmelin") & ";Forest;"))
    End Sub

    <Fact>
    Public Sub ActionsTreeOrderIsWrittenToTheInterfaceIniAndReset()
        ' The ini path is read on the UI thread like every other program state.
        Dim ini As String = ProgramHost.Run(Function() Settings.AppInterfaceIniFile)
        Dim moved As String() = Nothing
        ProgramHost.Answer(Sub(f)
                               Dim options = CType(f, genOptions)
                               options.TabControl1.SelectedTab = options.TabActionsTree
                               options.lstActions.Items(1).Selected = True
                               options.btMoveDown.PerformClick()
                               ' The ini is read while the dialog is still open, so the new order
                               ' must already be written when Move down is clicked.
                               moved = File.ReadAllLines(ini)
                               options.btResetActionsTree.PerformClick()
                               f.Close()
                           End Sub)
        ProgramHost.Execute("GENEoptions")
        ' The text from position 30 on is compared. After the move, the second line holds the
        ' region-of-interest action, and after the reset it holds MadCatLoadRasterData again.
        Assert.Equal("MADCATREGIONOFINTEREST", UCase(moved(1).Substring(30)))
        Assert.Equal("MadCatLoadRasterData", File.ReadAllLines(ini)(1).Substring(30))
        Assert.Equal(BralaRo.My.Resources.ActionMadCatRasterTools, ProgramHost.Run(Function() ProgramHost.Main.ActionTitle2.Text))
    End Sub

    <Fact>
    Public Sub ActionsTreeTogglesAndItsViewButtonsAndTitles()
        ProgramHost.Execute("GENEtoggleActionsTree")
        ' The first toggle collapses the panel holding the actions tree, and the second brings it
        ' back.
        Assert.True(ProgramHost.Run(Function() ProgramHost.Main.SplitContainer1.Panel1Collapsed))
        ProgramHost.Execute("GENEtoggleActionsTree")
        ProgramHost.Run(Sub()
                            Dim main = ProgramHost.Main
                            Assert.False(main.SplitContainer1.Panel1Collapsed)
                            main.ActionMenuList.PerformClick()
                            Assert.Equal(View.List, main.ActionList1.View)
                            main.ActionMenuGroup.PerformClick()
                            Assert.Equal(View.SmallIcon, main.ActionList1.View)
                            main.ActionMenuHelp.PerformClick()
                            ' The help panel's collapsed state is the opposite of the menu check,
                            ' and the stored setting is Show or Hide to match. The second click
                            ' restores the earlier state.
                            Assert.Equal(Not main.ActionMenuHelp.Checked, main.SplitContainer2.Panel2Collapsed)
                            Assert.Equal(If(main.ActionMenuHelp.Checked, "Show", "Hide"), MainInterface.LoadSetting("Interface", "ActionMenuHelp"))
                            main.ActionMenuHelp.PerformClick()
                            ' A Label has no PerformClick, so the protected OnClick is invoked by
                            ' reflection to click the third title. The row expected to take 100
                            ' afterwards is row 7.
                            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.ActionTitle3, {EventArgs.Empty})
                            Assert.Equal(100.0F, main.TableActionsTree.RowStyles(7).Height)
                        End Sub)
    End Sub

    <Fact>
    Public Sub MultipleViewsShowOneTwoOrFourLinkedViews()
        ProgramHost.Execute("MULTIfour")
        ' MULTIfour enables all four views. MULTIvertical leaves only the first two enabled.
        Assert.Equal({True, True, True, True}, ProgramHost.Run(Function() Enumerable.Range(0, 4).Select(Function(i) Views()(i).EnabledState).ToArray()))
        ' the highlight of a view's header button (XOR rectangle) under the mouse
        ProgramHost.Run(Sub() CType(Views()(1).getControl(), DeviceContext).DrawRect(1, 1, 20, 20))
        ProgramHost.Execute("MULTIvertical")
        Assert.Equal({True, True, False, False}, ProgramHost.Run(Function() Enumerable.Range(0, 4).Select(Function(i) Views()(i).EnabledState).ToArray()))
        ProgramHost.Execute("MULTIsyncronize")
        ' a late mouse move on the view just hidden draws no cross bars
        ProgramHost.Run(Sub() Views()(3).CursorPosBarChanged(5, 5))
        ProgramHost.Execute("MULTIunique")
        ' Back to a single view for the tests that follow, which share this window.
        Assert.Equal(MultiViewerMode.SingleView, ProgramHost.Run(Function() Views().ViewMode))
    End Sub

    <Fact>
    Public Sub ZoomHistoryAndScaleFollowTheExtentChanges()
        ProgramHost.Execute("MULTIunique")
        ' ZOOMin halves the extent about its centre. From 0 0 100 100 it gives 25 25 75 75, then
        ' 37.5 37.5 62.5 62.5, which ZOOMback and ZOOMnext step between.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 0 0 100 100"))
        ProgramHost.Execute("ZOOMin")
        Dim first As String = ProgramHost.Request("ZOOM_CURREXTREME")
        ProgramHost.Execute("ZOOMin")
        Dim second As String = ProgramHost.Request("ZOOM_CURREXTREME")
        ProgramHost.Execute("ZOOMback")
        Assert.Equal(" 25 25 75 75", ProgramHost.Request("ZOOM_CURREXTREME"))
        Assert.Equal(first, ProgramHost.Request("ZOOM_CURREXTREME"))
        ProgramHost.Execute("ZOOMnext")
        Assert.Equal(second, ProgramHost.Request("ZOOM_CURREXTREME"))
        ' The scale shown is the editor's scale rounded half up, e.g. 1234.5 becomes 1:1235.
        Assert.Equal("1:" & Int(Val(ProgramHost.Request("ZOOM_CURRSCALE")) + 0.5), ProgramHost.Run(Function() ProgramHost.Main.ScaleShow.Text))
        ProgramHost.Execute("ZOOMpanN")
        ' Panning north moves the 25-unit window up by 2.5, a tenth of its height, so 37.5 becomes
        ' 40.
        Assert.Equal(" 37.5 40 62.5 65", ProgramHost.Request("ZOOM_CURREXTREME"))
        ' where the decimal separator is a comma, the step keeps its fraction
        ProgramHost.Run(Sub()
                            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                            ' Culture is switched on the UI thread inside the same step, and
                            ' restored in Finally because every later step runs on that thread.
                            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
                            Try
                                MainInterface.ExecuteFunction("ZOOMpanN", "Test")
                            Finally
                                Threading.Thread.CurrentThread.CurrentCulture = culture
                            End Try
                        End Sub)
        ' The second pan adds 2.5 again (40 to 42.5), so the step is not cut short by
        ' comma-separated number parsing.
        Assert.Equal(" 37.5 42.5 62.5 67.5", ProgramHost.Request("ZOOM_CURREXTREME"))
    End Sub

    <Fact>
    Public Sub ThemesManagerHidesALayerInTheActiveViewAndTheComboActivatesATheme()
        Dim dir As String = ProgramHost.NewFolder()
        NewProject()
        AddReferenceLayer(TestShapefile.Write(dir, "roads", {"NAME"}, {"R1"}))
        ProgramHost.Execute("GENEtoggleWinThemes")
        ProgramHost.Run(Sub()
                            Dim manager = BralaRo.My.MyProject.Forms.madThemesManager
                            Assert.True(manager.Visible)
                            ' Unchecking a theme in the manager hides its polygons in the active
                            ' view only, which the editor then reports as 0.
                            manager.listThemes.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "roads").Checked = False
                        End Sub)
        Assert.False(ProgramHost.Run(Function() Views().ActiveView("roads").InternalObjects.PolygonsVisible))
        Assert.Equal("0", ProgramHost.Request("THEME_POLYGONSVISIBLE |roads|"))
        ProgramHost.Execute("GENEtoggleWinThemes")
        Assert.False(ProgramHost.Run(Function() BralaRo.My.MyProject.Forms.madThemesManager.Visible))
        ' The combo's second entry is expected to make the samples layer the active theme.
        ProgramHost.Run(Sub() ProgramHost.Main.comboThemes.SelectedIndex = 1)
        Assert.Equal(ProgramHost.Run(Function() Settings.LayerSamples), ProgramHost.Request("THEME_ACTIVE"))
        ' The first entry is selected again so the shared program starts the next test from it.
        ProgramHost.Run(Sub() ProgramHost.Main.comboThemes.SelectedIndex = 0)
    End Sub

End Class
