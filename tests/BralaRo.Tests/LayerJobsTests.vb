Imports System.Reflection
Imports BralaRo.GeoVIS
Imports BralaRo.GeoVIS.DichiarazioniGeoVIS

''' <summary>Vector layers, reference layers, rasters, coordinates.</summary>
Public Class LayerJobsTests

    <Fact>
    Public Sub WorkingLayersLoadAndSaveShapefilesWithTheirAttributes()
        Dim dir As String = ProgramHost.NewFolder()
        ' Two rows give two polygons with CODE values A and B; the returned path is the .shp that
        ' the queued file answers hand to the load commands below.
        Dim shp As String = TestShapefile.Write(dir, "seg", {"CODE"}, {"A"}, {"B"})
        ' The .att file beside the shapefile holds a tab-separated header naming the field LC with
        ' its format LC:C:10:0, then one value per polygon in order, so the first polygon gets
        ' forest and the second water.
        File.WriteAllLines(Path.ChangeExtension(shp, ".att"), {"TNATT" & vbTab & "LC:C:10:0", "forest", "water"})
        Dim saved As String = Path.Combine(dir, "out.shp")
        NewProject()
        ' Each file answer is queued before the Execute whose dialog takes it; queued in another
        ' order, a load would receive the wrong path.
        ProgramHost.AnswerFile(shp)
        ProgramHost.Execute("MCMLload")
        Dim rows As New List(Of String), combo As New List(Of String)
        ' The themes window is toggled open here and closed again after its rows are read, so
        ' later commands run with it hidden.
        ProgramHost.Execute("GENEtoggleWinThemes")
        ' Each row is reduced to the theme name, then subitems 2 and 3 (object count and path),
        ' joined with semicolons so one string can be compared.
        ProgramHost.Run(Sub() rows.AddRange(BralaRo.My.MyProject.Forms.madThemesManager.listThemes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ";" & i.SubItems(2).Text & ";" & i.SubItems(3).Text)))
        ProgramHost.Execute("GENEtoggleWinThemes")
        Assert.Equal(Settings.LayerMain & ";2 objects;" & shp, rows(0))
        ' The reclass dialog is answered with Cancel once its attribute combo has been read, so no
        ' reclassification runs; only the attributes offered are checked.
        ProgramHost.Answer(Sub(f)
                               combo.AddRange(CType(f, genReclassTableValue).cmbAttribute.Items.Cast(Of String))
                               f.DialogResult = DialogResult.Cancel
                           End Sub)
        ProgramHost.Execute("GENEreclassTable")
        Assert.Equal({"LC"}, combo)

        ProgramHost.AnswerFile(saved)
        ' AnswerMessage returns an empty list that is filled only when the message box opens
        ' inside MCMLsave, so the list is asserted after Execute.
        Dim said = AnswerMessage()
        ProgramHost.Execute("MCMLsave")
        Assert.Equal({BralaRo.My.Resources.Resources.InfoDataSaved}, said)
        ' The saved .att keeps the field format of the header: the second tab-separated field of
        ' its first line.
        Assert.Equal("LC:C:10:0", File.ReadAllLines(Path.ChangeExtension(saved, ".att"))(0).Split(ControlChars.Tab)(1))
        ProgramHost.AnswerFile(saved)
        ProgramHost.Execute("MCSLload")
        ProgramHost.AnswerFile(saved)
        ProgramHost.Execute("MCELload")
        ' The same saved file is loaded into both the samples and the extra layer; each must keep
        ' the two polygons and the LC attribute written by the save.
        For Each layer As String In {Settings.LayerSamples, Settings.LayerExtra}
            Assert.Equal("2", ProgramHost.Request("THEME_NUMPOLYGONS |" & layer & "|"))
            Assert.Equal("LC", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & layer & "| POLYGON"))
            ' The point 15,5 falls in the second polygon, which the second value line of the .att
            ' coded water.
            Assert.Equal("water", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & layer & "| POLYGON LC 15 5"))
        Next
    End Sub

    <Fact>
    Public Sub LoadingIntoAMainLayerWithPolygonsMergesOnYesAndReplacesOnNo()
        Dim dir As String = ProgramHost.NewFolder()
        Dim first As String = TestShapefile.Write(dir, "first", {"CODE"}, {"A"}, {"B"})
        Dim other As String = TestShapefile.Write(dir, "other", {"CODE"}, {"C"})
        NewProject()
        ProgramHost.AnswerFile(first)
        ProgramHost.Execute("MCMLload")
        ProgramHost.AnswerFile(other)
        ' Yes merges: the 2 polygons already loaded plus 1 give 3, while the theme keeps the first
        ' file's path.
        ProgramHost.Answer(DialogResult.Yes)
        ProgramHost.Execute("MCMLload")
        Assert.Equal("3", ProgramHost.Request("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|"))
        Assert.Equal(first, ProgramHost.Run(Function() Settings.GeneralThemes.Item(Settings.LayerMain).Path))
        ' An empty answer means no theme named TempCopyUnder is left behind by the merge.
        Assert.Equal("", ProgramHost.Request("THEME_NUMBER TempCopyUnder"))
        ProgramHost.AnswerFile(other)
        ' No replaces the layer's content: the count drops to the single polygon of the other file
        ' and the path becomes that file.
        ProgramHost.Answer(DialogResult.No)
        ProgramHost.Execute("MCMLload")
        Assert.Equal("1", ProgramHost.Request("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|"))
        Assert.Equal(other, ProgramHost.Run(Function() Settings.GeneralThemes.Item(Settings.LayerMain).Path))
    End Sub

    <Fact>
    Public Sub SavingTheExtraLayerPointsWithNoPointsSaysSoAndAsksNoFile()
        ' A fresh project's extra layer has no points, so the command only reports the error; no
        ' file answer is queued, and the one message answer is taken by that error.
        NewProject()
        Dim said = AnswerMessage()
        ProgramHost.Execute("MCELsavePTS")
        Assert.Equal({BralaRo.My.Resources.Resources.ErrorNoObjectInCurrentLayer}, said)
    End Sub

    <Fact>
    Public Sub ReferenceManagerAddsMovesStylesAndRemovesLayers()
        Dim dir As String = ProgramHost.NewFolder()
        Dim roads As String = TestShapefile.Write(dir, "roads", {"NAME"}, {"A"})
        Dim rivers As String = TestShapefile.Write(dir, "rivers", {"NAME"}, {"B"}, {"C"})
        NewProject()
        ProgramHost.AnswerFile(roads)
        ' roads is added outside the manager; rivers is added through the manager's Add button,
        ' which takes the rivers file answer queued below.
        ProgramHost.Execute("MCRLaddLayer")
        Dim rows As New List(Of String), order As New List(Of String)
        Dim listed = Sub(m As madReferenceManager) rows.Add(String.Join(",", m.listThemes.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ":" & i.SubItems(1).Text & ":" & i.SubItems(2).Text)))
        ' Theme numbers 4 and 5 are the positions of the two reference layers in the engine's
        ' theme list; their names record the order after each move.
        Dim themeOrder = Sub() order.Add(ProgramHost.Main.ShArcMF.TNLrequest("THEME_NAME 4") & "," & ProgramHost.Main.ShArcMF.TNLrequest("THEME_NAME 5"))
        ' BeginInvoke defers the clicks to the message loop, so they run once the manager dialog
        ' is up rather than inside the answer callback.
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                               Dim m As madReferenceManager = CType(f, madReferenceManager)
                                                               m.btAdd.PerformClick()
                                                               listed(m)
                                                               themeOrder()
                                                               ' Selecting item 1 and pressing Up turns
                                                               ' rivers,roads into roads,rivers; item 0 Down then
                                                               ' swaps them back, giving the three orders asserted
                                                               ' below.
                                                               m.listThemes.Items(1).Selected = True
                                                               m.btUp.PerformClick()
                                                               themeOrder()
                                                               m.listThemes.Items(0).Selected = True
                                                               m.btDown.PerformClick()
                                                               themeOrder()
                                                               m.listThemes.Items(1).Selected = True
                                                               ' Symbology is handed to the engine; the menu
                                                               ' command id 33015 asserted below records it.
                                                               m.btSymbology.PerformClick()
                                                               m.listThemes.Items(1).Selected = True
                                                               ' Deleting item 1 removes roads, so the second
                                                               ' listing shows rivers alone and the roads theme
                                                               ' number is empty.
                                                               m.btDel.PerformClick()
                                                               listed(m)
                                                               m.btExit.PerformClick()
                                                           End Sub)))
        ProgramHost.AnswerFile(rivers)
        ProgramHost.Execute("MCRLreferenceManager")
        Assert.Equal({"rivers:" & BralaRo.My.Resources.Resources.InfoPOLYGONS & ":2 objects,roads:" & BralaRo.My.Resources.Resources.InfoPOLYGONS & ":1 objects", "rivers:" & BralaRo.My.Resources.Resources.InfoPOLYGONS & ":2 objects"}, rows)
        Assert.Equal({"rivers,roads", "roads,rivers", "rivers,roads"}, order)
        Assert.Equal("33015", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        Assert.Equal("", ProgramHost.Request("THEME_NUMBER roads"))
    End Sub

    <Fact>
    Public Sub RasterManagerLoadsARasterWithShortNameAndDateThenEditsSavesAndUnloadsIt()
        ' Rows {1},{1} give a 1-wide, 2-high image; with 5-unit cells its extent is x 0-5, y 0-10,
        ' which is why the info label ends with 0 , 0 - 5 , 10.
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1}, {1})
        NewProject()
        ProgramHost.Execute("APPLFRAtools")
        Dim rows As New List(Of String), info As String = ""
        Dim listed = Sub(m As madRasterManager) rows.Add(String.Join(",", m.listThemes.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(";", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(x) x.Text)))))
        ' First answer: the manager, whose deferred clicks load the raster, reopen it by double
        ' click, save it and unload it, listing the rows after each load, edit and unload.
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                               Dim m As madRasterManager = CType(f, madRasterManager)
                                                               m.btLoadRaster.PerformClick()
                                                               listed(m)
                                                               m.listThemes.Items(0).Selected = True
                                                               ' OnDoubleClick is protected, so it is raised
                                                               ' through reflection to reach the list's
                                                               ' double-click handler, which reopens the load
                                                               ' dialog for the selected raster.
                                                               GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.listThemes, {EventArgs.Empty})
                                                               listed(m)
                                                               m.listThemes.Items(0).Selected = True
                                                               m.btSaveSel.PerformClick()
                                                               m.listThemes.Items(0).Selected = True
                                                               m.btUnloadSel.PerformClick()
                                                               listed(m)
                                                               m.btExit.PerformClick()
                                                           End Sub)))
        ' Second answer: the load dialog opened by Load raster; Open takes the file answer, then a
        ' reference date of 15 March 2010 is set before opening in full.
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                               Dim l As fraLoadRaster = CType(f, fraLoadRaster)
                                                               l.btOpen.PerformClick()
                                                               info = l.lbInfo.Text
                                                               l.chkDateReference.Checked = True
                                                               l.dtDateReference.Value = New Date(2010, 3, 15)
                                                               l.btOpenFull.PerformClick()
                                                           End Sub)))
        ProgramHost.AnswerFile(img)
        ' SCN answers the input box that follows the file dialog; the first listing shows it as
        ' the short name.
        AnswerText("SCN")
        ' Third answer: the load dialog reopened by the double click, renaming to SC2 and clearing
        ' the date, so the second listing has an empty date column.
        ProgramHost.Answer(Sub(f)
                               Dim l As fraLoadRaster = CType(f, fraLoadRaster)
                               l.txtShortName.Text = "SC2"
                               l.chkDateReference.Checked = False
                               l.btOpenFull.PerformClick()
                           End Sub)
        ProgramHost.Execute("MADCATrasterManager")
        ProgramHost.Execute("APPLMADtools")
        ' Three listings: after loading, after editing, and after unloading, when the list is
        ' empty and joins to an empty string.
        Assert.Equal({"scene;RASTER;" & img & ";;;SCN;" & New Date(2010, 3, 15).ToShortDateString(), "scene;RASTER;" & img & ";;;SC2;", ""}, rows)
        Assert.EndsWith(": 0 , 0 - 5 , 10", info)
        ' Save selection asks the engine to save the colours of theme scene with its file.
        Assert.Equal("|scene| |" & img & "|", ProgramHost.Request("THEME_SAVERASTERCLR"))
        Assert.Equal("", ProgramHost.Request("THEME_NUMBER scene"))
    End Sub

    <Fact>
    Public Sub RasterNamedWithADateGetsThatDateWhenLoadedAndEdited()
        ' The digits 20200615 at the end of the file name set the reference date 15 June 2020.
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene20200615", {1})
        NewProject()
        ProgramHost.Execute("APPLFRAtools")
        Dim dates As New List(Of Date)
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                               Dim m As madRasterManager = CType(f, madRasterManager)
                                                               m.btLoadRaster.PerformClick()
                                                               m.listThemes.Items(0).Selected = True
                                                               GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.listThemes, {EventArgs.Empty})
                                                               m.btExit.PerformClick()
                                                           End Sub)))
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                               Dim l As fraLoadRaster = CType(f, fraLoadRaster)
                                                               l.btOpen.PerformClick()
                                                               ' The date is read after Open, when the dialog has
                                                               ' taken the file name.
                                                               dates.Add(l.dtDateReference.Value)
                                                               l.btOpenFull.PerformClick()
                                                           End Sub)))
        ProgramHost.AnswerFile(img)
        AnswerText("SCN")
        ProgramHost.Answer(Sub(f)
                               ' The same date is read again when the dialog is reopened by the
                               ' double click.
                               dates.Add(CType(f, fraLoadRaster).dtDateReference.Value)
                               CType(f, fraLoadRaster).btOpenFull.PerformClick()
                           End Sub)
        ProgramHost.Execute("MADCATrasterManager")
        ProgramHost.Execute("APPLMADtools")
        Assert.Equal({New Date(2020, 6, 15), New Date(2020, 6, 15)}, dates)
    End Sub

    <Fact>
    Public Sub CalculatorCancelledAtTheThemeNameIsNotAnUnknownCommand()
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1})
        NewProject()
        ' The raster theme is added directly, so the calculator has a raster to work on without
        ' the load dialogs.
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img))
        ' No assertion follows: the theme-name box is answered with an empty text, and the test
        ' passes if RTLSrasterCalculate returns without error.
        AnswerText("")
        ProgramHost.Execute("RTLSrasterCalculate")
    End Sub

    <Fact>
    Public Sub MadCatLoadRasterTakesWhatTheEnginesDialogLoaded()
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1})
        NewProject()
        ' The band string 3 2 1 is passed with the raster; the theme the command loads is stored
        ' with ChosenBands " -TRANSLATE 3 2 1".
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img, "", "", "3 2 1"))
        AnswerText("SCN2")
        ProgramHost.Execute("MADCATloadRaster")
        ' A theme named scene already exists, so the one MADCATloadRaster records is scene_1, with
        ' short name SCN2 from the text answer.
        Assert.Equal(img, ProgramHost.Request("THEME_RASTERNAME scene_1"))
        Dim loaded = ProgramHost.Run(Function() Settings.GeneralThemes.Item("scene_1"))
        Assert.Equal({img, "SCN2", "RASTER", " -TRANSLATE 3 2 1"}, {loaded.Path, loaded.ShortName, loaded.ThemeTypeAsString, loaded.ChosenBands})
    End Sub

    <Fact>
    Public Sub RaDExLoadingMakesNoThemeWhileNotConnected()
        NewProject()
        ' With no connection MADCATloadRDE adds nothing: the engine's theme count stays as before
        ' and the counted themes are zero.
        Dim before As String = ProgramHost.Request("PROJECT_NUMTHEMES")
        ProgramHost.Execute("MADCATloadRDE")
        Assert.Equal(before, ProgramHost.Request("PROJECT_NUMTHEMES"))
        Assert.Equal(0, ProgramHost.Run(Function() Settings.GeneralThemes.CountThemes(False, True, True, False)))
    End Sub

    <Fact>
    Public Sub RasterDisplayStretchesAndCombinesBandsInTheViewAsked()
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1})
        NewProject()
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img))
        ProgramHost.Execute("RTLSstretchRaster")
        ' 32829 is the engine menu command stretching hands over to, and STRETCHING_MEDIANA
        ' reports 1 after it.
        Assert.Equal("32829", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        Assert.Equal("1", ProgramHost.Request("STRETCHING_MEDIANA"))
        ProgramHost.Execute("RTLScombineViewRIGHT")
        ' Only view 1 gets a combination; a one-band raster fills all three channels with scene,
        ' while view 0 stays empty.
        Assert.Equal({"", "|scene| |scene| |scene|"}, ProgramHost.Run(Function() {Servizio.GetRGBcombination(0), Servizio.GetRGBcombination(1)}))
    End Sub

    <Fact>
    Public Sub StretchingIsRefusedWhileTheActiveViewShowsAnRgbCombination()
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1})
        NewProject()
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img))
        ' After RTLScombineViewSINGLE the active view shows an RGB combination, so stretching only
        ' reports ErrorNotWithRGBcombination.
        ProgramHost.Execute("RTLScombineViewSINGLE")
        Dim said = AnswerMessage()
        ProgramHost.Execute("RTLSstretchRaster")
        Assert.Equal({BralaRo.My.Resources.Resources.ErrorNotWithRGBcombination}, said)
    End Sub

    <Fact>
    Public Sub PolygonAverageWritesTheBandMeanOfEachPolygon()
        Dim dir As String = ProgramHost.NewFolder()
        Dim shp As String = TestShapefile.Write(dir, "seg", {"CODE", "MEAN"}, {"A", ""}, {"B", ""})
        ' Four columns by two rows of 5-unit cells cover x 0-20, y 0-10: cells at x 0-10 hold 10,
        ' 30, 20 and 40, mean 25; cells at x 10-20 all hold 100.
        Dim img As String = WriteRaster(dir, "scene", {10, 30, 100, 100}, {20, 40, 100, 100})
        NewProject()
        ProgramHost.AnswerFile(shp)
        ProgramHost.Execute("MCMLload")
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img))
        Dim bands As New List(Of String), attributes As New List(Of String)
        ProgramHost.Answer(Sub(f)
                               Dim b As genSelectRasterBand = CType(f, genSelectRasterBand)
                               ' The one-band PNG is listed as three bands R, G and B of scene;
                               ' the first, R, is picked, and being grey it carries the written
                               ' values.
                               bands.AddRange(b.listBands.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                               b.listBands.Items(0).Selected = True
                               b.btOK.PerformClick()
                           End Sub)
        ProgramHost.Answer(Sub(f)
                               Dim a As genSelectAttribute = CType(f, genSelectAttribute)
                               attributes.AddRange(a.listAttribute.Items.Cast(Of String))
                               a.listAttribute.SelectedItem = "MEAN"
                               ' OnMouseDoubleClick is protected and is raised through reflection
                               ' to confirm MEAN as the attribute the means are written to.
                               GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(a.listAttribute, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
                           End Sub)
        ProgramHost.Execute("RTLSpolygonAverage")
        Assert.Equal({"scene Band R", "scene Band G", "scene Band B"}, bands)
        Assert.Equal({"CODE", "MEAN"}, attributes)
        ' 5,5 lies in the first polygon (mean 25) and 15,5 in the second (mean 100).
        Assert.Equal("25", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON MEAN 5 5"))
        Assert.Equal("100", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON MEAN 15 5"))
    End Sub

    <Fact>
    Public Sub CaptureAndCalculatorDropTheirOutputThemeWhenTheEnginesDialogIsNotConfirmedAndClipGoesToTheEngine()
        Dim img As String = WriteRaster(ProgramHost.NewFolder(), "scene", {1})
        NewProject()
        ProgramHost.Run(Sub() Theme.ThemeNewRaster(True, img))
        ' Each command's name box is answered output; the engine's own dialog gets no answer, so
        ' the output theme is dropped and THEME_NUMBER output stays empty.
        For Each command As String In {"RTLSrasterCapture", "RTLSrasterCalculate"}
            AnswerText("output")
            ProgramHost.Execute(command)
            Assert.Equal("", ProgramHost.Request("THEME_NUMBER output"))
        Next
        ProgramHost.Execute("RTLSclip")
        ' Clip goes straight to the engine: its menu command id is 33196.
        Assert.Equal("33196", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
    End Sub

    <Fact>
    Public Sub CoordinateToolsStopDigitizingAndOpenTheEnginesDialogs()
        NewProject()
        ' Each command is paired with the engine menu id it must run.
        For Each c In {New With {.Command = "PROJcoordConv", .Id = "32828"}, New With {.Command = "PROJcoordTraslate", .Id = "32825"}, New With {.Command = "PROJcoordRotate", .Id = "32826"}}
            ' Interaction state 3 is set before each command; PROJcoordConv leaves it at 3 while
            ' translate and rotate reset it to 0.
            ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("SET_INTERACT_STATE 3"))
            ProgramHost.Execute(c.Command)
            Assert.Equal(c.Id, ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
            Assert.Equal(If(c.Command = "PROJcoordConv", "3", "0"), ProgramHost.Request("INTERACT_STATE"))
        Next
    End Sub

    ''' <summary>A new empty project with the main layer active, made as PROJnew makes it but without asking.</summary>
    Private Shared Sub NewProject()
        ' The project is created without asking; only when NewProject returns True is the main
        ' layer activated, so a failed creation leaves the active theme as it was.
        ProgramHost.Run(Sub() If Project.NewProject(False, "", True) Then MainInterface.SetActiveTheme(ThemeActivationType.Direct, Settings.LayerMain, True, True, True, True, False))
    End Sub

    ''' <summary>Answers the next message box with OK; the list gets its text.</summary>
    Private Shared Function AnswerMessage() As List(Of String)
        Dim texts As New List(Of String)
        ProgramHost.Answer(Sub(f)
                               ' The box's text is read from its non-public field msgbox_text by
                               ' reflection; the returned list is filled only when the box is
                               ' answered.
                               texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                               f.DialogResult = DialogResult.OK
                           End Sub)
        Return texts
    End Function

    ''' <summary>Answers the next input box with the text.</summary>
    Friend Shared Sub AnswerText(ByVal text As String)
        ProgramHost.Answer(Sub(f)
                               ' Only the first TextBox among the form's controls is filled; a
                               ' form with more boxes gets the text in the first.
                               ProgramHost.AllControls(f).OfType(Of TextBox).First().Text = text
                               f.DialogResult = DialogResult.OK
                           End Sub)
    End Sub

    ''' <summary>A one-band image of the rows of values (0-255), cells of 5 with the lower left corner at 0,0, and its world file.</summary>
    Private Shared Function WriteRaster(ByVal folder As String, ByVal name As String, ByVal ParamArray rows()() As Integer) As String
        Dim png As String = Path.Combine(folder, name & ".png")
        ' Bitmap width is the first row's length and height the row count; a row longer than the
        ' first would make SetPixel throw, a shorter one leaves pixels unset.
        Using b As New Drawing.Bitmap(rows(0).Length, rows.Length)
            For r As Integer = 0 To rows.Length - 1
                For c As Integer = 0 To rows(r).Length - 1
                    ' Each value goes into red, green and blue alike, so the pixel is grey;
                    ' FromArgb throws for values outside 0-255.
                    b.SetPixel(c, r, Drawing.Color.FromArgb(rows(r)(c), rows(r)(c), rows(r)(c)))
                Next
            Next
            b.Save(png, Drawing.Imaging.ImageFormat.Png)
        End Using
        ' World file: 5-unit cells, y step -5, top-left cell centre x 2.5 and y 5 × rows - 2.5;
        ' with two rows that is 7.5, so the image spans y 0-10 with its lower left corner at 0,0.
        File.WriteAllLines(Path.ChangeExtension(png, ".pgw"), {"5", "0", "0", "-5", "2.5", CStr(5 * rows.Length - 2.5)})
        Return png
    End Function

End Class
