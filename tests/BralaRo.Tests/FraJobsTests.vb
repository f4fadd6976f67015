Imports BralaRo.GeoVIS

''' <summary>
''' The FRA interface: the start with -FRAinterface, new FRA projects, attributes and standard
''' legends, change maps. The FRA commands run in the FRA interface: each test switches to it and
''' back to MadCat at its end.
''' </summary>
Public Class FraJobsTests

    ''' <summary>
    ''' Runs a job in the FRA interface and switches back to MadCat in the Finally block, so the
    ''' next test starts in MadCat even when an assertion inside the job throws.
    ''' </summary>
    Private Shared Sub InFra(ByVal job As Action)
        ProgramHost.Execute("APPLFRAtools")
        Try
            job()
        Finally
            ProgramHost.Execute("APPLMADtools")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the Name of every item in the main menu strip, depth first. Only ToolStripMenuItem
    ''' entries are descended into. The lambda is declared as Nothing first so that its body can
    ''' call itself on each drop-down collection.
    ''' </summary>
    Private Shared Function MenuCommands() As List(Of String)
        Dim names As New List(Of String)
        Dim walk As Action(Of ToolStripItemCollection) = Nothing
        walk = Sub(items)
                   For Each item As ToolStripItem In items
                       names.Add(item.Name)
                       If TypeOf item Is ToolStripMenuItem Then walk(CType(item, ToolStripMenuItem).DropDownItems)
                   Next
               End Sub
        walk(ProgramHost.Main.MenuStripMain.Items)
        Return names
    End Function

    ''' <summary>
    ''' Queues an answer for the fraDeforestation dialog. It selects the first start and end entries
    ''' that begin with the given year text, so "2000" matches an entry such as "2000 (co_lc_2000)".
    ''' If no entry matches, FindIndex gives -1 and the combo is left with no selection. When listed
    ''' is passed, it receives every entry offered, so a test can check which years the dialog
    ''' lists.
    ''' </summary>
    Private Shared Sub PickYears(ByVal first As String, ByVal last As String, Optional ByVal listed As List(Of String) = Nothing)
        ProgramHost.Answer(Sub(f)
                               Dim d = CType(f, fraDeforestation)
                               Dim years = d.cmbStart.Items.Cast(Of String).ToList()
                               If listed IsNot Nothing Then listed.AddRange(years)
                               d.cmbStart.SelectedIndex = years.FindIndex(Function(y) y.StartsWith(first))
                               d.cmbEnd.SelectedIndex = years.FindIndex(Function(y) y.StartsWith(last))
                               d.btOpen.PerformClick()
                           End Sub)
    End Sub

    ''' <summary>
    ''' Returns the main layer's polygon attribute names as one comma-separated string, in field
    ''' order, which the assertions compare as text.
    ''' </summary>
    Private Shared Function Attrs() As String
        Return ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON")
    End Function

    ' ---- the start with -FRAinterface

    <Fact>
    Public Sub FraInterfaceHidesTheToolsOfItsHideList()
        ' The MadCat menu still offers LCCSstyleCREATE before the switch, so its absence inside
        ' InFra shows the FRA interface hiding it rather than the command never existing.
        Assert.Contains("LCCSstyleCREATE", ProgramHost.Run(Function() MenuCommands()))
        InFra(Sub()
                  Dim shown As List(Of String) = ProgramHost.Run(Function() MenuCommands())
                  Assert.DoesNotContain("LCCSstyleCREATE", shown)
                  Assert.DoesNotContain("LCCSstyleEDIT", shown)
                  Assert.Contains("LCCSstyleOPEN", shown)
                  Assert.Contains("FRAWnewProject", shown)
                  Assert.True(ProgramHost.Run(Function() Settings.GeneralToolsHide("AT_MadCatExtendedCodingTools")))
              End Sub)
    End Sub

    ' ---- new FRA project

    <Fact>
    Public Sub NewFraProjectStandardizesTheSegmentationLoadsTheLegendAndIsSaved()
        ' The shapefile has one code field, co_lc_2000, and two polygons with codes 10 and 20.
        Dim dir As String = ProgramHost.NewFolder()
        Dim shp As String = TestShapefile.Write(dir, "seg", {"co_lc_2000"}, {"10"}, {"20"})
        ' The FRALandCover.dat from the support folder is copied into the test folder as
        ' landcover.mdb, and that copy is the land cover file chosen at the second file prompt.
        File.Copy(Path.Combine(ProgramHost.Run(Function() Settings.DirSupport), "FRALandCover.dat"), Path.Combine(dir, "landcover.mdb"))
        InFra(Sub()
                  ' Clears the modified flag so the new-project command starts from an unmodified
                  ' project; the answers below are queued before Execute runs.
                  ProgramHost.Run(Sub() Servizio.SetProjectModified(False))
                  ProgramHost.Answer(DialogResult.OK)
                  ProgramHost.AnswerFile(shp)
                  ProgramHost.AnswerFile(Path.Combine(dir, "landcover.mdb"))
                  LegendJobsTests.AnswerLegendFields("CO_LC_2000")
                  ' Each of these two answers cancels only a form of its own type: the raster
                  ' loader and the reference manager.
                  ProgramHost.Answer(Sub(f) If TypeOf f Is fraLoadRaster Then f.DialogResult = DialogResult.Cancel)
                  ProgramHost.Answer(Sub(f) If TypeOf f Is madReferenceManager Then f.DialogResult = DialogResult.Cancel)
                  ProgramHost.AnswerFile(Path.Combine(dir, "fra.geovis"))
                  ProgramHost.Answer(DialogResult.No)
                  ProgramHost.Answer(DialogResult.OK)
                  ProgramHost.Execute("FRAWnewProject")
              End Sub)
        ' The 1990 fields are added before the existing field. The existing field keeps its
        ' upper-case name CO_LC_2000, while the created fields are lower case.
        Assert.StartsWith("co_lc_1990,ul_lc_1990,pe_lc_1990,di_lc_1990,CO_LC_2000,ul_lc_2000,", Attrs())
        Assert.Equal("UserDefinedLegend", ProgramHost.Run(Function() Pro.VELMELIN.LCCSlegendName))
        Assert.Contains("VELMELIN1;CO_LC_2000;ul_lc_2000;pe_lc_2000;di_lc_2000", File.ReadAllLines(Path.Combine(dir, "fra.geovis")))
    End Sub

    <Fact>
    Public Sub NewFraProjectByFolderMakesTheProjectFromTheFolderData()
        ' The folder holds a two-polygon segmentation with an lc_code field and a custom legend
        ' file, which the by-folder dialog picks up.
        Dim dir As String = ProgramHost.NewFolder()
        TestShapefile.Write(dir, "seg", {"lc_code"}, {"A1"}, {"B2"})
        File.WriteAllLines(Path.Combine(dir, "forest.velmelin"), LegendJobsTests.ForestLegend)
        InFra(Sub()
                  ProgramHost.Run(Sub()
                                      Servizio.SetProjectModified(False)
                                      MainInterface.SaveSetting("Interface", "LastOpenedFolder", dir) ' where the folder dialog starts
                                  End Sub)
                  ' The first dialog is closed through its button whose text is "OK", found among
                  ' all of the form's controls.
                  ProgramHost.Answer(Sub(f) ProgramHost.AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick())
                  ProgramHost.Answer(Sub(f)
                                         Dim p = CType(f, madProjectByFolder)
                                         p.txtName.Text = Path.Combine(dir, "byfolder.geovis")
                                         p.cmbSegmentation.Text = "seg.shp"
                                         p.radCustom.Checked = True
                                         p.txtLegend.Text = Path.Combine(dir, "forest.velmelin")
                                         ' EnableProjectByFolder is called after the fields are
                                         ' filled in and before btOpen is clicked.
                                         p.EnableProjectByFolder()
                                         p.btOpen.PerformClick()
                                     End Sub)
                  ProgramHost.Answer(DialogResult.OK)
                  LegendJobsTests.AnswerLegendFields("LC_CODE")
                  ProgramHost.Answer(Sub(f) If TypeOf f Is velmelinChangeSettings Then f.Close())
                  ProgramHost.Execute("FRAWnewProjectByFolder")
              End Sub)
        Assert.Equal(Path.Combine(dir, "byfolder.geovis"), ProgramHost.Run(Function() Settings.ProjectPath))
        ' Two polygons, one for each row written by TestShapefile.Write.
        Assert.Equal("2", ProgramHost.Request("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|"))
        Assert.Equal(Path.Combine(dir, "forest.velmelin"), ProgramHost.Run(Function() Pro.VELMELIN.LCCSpath))
    End Sub

    ' ---- attributes, standard legends, land cover to land use

    <Fact>
    Public Sub StandardizeLandCoverMakesTheFieldsOfTheFourYearsAndKeepsTheCodes()
        ' Three polygons, with NAME placed between the two code fields. The 2010 codes are 20, a
        ' and 20, so the NAME value of the third row is b.
        LegendJobsTests.NewProject({"co_lc_2000", "NAME", "co_lc_2010"}, {"10", "a", "20"}, {"20", "b", "20"})
        ProgramHost.Execute("FRAWstandardizeStructureLC")
        Assert.Equal("NAME,co_lc_1990,ul_lc_1990,pe_lc_1990,di_lc_1990,CO_LC_2000,ul_lc_2000,pe_lc_2000,di_lc_2000," &
                     "co_lc_2005,ul_lc_2005,pe_lc_2005,di_lc_2005,CO_LC_2010,ul_lc_2010,pe_lc_2010,di_lc_2010", Attrs())
        ' The existing codes keep their values. In the list above, CO_LC_2000 and CO_LC_2010 sit
        ' at positions 6 and 14 when NAME is counted as 1, and those are the indices queried
        ' below.
        Assert.Equal({"10", "20"}, {LegendJobsTests.Attr("co_lc_2000", 1), LegendJobsTests.Attr("co_lc_2000", 2)})
        ' the codes already there become text 100, as the new ones are
        Assert.Equal({"CO_LC_2000,0,100,0", "CO_LC_2010,0,100,0"}, {6, 14}.Select(Function(k) ProgramHost.Request("THEME_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON " & k)).ToArray())
    End Sub

    <Fact>
    Public Sub StandardizeLandUseMakesTheLandUseFields()
        ' No land use field exists beforehand, so all sixteen created fields come out in lower
        ' case, after NAME.
        LegendJobsTests.NewProject({"NAME"}, {"a"})
        ProgramHost.Execute("FRAWstandardizeStructureLU")
        Assert.Equal("NAME,co_lu_1990,ul_lu_1990,pe_lu_1990,di_lu_1990,co_lu_2000,ul_lu_2000,pe_lu_2000,di_lu_2000," &
                     "co_lu_2005,ul_lu_2005,pe_lu_2005,di_lu_2005,co_lu_2010,ul_lu_2010,pe_lu_2010,di_lu_2010", Attrs())
    End Sub

    <Fact>
    Public Sub StandardLandCoverLegendIsCopiedBesideTheProgramLoadedAndCodes()
        ' One polygon whose co_lc_2000 code is empty, to be filled from the legend below.
        LegendJobsTests.NewProject({"co_lc_2000"}, {""})
        InFra(Sub()
                  LegendJobsTests.AnswerLegendFields("CO_LC_2000")
                  ProgramHost.Execute("FRAWopenLandCoverLegend")
              End Sub)
        ' The program folder is taken as the parent of the support folder. The standard legend is
        ' expected as LandCover.mdb there, and the loaded legend path must match it once resolved
        ' with GetFullPath.
        Dim program As String = ProgramHost.Run(Function() Settings.DirSupport) & "\..\"
        Assert.Equal(Path.GetFullPath(program & "LandCover.mdb"), ProgramHost.Run(Function() Pro.VELMELIN.LCCSpath))
        ' The standard land cover legend loads with 12 classes.
        Assert.Equal(12, ProgramHost.Run(Function() BralaRo.VELMELIN.General.LCCSlegendClasses.Count))
        ' Selects every polygon and then clicks the legend node keyed "10". Find with True
        ' searches all tree levels and (0) takes the first match, so the selected polygon receives
        ' code 10.
        LegendJobsTests.Tnl("THEME_SELECTION_ALL |" & Settings.LayerMain & "| POLYGON")
        ProgramHost.Run(Sub() LegendJobsTests.ClickNode(BralaRo.My.MyProject.Forms.velmelinLegend.tvClasses, BralaRo.My.MyProject.Forms.velmelinLegend.tvClasses.Nodes.Find("10", True)(0)))
        Assert.Equal("10", LegendJobsTests.Attr("co_lc_2000", 1))
    End Sub

    <Fact>
    Public Sub CoverToUseReclassifiesTheLandCoverCodesIntoTheLandUseAttribute()
        ' Three polygons with land cover codes 10, 20 and 50 and an empty land use field that the
        ' reclassification fills.
        LegendJobsTests.NewProject({"co_lc_2000", "co_lu_2000"}, {"10", ""}, {"20", ""}, {"50", ""})
        InFra(Sub()
                  ProgramHost.Answer(Sub(f)
                                         Dim r = CType(f, genReclassTableValue)
                                         r.cmbAttribute.SelectedItem = "co_lc_2000"
                                         r.cmbOutAttribute.Text = "co_lu_2000"
                                         ' btLC2LU fills the table. OK is posted through
                                         ' BeginInvoke so that it runs after this handler returns.
                                         ' If the form is still visible after OK, Cancel closes it
                                         ' so the command does not stay waiting on the dialog.
                                         r.btLC2LU.PerformClick()
                                         f.BeginInvoke(New Action(Sub()
                                                                      r.btOK.PerformClick()
                                                                      If r.Visible Then r.btCancel.PerformClick()
                                                                  End Sub))
                                     End Sub)
                  ' Answers the Yes/No question the command asks after the reclassification.
                  ProgramHost.Answer(DialogResult.Yes)
                  ProgramHost.Execute("FRAWcover2use")
              End Sub)
        ' Traced through the rows: 10 becomes 11, 20 becomes 12 and 50 becomes 199.
        Assert.Equal({"11", "12", "199"}, {1, 2, 3}.Select(Function(i) LegendJobsTests.Attr("co_lu_2000", i)).ToArray())
    End Sub

    ' ---- change maps

    <Fact>
    Public Sub TreeCoverLostAddsTheFormulaAttributeOfTheYearsChosenWithItsLegend()
        ' Rows are (10,20), (10,10) and (20,20) for 2000 and 2010. The co_lu_2005 field is
        ' present, but the dialog offers only the co_lc years, as the assertion on years shows.
        LegendJobsTests.NewProject({"co_lc_2000", "co_lc_2010", "co_lu_2005"}, {"10", "20", ""}, {"10", "10", ""}, {"20", "20", ""})
        Dim years As New List(Of String), legend As String = Nothing
        InFra(Sub()
                  PickYears("2000", "2010", years)
                  ProgramHost.Execute("FRAWshowTreeCoverLost")
                  ' The THEME_LOADLEGEND reply is split on pipes and spaces, and the token ending
                  ' in ".sho" is taken as the legend file path.
                  legend = ProgramHost.Request("THEME_LOADLEGEND").Split("|"c, " "c).First(Function(t) t.EndsWith(".sho"))
              End Sub)
        Assert.Equal({"2000 (co_lc_2000)", "2010 (co_lc_2010)"}, years)
        ' The attribute name takes the last two digits of each year, giving TCL_00_10. Per row, 10
        ' to 20 gives 2, 10 to 10 gives 1 and 20 to 20 gives 0.
        Assert.Equal({"2", "1", "0"}, {1, 2, 3}.Select(Function(i) LegendJobsTests.Attr("TCL_00_10", i)).ToArray())
        Assert.Equal("co_lc_2000,co_lc_2010,TCL_00_10", ProgramHost.Request("THEME_TOOLTIPS |" & Settings.LayerMain & "| POLYGON"))
        Assert.EndsWith("TCL_00_10_OVER.sho", legend)
        ' The legend file's first line names the geometry, the value 3 and the attribute.
        Assert.Equal("POLYGON 3 TCL_00_10", File.ReadAllLines(legend)(0))
    End Sub

    <Fact>
    Public Sub ForestLandUseChangesMarkKeptGainedAndLostForest()
        ' Four rows covering every pair of 11 and 12. In order, 11 to 11 gives 1, 12 to 11 gives
        ' 2, 11 to 12 gives 3 and 12 to 12 gives 0.
        LegendJobsTests.NewProject({"co_lu_2000", "co_lu_2010"}, {"11", "11"}, {"12", "11"}, {"11", "12"}, {"12", "12"})
        InFra(Sub()
                  PickYears("2000", "2010")
                  ProgramHost.Execute("FRAWshowForestLandUseChanges")
              End Sub)
        Assert.Equal({"1", "2", "3", "0"}, {1, 2, 3, 4}.Select(Function(i) LegendJobsTests.Attr("FUC_00_10", i)).ToArray())
    End Sub

    <Fact>
    Public Sub ChangeMapWithoutLandCoverYearsIsRefused()
        ' Only a land use year exists. The queued OK closes the message the command shows, and no
        ' TCC_ attribute may appear afterwards.
        LegendJobsTests.NewProject({"co_lu_2000"}, {"11"})
        InFra(Sub()
                  ProgramHost.Answer(DialogResult.OK)
                  ProgramHost.Execute("FRAWshowTreeCoverChanges")
              End Sub)
        Assert.DoesNotContain("TCC_", Attrs())
    End Sub

    <Fact>
    Public Sub ChangesAreShownAndHiddenInTheFraInterface()
        LegendJobsTests.NewProject({"co_lc_2000", "co_lc_2010"}, {"10", "10"}, {"10", "20"})
        ' Closes the legend before the switch, so hiding the changes later has no legend to
        ' restore, and the OK answer below expects that.
        ProgramHost.Execute("LCCSstyleCLOSE")
        InFra(Sub()
                  LegendJobsTests.PickAttribute("co_lc_2000") : LegendJobsTests.PickAttribute("co_lc_2010")
                  ProgramHost.Execute("FRAWshowChanges")
                  ' Changed is 0 for the row whose codes match (10,10) and 1 for the row with 10
                  ' to 20.
                  Assert.Equal({"0", "1"}, {LegendJobsTests.Attr("Changed", 1), LegendJobsTests.Attr("Changed", 2)})
                  ProgramHost.Answer(DialogResult.OK) ' no legend to restore
                  ProgramHost.Execute("FRAWhideChanges")
              End Sub)
        ' After the changes are hidden, resetting the legend reports the main layer's polygon
        ' overlay.
        Assert.Equal("|" & Settings.LayerMain & "| POLYGONOVER", ProgramHost.Request("LEGEND_RESET"))
    End Sub

End Class
