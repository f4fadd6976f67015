Imports System.Reflection
Imports BralaRo.GeoVIS

''' <summary>
''' Change reports and export, regions of interest and the review cursor, segmentation and raster
''' classification, polygon classification, change detection.
''' </summary>
Public Class ReportJobsTests

    <Fact>
    Public Sub ShortChangeReportListsTheClassesOfTheTwoCodingsWithTheirAreas()
        ' Three squares of area 100 each are coded 1A, 1A, 2B in the first coding and 1A, 2B, 2B
        ' in the second. Only the middle one changes, so the summary reads area 300.00 and changed
        ' 100.00. 1A goes from 200.00 to 100.00, and 2B from 100.00 to 200.00.
        Dim dir As String = JobSteps.NewMainLayer({"CODE1", "USER1", "PERC1", "CODE2", "USER2", "PERC2"},
                                                  {"1A", "", "", "1A", "", ""}, {"1A", "", "", "2B", "", ""}, {"2B", "", "", "2B", "", ""})
        ' The legend is named Land, as set in LCCSlegendName below, and holds only the two classes
        ' the codings use, so no answer is queued here for a message about unused classes.
        LegendJobsTests.WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Land", "1A", "2B"})
        ProgramHost.Run(Sub()
                            Settings.ProjectFolder = dir
                            ' Each string names the code, user and percentage fields of one
                            ' coding, the first coding first.
                            Pro.VELMELIN.EditSettings({"CODE1 USER1 PERC1", "CODE2 USER2 PERC2"})
                            Pro.VELMELIN.LCCSpath = Path.Combine(dir, "land.mdb")
                            Pro.VELMELIN.LCCSlegendName = "Land"
                        End Sub)
        ' Answers are queued before the command runs, and the dialogs take them in the order they
        ' open: first the export question, then the report window.
        JobSteps.AnswerMessage(DialogResult.No) ' no export
        ProgramHost.Answer(DialogResult.Cancel) ' the report window
        ProgramHost.Execute("LCCSshowReportShort")
        ' The short report is written into the project folder under this fixed name.
        Dim report As String = File.ReadAllText(Path.Combine(dir, "ChangesReport_SHORT.htm"))
        Assert.Contains("2 codings, 2 classes, 3 polygons, area 300.00, changed 100.00.", report)
        Assert.Contains("<TD>1A</TD><TD>label 1A</TD><TD>200.00</TD><TD>100.00</TD>", report)
        Assert.Contains("<TD>2B</TD><TD>label 2B</TD><TD>100.00</TD><TD>200.00</TD>", report)
        ' Export was refused, so no change shapefile appears in the folder.
        Assert.False(File.Exists(Path.Combine(dir, "ChngDB.shp")))
    End Sub

    <Fact>
    Public Sub ShortChangeReportCountsTheLegendClassesThatNoCodingUses()
        Dim dir As String = JobSteps.NewMainLayer({"CODE1", "USER1", "PERC1", "CODE2", "USER2", "PERC2"},
                                                  {"1A", "", "", "1A", "", ""}, {"1A", "", "", "2B", "", ""})
        LegendJobsTests.WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Land", "1A", "2B", "3C"})
        ProgramHost.Run(Sub()
                            Settings.ProjectFolder = dir
                            Pro.VELMELIN.EditSettings({"CODE1 USER1 PERC1", "CODE2 USER2 PERC2"})
                            Pro.VELMELIN.LCCSpath = Path.Combine(dir, "land.mdb")
                            Pro.VELMELIN.LCCSlegendName = "Land"
                        End Sub)
        ' This message comes before the export question, so its answer is queued first and its
        ' text is the first one kept in Said.
        JobSteps.AnswerMessage(DialogResult.OK) ' the legend classes not coded
        JobSteps.AnswerMessage(DialogResult.No) ' no export
        ProgramHost.Answer(DialogResult.Cancel) ' the report window
        ProgramHost.Execute("LCCSshowReportShort")
        ' 2B, coded only in the second year, is used: 3C alone is missing, of 3 classes
        Assert.Equal(BralaRo.My.Resources.ErrorReportNumClassNotPresent.Replace("%n1%", "1").Replace("%n2%", "3") & " !", JobSteps.Said.First())
    End Sub

    <Fact>
    Public Sub ChangeReportCountsUncodedPolygonsCodedLaterAsLostFromTheUncodedClass()
        ' Across the three codings, polygon 1 reads blank, 1A, 1A and polygon 2 reads blank,
        ' blank, 1A.
        Dim dir As String = JobSteps.NewMainLayer({"CODE1", "USER1", "PERC1", "CODE2", "USER2", "PERC2", "CODE3", "USER3", "PERC3"},
                                                  {"", "", "", "1A", "", "", "1A", "", ""}, {"", "", "", "", "", "", "1A", "", ""})
        LegendJobsTests.WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Land", "1A"})
        ProgramHost.Run(Sub()
                            Settings.ProjectFolder = dir
                            Pro.VELMELIN.EditSettings({"CODE1 USER1 PERC1", "CODE2 USER2 PERC2", "CODE3 USER3 PERC3"})
                            Pro.VELMELIN.LCCSpath = Path.Combine(dir, "land.mdb")
                            Pro.VELMELIN.LCCSlegendName = "Land"
                        End Sub)
        JobSteps.AnswerMessage(DialogResult.No) ' no export
        ProgramHost.Answer(DialogResult.Cancel) ' the report window
        ProgramHost.Execute("LCCSshowReportShort")
        ' a blank coding keeps the previous one: the first polygon leaves NC in year 2, the second in year 3
        Dim nc As DichiarazioniGeoVIS.ClassStatistics = ProgramHost.Run(Function() CType(ClassStatList("NC"), DichiarazioniGeoVIS.ClassStatistics))
        ' ClassStatList is keyed by class code. Each polygon has area 100, so NC loses one
        ' polygon's area in year 2 and one in year 3, each time to 1A only.
        Assert.Equal(100.0, nc.Year2LostArea)
        Assert.Equal({"1A"}, nc.Year2ChangesTo.Cast(Of DichiarazioniGeoVIS.ClassVariations).Select(Function(c) c.ClassCode).ToArray())
        Assert.Equal(100.0, nc.Year3LostArea)
        Assert.Equal({"1A"}, nc.Year3ChangesTo.Cast(Of DichiarazioniGeoVIS.ClassVariations).Select(Function(c) c.ClassCode).ToArray())
    End Sub

    <Fact>
    Public Sub ExportNeedsTwoCodings()
        ' There is a single coding, and the second slot of the settings is <empty>.
        Dim dir As String = JobSteps.NewMainLayer({"CODE1", "USER1", "PERC1"}, {"A", "a", "100"})
        ProgramHost.Run(Sub()
                            Settings.ProjectFolder = dir
                            Pro.VELMELIN.EditSettings({"CODE1 USER1 PERC1", "<empty>"})
                        End Sub)
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("GENEsaveCSV")
        ' The export stops with the years-not-set message and writes no change table.
        Assert.Equal(BralaRo.My.Resources.ErrorYearsNotSet, JobSteps.Said.Last())
        Assert.False(File.Exists(Path.Combine(dir, "ChngDB.dbf")))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheChangeMatrixOfTheTwoCodings()
        ' RC_ExportChanges returns the path it wrote, which must be the same .csv path it was
        ' given.
        Dim csv As String = Path.Combine(ProgramHost.NewFolder(), "changes.csv")
        Assert.Equal(csv, ProgramHost.Run(Function()
                                              HoldTwoCodingsOfTwoClasses()
                                              Return ReportChanges.RC_ExportChanges(csv)
                                          End Function))
        Dim lines() As String = File.ReadAllLines(csv)
        Assert.Equal("CHANGES FROM TIME 1 TO 2 (AREA)", lines(0))
        Assert.Equal("Attribute 1 : CODE1", lines(1))
        Assert.Equal(";Forest;Crop;TOTAL", lines(4))
        ' These values are worked from the matrix of HoldTwoCodingsOfTwoClasses. The forest row
        ' has 10 stayed plus 5 to crop, giving 15. The crop column has 5 plus 20, giving 25, and
        ' the grand total is 35.
        Assert.Equal("Forest;10;5;15", lines(5))
        Assert.Equal("TOTAL;10;25;35", lines(7))
        ' Further down, the file repeats the table for polygon counts; its forest row has one
        ' polygon that stayed and one that changed, 2 in all.
        Assert.Equal("Forest;1;1;2", lines(14))
    End Sub

    <Fact>
    Public Sub XlsExportGoesThroughTheExcelAutomation()
        Dim xls As String = Path.Combine(ProgramHost.NewFolder(), "changes.xls")
        Assert.Equal(xls, ProgramHost.Run(Function()
                                              HoldTwoCodingsOfTwoClasses()
                                              Return ReportChanges.RC_ExportChanges(xls)
                                          End Function))
        ' an .xls workbook (OLE2 compound file), not the .csv written when Excel is missing
        Assert.Equal({&HD0, &HCF, &H11, &HE0}, File.ReadAllBytes(xls).Take(4).Select(Function(b) CInt(b)).ToArray())
        Assert.False(File.Exists(Path.ChangeExtension(xls, ".csv")))
    End Sub

    <Fact>
    Public Sub ReportIsWrittenFromTheSupportTemplateIntoTheProjectFolder()
        ' RC_FillReport takes the template name, writes the filled copy into
        ' Settings.ProjectFolder and returns its path.
        Dim dir As String = ProgramHost.NewFolder()
        Dim report As String = ProgramHost.Run(Function()
                                                   HoldTwoCodingsOfTwoClasses()
                                                   Settings.ProjectFolder = dir
                                                   Return ReportChanges.RC_FillReport("ChangesReport_SHORT.htm")
                                               End Function)
        Assert.Equal(Path.Combine(dir, "ChangesReport_SHORT.htm"), report.Replace("\", "/"))
        Dim html As String = File.ReadAllText(report)
        ' Each class of ClassStatList gives a table row with its code and its name.
        Assert.Contains("<TD>F</TD><TD>Forest</TD>", html)
        Assert.Contains("<TD>C</TD><TD>Crop</TD>", html)
        ' No %% marker of the template may be left unfilled.
        Assert.DoesNotContain("%%", html)
        ' Both images must be copied next to the report in the project folder.
        Assert.True(File.Exists(Path.Combine(dir, "ArrowDown.gif")) And File.Exists(Path.Combine(dir, "AreaVariable.gif")))
    End Sub

    ''' <summary>What the Jet part of a report leaves: two codings, two classes and their change matrix.</summary>
    Private Shared Sub HoldTwoCodingsOfTwoClasses()
        ' Each call replaces the shared statistics, coding list and class list with new objects,
        ' so the data of an earlier test is not reused.
        GlobalStat = New DichiarazioniGeoVIS.GlobalStatistics
        ' YearsList is keyed by the code field of each coding, and each entry carries its coding
        ' number 1 or 2.
        YearsList = New Collection From {{New DichiarazioniGeoVIS.YearSettings(1, "CODE1", "USER1", "PERC1"), "CODE1"},
                                         {New DichiarazioniGeoVIS.YearSettings(2, "CODE2", "USER2", "PERC2"), "CODE2"}}
        ClassStatList = New Collection
        For Each c In {({"F", "Forest"}), ({"C", "Crop"})}
            Dim stat As New DichiarazioniGeoVIS.ClassStatistics(c(0), c(0), c(1))
            ' ClassCounter is set before Add, so it is the 1-based position the class takes:
            ' forest 1 and crop 2. These are also its row and column indices in the matrix below.
            stat.ClassCounter = ClassStatList.Count + 1
            ClassStatList.Add(stat, c(0))
        Next
        ' area (0) and polygons (2): 10 of forest stayed, 5 became crop, 20 of crop stayed
        Dim m(3, 3, 4) As Double
        ' Indices 1 and 2 are the classes, the row for the first coding and the column for the
        ' second; index 3 holds the totals.
        m(1, 1, 0) = 10 : m(1, 2, 0) = 5 : m(2, 2, 0) = 20 : m(1, 1, 2) = 1 : m(1, 2, 2) = 1 : m(2, 2, 2) = 2
        For i As Integer = 1 To 2
            ' Only the area slot 0 and the polygon slot 2 get totals, while slots 1, 3 and 4 stay
            ' zero.
            For k As Integer = 0 To 2 Step 2
                ' These lines compute the row total, the column total and the running grand total.
                ' For area, m(1,3)=15, m(3,2)=25, and m(3,3) adds 15 and 20 to reach 35.
                m(i, 3, k) = m(i, 1, k) + m(i, 2, k)
                m(3, i, k) = m(1, i, k) + m(2, i, k)
                m(3, 3, k) += m(i, 3, k)
            Next
        Next
        ' The matrix goes by reflection into the non-public shared field matYear12 of
        ' ReportChanges, from which the export and report tests above take their numbers.
        GetType(ReportChanges).GetField("matYear12", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, m)
    End Sub

    <Fact>
    Public Sub RegionOfInterestIsSavedResetAndRestored()
        ' The three squares have codes A, B and C, as feature ids 1 to 3.
        Dim dir As String = JobSteps.NewMainLayer({"CODE"}, {"A"}, {"B"}, {"C"})
        ' Selecting CODE != B leaves features 1 and 3 selected.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON CODE != B NEW"))
        Dim roi As String = Path.Combine(dir, "area.roi")
        ' The backup answers a file dialog first and then a message.
        JobSteps.AnswerFileName(roi)
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("MCMLbackupSel")
        ' The .roi file lists the selected ids one per line. A shapefile of the region is saved
        ' beside it. area.roinfo (the .roi name plus nfo) starts with the theme and the selected
        ' and total counts.
        Assert.Equal({"1", "3"}, File.ReadAllLines(roi))
        Assert.True(File.Exists(Path.Combine(dir, "area.shp")))
        Assert.Equal({"THEME;" & JobSteps.MainLayer, "NUMBER OF SELECTED FEATURES;2", "NUMBER OF ALL FEATURES;3"}, File.ReadAllLines(roi & "nfo").Take(3).ToArray())

        ' Reset clears both the selection and the current region setting.
        ProgramHost.Execute("MCMLresetSel")
        Assert.Equal("0", ProgramHost.Request("THEME_SELECTED_NUMBER |" & JobSteps.MainLayer & "| POLYGON"))
        Assert.Equal("", ProgramHost.Run(Function() Settings.ROIcurrent))

        JobSteps.AnswerFileName(roi)
        JobSteps.AnswerMessage(DialogResult.OK)
        ' Restore reads the ids back, selects them and records the file as the current region.
        ProgramHost.Execute("MCMLrestoreSel")
        Assert.Equal("1,3", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & JobSteps.MainLayer & "| POLYGON"))
        Assert.Contains("Selected features: 2 / 3", JobSteps.Said.Last())
        Assert.Equal(roi, ProgramHost.Run(Function() Settings.ROIcurrent))
    End Sub

    <Fact>
    Public Sub ReviewCursorIsSavedReloadedAndSteppedThrough()
        Dim dir As String = JobSteps.NewMainLayer({"CODE"}, {"A"}, {"B"}, {"C"})
        Dim cur As String = Path.Combine(dir, "review.cur")
        JobSteps.AnswerMessage(DialogResult.OK) ' nothing selected: use all polygons
        JobSteps.AnswerFileName(cur)
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("MCMLbackupCur")
        ' With nothing selected, every polygon goes into the cursor file.
        Assert.Equal("SELECTED FEATURES;1,2,3", File.ReadLines(cur).First())
        ProgramHost.Execute("MCMLresetCur")
        ' After a reset, the stepping buttons are hidden.
        Assert.False(ProgramHost.Run(Function() ProgramHost.Main.CURnext.Visible))

        JobSteps.AnswerFileName(cur)
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("MCMLrestoreCur")
        ' Each reading pairs the selected feature id with the position shown on the progress
        ' button, for example 2 2/3.
        Dim at = Function() ProgramHost.Request("THEME_SELECTED_FEATUREID |" & JobSteps.MainLayer & "| POLYGON") & " " & ProgramHost.Run(Function() ProgramHost.Main.CURprogress.ToolTipText)
        Assert.Equal("1 1/3", at())
        Assert.True(ProgramHost.Run(Function() ProgramHost.Main.CURnext.Visible))
        ProgramHost.Execute("MCMLnextCur")
        Assert.Equal("2 2/3", at())
        ProgramHost.Execute("MCMLlastCur")
        Assert.Equal("3 3/3", at())
        ' Previous goes back to feature 2, which the next delete removes. The cursor stays at
        ' position 2, now showing feature 3, of 2.
        ProgramHost.Execute("MCMLpreviousCur")
        JobSteps.AnswerMessage(DialogResult.Yes)
        ProgramHost.Execute("MCMLdelitemCur")
        Assert.Equal("3 2/2", at())
        ProgramHost.Execute("MCMLfirstCur")
        Assert.Equal("1 1/2", at())
        ' the position typed in the box of the progress bar: the last one
        LayerJobsTests.AnswerText("2")
        ' Clicking the progress button asks for a position, and the queued 2 jumps to the second
        ' entry, feature 3.
        ProgramHost.Run(Sub() ProgramHost.Main.CURprogress.PerformClick())
        Assert.Equal("3 2/2", at())
        JobSteps.AnswerMessage(DialogResult.Yes)
        ' Deleting at the last position moves to the remaining entry, feature 1, of 1.
        ProgramHost.Execute("MCMLdelitemCur")
        Assert.Equal("1 1/1", at())
        ' the only entry left is deleted too: the list shows nothing
        JobSteps.AnswerMessage(DialogResult.Yes)
        ProgramHost.Execute("MCMLdelitemCur")
        ProgramHost.Execute("MCMLshowCur")
        Assert.Equal("0", ProgramHost.Request("THEME_SELECTED_NUMBER |" & JobSteps.MainLayer & "| POLYGON"))
    End Sub

    <Fact>
    Public Sub SegmentationClipsToTheRegionOfInterestAndRemovesItsWorkLayerOnCancel()
        Dim dir As String = JobSteps.NewMainLayer({"CODE"}, {"A"}, {"B"})
        Dim roi As String = Path.Combine(dir, "area.roi")
        ' The region file lists only feature 2.
        File.WriteAllLines(roi, {"2"})
        ' The segmented raster layer name is read before the command so that its removal can be
        ' checked at the end.
        Dim layer As String = ProgramHost.Run(Function() Settings.LayerSegmentatedRaster)
        ProgramHost.Run(Sub()
                            Settings.ROIcurrent = roi
                            ' The region options are stored in the interface settings before the
                            ' command runs: process outside, keep inside, drop outside.
                            MainInterface.SaveSetting("Interface", "RoiProcess", "Outside")
                            MainInterface.SaveSetting("Interface", "RoiPreserveInside", "Yes")
                            MainInterface.SaveSetting("Interface", "RoiPreserveOutside", "No")
                        End Sub)
        JobSteps.AnswerMessage(DialogResult.OK)
        ' The region dialog is confirmed with its OK button.
        ProgramHost.Answer(Sub(f) CType(f, madROItype).btOk.PerformClick())
        JobSteps.AnswerMessage(DialogResult.OK) ' the ROI information
        JobSteps.AnswerMessage(DialogResult.OK) ' elapsed time
        Dim sent() As String = JobSteps.Recorded("RTLSsegmentToRaster")
        ' The commands must show this order: the selection is restored from the region file, the
        ' region shape is passed with ERASE, the layer is saved, the segmentation runs, and a
        ' theme is deleted last.
        JobSteps.AssertSent(sent, "THEME_SELECTION_RESTORE |" & JobSteps.MainLayer & "| |" & roi & "| POLYGON",
                            "RASTERS_SEGMENTATION_ROISHAPE |" & Path.ChangeExtension(roi, "shp") & "| ERASE",
                            "THEME_SAVESHAPE |" & JobSteps.MainLayer & "| |",
                            "RASTERS_SEGMENTATION_UNIONSHAPE |",
                            "RASTERS_SEGMENTATION_RASTER |" & layer & "|",
                            "RASTERS_SEGMENTATION_POLIGONI |" & JobSteps.MainLayer & "|",
                            "EXECUTE_MENU_COMMAND_ID 33665", "THEME_DELETE")
        ' An empty THEME_NUMBER answer means the segmented raster layer no longer exists.
        Assert.Equal("", ProgramHost.Request("THEME_NUMBER |" & layer & "|"))
    End Sub

    <Fact>
    Public Sub RasterClassificationTakesTheSignaturesOfTheTrainingAreas()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        JobSteps.AnswerMessage(DialogResult.OK)
        JobSteps.AnswerMessage(DialogResult.OK)
        Dim sent() As String = JobSteps.Recorded("RTLSrasterClassify")
        ' The three layer names come from the settings in a single host call.
        Dim names = ProgramHost.Run(Function() {Settings.LayerSamples, Settings.LayerClassifiedRaster, Settings.LayerMain})
        ' Signatures come from the samples layer, the raster goes to the classified raster layer
        ' and the polygons are the main layer's; the editor menu command runs last.
        JobSteps.AssertSent(sent, "RASTERS_CLASSIFY_FIRME |" & names(0) & "|", "RASTERS_CLASSIFY_RASTER |" & names(1) & "|", "RASTERS_CLASSIFY_POLIGONI |" & names(2) & "|", "EXECUTE_MENU_COMMAND_ID 33666")
    End Sub

    <Fact>
    Public Sub PolygonClassificationByPixelColoursTheResultByClass()
        Dim dir As String = JobSteps.NewMainLayer({"CODE"}, {"A"}, {"B"})
        ' A one-row training layer with CLASS 1 is loaded as the samples layer.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerSamples & "| |" & TestShapefile.Write(dir, "train", {"CLASS"}, {"1"}) & "| POLYGON"))
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("IMAGEPROCESSING_DIALOG_RESULT PolygonsClassifyByPixel 1"))
        JobSteps.AnswerMessage(DialogResult.OK)
        JobSteps.AnswerMessage(DialogResult.OK)
        Dim sent() As String = JobSteps.Recorded("RTLSpolygonsClassByPixel")
        Dim support As String = ProgramHost.Run(Function() Settings.DirSupport)
        ' After the classification, the default legend is loaded, random colours are set on
        ' CLASS1, and a legend is loaded once more.
        JobSteps.AssertSent(sent, "POLYGONS_CLASSIFY_FIRME |" & JobSteps.SamplesLayer & "|", "POLYGONS_CLASSIFY_POLIGONI |" & JobSteps.MainLayer & "|", "EXECUTE_MENU_COMMAND_ID 33671",
                            "THEME_LOADLEGEND |" & JobSteps.MainLayer & "| |" & support & "\DefaultBase.sho| POLYGON",
                            "THEME_RANDOMCOLOR_LEGEND |" & JobSteps.MainLayer & "| POLYGON CLASS1 9999 1 1 0 0 0 255 255 255",
                            "THEME_LOADLEGEND |" & JobSteps.MainLayer & "| |")
    End Sub

    <Fact>
    Public Sub PolygonClassificationNeedsTrainingAreas()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        JobSteps.AnswerMessage(DialogResult.OK)
        Dim sent() As String = JobSteps.Recorded("RTLSpolygonsClassByObject")
        ' With no samples loaded, the command stops with the no-training-areas message and never
        ' sends the editor's menu command.
        Assert.StartsWith(BralaRo.My.Resources.InfoNoTraingAreas, JobSteps.Said.Last())
        Assert.DoesNotContain(sent, Function(c) c.StartsWith("EXECUTE_MENU_COMMAND_ID"))
    End Sub

    <Fact>
    Public Sub ChangeDetectionLoadsTheChangeLegendAndDropsItsWorkRaster()
        JobSteps.NewMainLayer({"CODE"}, {"A"})
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("IMAGEPROCESSING_DIALOG_RESULT PolygonsChangeDetectionByPixel 1"))
        JobSteps.AnswerMessage(DialogResult.OK)
        JobSteps.AnswerMessage(DialogResult.OK)
        Dim sent() As String = JobSteps.Recorded("RTLSchangeDetection")
        ' The detection writes into the temporary raster #TMPCHANGEDETECTION#, then loads the
        ' DefaultCD5classes legend on the main layer and deletes a theme.
        JobSteps.AssertSent(sent, "POLYGONS_CHANGE_DETECTION_POLIGONI |" & JobSteps.MainLayer & "|", "POLYGONS_CHANGE_DETECTION_RASTER |#TMPCHANGEDETECTION#|", "EXECUTE_MENU_COMMAND_ID 33673",
                            "THEME_LOADLEGEND |" & JobSteps.MainLayer & "| |" & ProgramHost.Run(Function() Settings.DirSupport) & "\DefaultCD5classes.sho| POLYGON", "THEME_DELETE")
        ' The temporary raster theme must no longer exist afterwards.
        Assert.Equal("", ProgramHost.Request("THEME_NUMBER |#TMPCHANGEDETECTION#|"))
    End Sub

    <Fact>
    Public Sub CrossCorrelationSelectsAndCountsTheChangedPolygons()
        ' The three squares carry change percentages of 80, 10 and 60.
        JobSteps.NewMainLayer({"CHANGEPERC"}, {"80"}, {"10"}, {"60"})
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("IMAGEPROCESSING_DIALOG_RESULT PolygonsChangeDetectionByCross 1"))
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Answer(DialogResult.OK) ' the name of the new raster theme, as proposed
        JobSteps.AnswerMessage(DialogResult.OK)
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("RTLScrossCorrelation")
        ' Features 1 and 3 are selected, and feature 2 is not.
        Assert.Equal("1,3", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & JobSteps.MainLayer & "| POLYGON"))
        ' The count message is the second-last one answered, since one more message follows it.
        Assert.Equal(BralaRo.My.Resources.MadCatCrossCorrelationSelectedChangedPolygons.Replace("%N%", "2"), JobSteps.Said(JobSteps.Said.Count - 2))
        ProgramHost.Run(Sub() Theme.ThemeDelete("CrossCorrelation")) ' the correlation raster stays with the project
    End Sub

End Class

''' <summary>Steps the job tests share: a new project with a main layer, answers that keep what a message said, the commands sent.</summary>
Friend Module JobSteps

    ''' <summary>The texts of the message boxes answered through AnswerMessage, in order.</summary>
    Public ReadOnly Said As New List(Of String)

    ''' <summary>
    ''' The name is read through the host on each use, so it always follows the current
    ''' Settings.LayerMain.
    ''' </summary>
    Public ReadOnly Property MainLayer As String
        Get
            Return ProgramHost.Run(Function() Settings.LayerMain)
        End Get
    End Property

    Public ReadOnly Property SamplesLayer As String
        Get
            Return ProgramHost.Run(Function() Settings.LayerSamples)
        End Get
    End Property

    ''' <summary>A new project (PROJnew) whose main layer holds one square per row; returns the folder of its shapefile.</summary>
    Public Function NewMainLayer(ByVal fields() As String, ByVal ParamArray rows()() As String) As String
        ' Each project gets a fresh folder, and the shapefile in it is named seg.
        Dim dir As String = ProgramHost.NewFolder()
        Dim shp As String = TestShapefile.Write(dir, "seg", fields, rows)
        ' The project is marked unmodified before PROJnew, and a single message answer is queued
        ' for the command.
        ProgramHost.Run(Sub() SetProjectModified(False))
        AnswerMessage(DialogResult.OK) ' the new project is ready
        ProgramHost.Execute("PROJnew")
        ' The test shapefile is loaded into the main layer of the new project.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & shp & "| POLYGON"))
        ' Messages answered during setup are dropped, so Said holds only those of the test.
        Said.Clear()
        Return dir
    End Function

    ''' <summary>Answers the next message box with result and keeps its text in Said.</summary>
    Public Sub AnswerMessage(ByVal result As DialogResult)
        ProgramHost.Answer(Sub(f)
                               ' msgbox_text is read by reflection. On a form without that field,
                               ' the null-conditional skips GetValue and Nothing is kept, so any
                               ' form can still be answered.
                               Said.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)))
                               f.DialogResult = result
                           End Sub)
    End Sub

    ''' <summary>Answers the next file dialog: the name typed in its file name box, then Open or Save.</summary>
    Public Sub AnswerFileName(ByVal fileName As String)
        ProgramHost.Answer(Sub(f)
                               ' The editable combo box (DropDown style) is taken as the file name
                               ' box.
                               ProgramHost.AllControls(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                               ' Ampersands are stripped, so captions carrying a mnemonic still
                               ' match Open or Save.
                               ProgramHost.AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save").PerformClick()
                           End Sub)
    End Sub

    ''' <summary>Runs a command as ExecuteFunction does and returns what it sends to the map editor, as the editor's batch recording keeps it.</summary>
    Public Function Recorded(ByVal command As String) As String()
        ' Each call records into a new folder, so earlier recordings never mix in.
        Dim tnl As String = Path.Combine(ProgramHost.NewFolder(), "sent.tnl")
        ProgramHost.Run(Sub()
                            ProgramHost.Main.ShArcMF.TNLexecute("BATCH_START |" & tnl & "|")
                            Try
                                MainInterface.ExecuteFunction(command, "Test")
                            Finally
                                ' Finally stops the recording even when the command throws.
                                ProgramHost.Main.ShArcMF.TNLexecute("BATCH_STOP")
                            End Try
                        End Sub)
        Return File.ReadAllLines(tnl)
    End Function

    ''' <summary>Checks that commands starting with each of the texts were sent, in that order.</summary>
    Public Sub AssertSent(ByVal sent() As String, ByVal ParamArray texts() As String)
        Dim found As New List(Of String), at As Integer = 0
        ' Each text is matched against the first later command that starts with it, and commands
        ' in between are skipped, so the texts must appear as an ordered subsequence by prefix.
        For Each t As String In texts
            While at < sent.Length AndAlso Not sent(at).StartsWith(t)
                at += 1
            End While
            ' For example, sent {A1, B, A2} and texts {A, A} match A1 and then A2. Once a text
            ' misses, at passes the end, and every later text is marked as missing too.
            found.Add(If(at < sent.Length, t, "(not sent after the previous) " & t))
            at += 1
        Next
        ' Comparing against texts makes a failure show which texts were not found in order.
        Assert.Equal(texts, found.ToArray())
    End Sub

End Module
