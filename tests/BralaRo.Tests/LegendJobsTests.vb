Imports BralaRo.GeoVIS
Imports BralaRo.VELMELIN

''' <summary>
''' Land-cover legends and coding. Each test starts a project of its own: a
''' segmentation of three squares (a, b, c side by side, x 0-30), saved, with the VELMELIN3 legend
''' "Forest" (classes A1 trees, B2 shrubs, mixed M1) opened on it with the code LC_CODE.
''' </summary>
Public Class LegendJobsTests

    ''' <summary>
    ''' Key=value lines: classes A1 and B2 under LC_LandCoverClass, each with a map code, element
    ''' name and stratum tree, and the mixed class M1 of 60% A1 and 40% B2. E1 is the element id
    ''' that modifier codes such as E1#ECOV#30 start with.
    ''' </summary>
    Friend Shared ReadOnly ForestLegend As String() = {"name=Forest",
        "LC_LandCoverClass.A1.map_code=A1", "elements.A1.name=Trees", "elements.A1.UUID=u-a1",
        "LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.name=Main layer",
        "LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.LC_Stratum_uuid.s1.name=Upper stratum",
        "LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.LC_Stratum_uuid.s1.elements_uuid.e1.name=Trees",
        "LC_LandCoverClass.A1.LC_HorizontalPattern_uuid.h1.LC_Stratum_uuid.s1.elements_uuid.e1.id=E1",
        "LC_LandCoverClass.B2.map_code=B2", "elements.B2.name=Shrubs",
        "LC_LandCoverClass.B2.LC_HorizontalPattern_uuid.h2.name=Main layer",
        "LC_LandCoverClass.B2.LC_HorizontalPattern_uuid.h2.LC_Stratum_uuid.s2.elements_uuid.e2.name=Shrubs",
        "LC_MixedClasses.M1.map_code=M1", "LC_MixedClasses.M1.name=Trees and shrubs",
        "LC_MixedClasses.M1.elements.A1.percentage.min=60", "LC_MixedClasses.M1.elements.A1.percentage.max=60",
        "LC_MixedClasses.M1.elements.B2.percentage.min=40", "LC_MixedClasses.M1.elements.B2.percentage.max=40"}

    ''' <summary>A new project with the segmentation loaded (MCMLload) and saved (PROJsaveas); its folder.</summary>
    Friend Shared Function NewProject(ByVal fields() As String, ByVal ParamArray rows()() As String) As String
        ' Each call gets a fresh folder; the shapefile, p.geovis and the project's p folder all
        ' sit in it, so no test sees another's files.
        Dim dir As String = ProgramHost.NewFolder()
        ProgramHost.Run(Sub() Servizio.SetProjectModified(False)) ' what an earlier test left is not saved
        ' The OK answer is queued for the dialog PROJnew opens.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJnew")
        ' fields names the attribute columns and each row gives one polygon's values in order, so
        ' the row index is also the polygon number Attr reads.
        ProgramHost.AnswerFile(TestShapefile.Write(dir, "seg", fields, rows))
        ProgramHost.Execute("MCMLload")
        ProgramHost.AnswerFile(Path.Combine(dir, "p.geovis"))
        ' OK answers the dialog PROJsaveas opens after taking the file p.geovis; the legend tests
        ' later look into the p folder next to it.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJsaveas")
        Return dir
    End Function

    ''' <summary>LCCSstyleOPEN of a legend file, not copied into the project, with code field LC_CODE and the fields the dialog makes from it.</summary>
    Friend Shared Sub OpenLegend(ByVal legend As String, Optional ByVal copyIntoProject As DialogResult = DialogResult.No)
        ' Three answers in order: the legend file, the copy-into-project question, and the field
        ' dialog.
        ProgramHost.AnswerFile(legend)
        ProgramHost.Answer(copyIntoProject)
        ' Field names are compared in upper case, so the code must be given in upper case.
        AnswerLegendFields("LC_CODE")
        ProgramHost.Execute("LCCSstyleOPEN")
    End Sub

    ''' <summary>Answers the legend's field dialog: the code field, the others made from it, Open (Cancel with no such field).</summary>
    Friend Shared Sub AnswerLegendFields(ByVal code As String)
        ProgramHost.Answer(Sub(f) PickLegendFields(CType(f, velmelinOpenLegend), code))
    End Sub

    Private Shared Sub PickLegendFields(ByVal o As velmelinOpenLegend, ByVal code As String)
        ' A field list lacking the code leaves SelectedItem Nothing through FirstOrDefault; then
        ' Open stays disabled and the dialog is cancelled.
        o.cmbCODE.SelectedItem = o.cmbCODE.Items.Cast(Of String).FirstOrDefault(Function(x) x.ToUpper() = code)
        ' Create fills the other fields from the code field; for LC_CODE setting 0 becomes LC_CODE
        ' LC_USLB LC_MODS.
        o.btCreate.PerformClick()
        If o.butOpen.Enabled Then o.butOpen.PerformClick() Else o.butCancel.PerformClick()
    End Sub

    Private Shared Function ForestProject() As String
        ' Three polygons a, b and c; only b is coded, with A1, so a and c start uncoded.
        Dim dir As String = NewProject({"NAME", "LC_CODE"}, {"a", ""}, {"b", "A1"}, {"c", ""})
        File.WriteAllLines(Path.Combine(dir, "forest.velmelin"), ForestLegend)
        OpenLegend(Path.Combine(dir, "forest.velmelin"))
        Return dir
    End Function

    ''' <summary>The value of an attribute of the main layer's polygon number row (from 1).</summary>
    Friend Shared Function Attr(ByVal name As String, ByVal row As Integer) As String
        Return ProgramHost.Run(Function()
                                   ' Attr replaces the main layer's selection with the one polygon
                                   ' whose unique id equals row, so any selection a test made is
                                   ' lost after calling it.
                                   ProgramHost.Main.ShArcMF.TNLexecute("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON TNSHARCUNIQUEID = " & row)
                                   Return ProgramHost.Main.ShArcMF.TNLrequest("THEME_SELECTED_ATTRIBVALUE |" & Settings.LayerMain & "| POLYGON |" & name & "|")
                               End Function)
    End Function

    Friend Shared Sub Tnl(ByVal command As String)
        ' Runs an engine command through ProgramHost.Run, as the other helpers do.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute(command))
    End Sub

    ''' <summary>A left click on the map at world point x, y (the view set to 0 0 30 10).</summary>
    Private Shared Sub ClickMap(ByVal x As Double, ByVal y As Double)
        ProgramHost.Run(Sub()
                            ' The view is zoomed to the three squares first, so the pixel math
                            ' below holds.
                            ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 0 0 30 10")
                            Dim map As Control = ProgramHost.Main.ShArcMF.Controls(0)
                            ' World to pixel: x 15 on a 300-pixel-wide map gives 150; y 5 on a
                            ' 100-pixel-high map gives (10 - 5) / 10 × 100 = 50, pixel rows
                            ' counting down from the top.
                            Dim e As New MouseEventArgs(MouseButtons.Left, 1, CInt(x / 30 * map.ClientSize.Width), CInt((10 - y) / 10 * map.ClientSize.Height), 0)
                            ' OnMouseClick is protected; it is raised by reflection on the engine
                            ' control's first child, taken as the map.
                            GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(map, {e})
                        End Sub)
    End Sub

    ''' <summary>A click on a node, as the tree view raises it.</summary>
    Friend Shared Sub ClickNode(ByVal tree As TreeView, ByVal node As TreeNode)
        ' OnNodeMouseClick is protected; reflection raises NodeMouseClick as a real click would,
        ' which setting SelectedNode alone would not.
        GetType(TreeView).GetMethod("OnNodeMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
    End Sub

    Private Shared Function Legend() As velmelinLegend
        ' The form's default instance: the same window across calls and across tests.
        Return BralaRo.My.MyProject.Forms.velmelinLegend
    End Function

    ' ---- legends

    <Fact>
    Public Sub OpenVelmelin3LegendLoadsItsClassesAndWritesTheShoBesideIt()
        Dim dir As String = ForestProject()
        ' Opening writes the colours file beside the legend, named from the legend name and the
        ' file name: Forest_forest.sho.
        Dim sho As String = Path.Combine(dir, "Forest_forest.sho")
        Assert.Equal("Forest", ProgramHost.Run(Function() Pro.VELMELIN.LCCSlegendName))
        ' Setting 0 holds the code field and the two fields made from it.
        Assert.Equal("LC_CODE LC_USLB LC_MODS", ProgramHost.Run(Function() Pro.VELMELIN.GetSetting(0)))
        Assert.Equal({"A1", "B2", "M1"}, ProgramHost.Run(Function() General.LCCSlegendClasses.Cast(Of General.VelmelinClasses).Select(Function(c) c.Code).ToArray()))
        Assert.True(ProgramHost.Run(Function() Legend().Visible))
        ' The .sho starts with the geometry type, the count of classes and the code field.
        Assert.Equal("POLYGON 3 LC_CODE", File.ReadAllLines(sho)(0))
        ' the colours kept beside the legend are read back when it is opened again
        Dim lines As String() = File.ReadAllLines(sho)
        ' The fourth line is overwritten; reopened, A1's fill reads back 1, 2, 3 from its third to
        ' fifth numbers.
        lines(3) = "1 1 1 2 3 0 0 0 0 0 0 0 0 0"
        File.WriteAllLines(sho, lines)
        OpenLegend(Path.Combine(dir, "forest.velmelin"))
        Assert.Equal("1 2 3", ProgramHost.Run(Function() String.Join(" ", ClassCollection.ClassCollectionGetClassByInfo(General.VelmelinCollFindType.ByCode, "A1").Symbol.FillR, ClassCollection.ClassCollectionGetClassByInfo(General.VelmelinCollFindType.ByCode, "A1").Symbol.FillG, ClassCollection.ClassCollectionGetClassByInfo(General.VelmelinCollFindType.ByCode, "A1").Symbol.FillB)))
    End Sub

    <Fact>
    Public Sub OpenLegendCopiedIntoTheProjectFolderLoadsTheCopy()
        Dim dir As String = NewProject({"LC_CODE"}, {""})
        Dim own As String = Path.Combine(ProgramHost.NewFolder(), "forest.velmelin")
        File.WriteAllLines(own, ForestLegend)
        ' Answered Yes, the legend is copied into the project's p folder and the copy is loaded,
        ' with its .sho written there too.
        OpenLegend(own, DialogResult.Yes)
        ' Backslashes in the path are turned to slashes before comparing.
        Assert.Equal(Path.Combine(dir, "p", "forest.velmelin"), ProgramHost.Run(Function() Pro.VELMELIN.LCCSpath).Replace("\", "/"))
        Assert.True(File.Exists(Path.Combine(dir, "p", "Forest_forest.sho")))
    End Sub

    <Fact>
    Public Sub OpenLegendNeedsASavedProject()
        ' A new project is never saved, so LCCSstyleOPEN only shows a message; one OK answers it
        ' and no file answer is queued.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJnew")
        ProgramHost.Answer(DialogResult.OK) ' the message, and no file dialog
        ProgramHost.Execute("LCCSstyleOPEN")
    End Sub

    ''' <summary>A legend database (VELMELIN2) with a table a legend: name, then its codes; each class labelled "label code", positions given in reverse.</summary>
    Friend Shared Sub WriteLegendDatabase(ByVal path As String, ByVal ParamArray legends()() As String)
        ' Pooling=False keeps no connection open after disposal, so the program can open the file
        ' again or the test can drop tables in it.
        Using db As New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & path & ";Pooling=False"), command = db.CreateCommand()
            db.Open()
            ' Notes is the one table that is no legend, the one a simplify answer of Yes drops.
            command.CommandText = "CREATE TABLE Notes (Text TEXT)"
            command.ExecuteNonQuery()
            For Each legend As String() In legends
                ' Each legend gets a table named after its first item, bracketed for SQLite.
                command.CommandText = "CREATE TABLE [" & legend(0) & "] (LC TEXT, LPos INTEGER, LCCCode TEXT, ID INTEGER, LCCLevel TEXT, LCCOwnLabel TEXT, LCCOwnDescr TEXT, LCCLabel TEXT, MapCode TEXT)"
                command.ExecuteNonQuery()
                ' LCCCode and MapCode both take the code, LCCOwnLabel takes "label code", ID is 0
                ' and the other text columns are empty.
                command.CommandText = "INSERT INTO [" & legend(0) & "] VALUES ($lc, $pos, $code, 0, '', $label, '', '', $code)"
                For i As Integer = 1 To legend.Length - 1
                    ' The command object is reused for every row, so its parameters are cleared
                    ' first.
                    command.Parameters.Clear()
                    command.Parameters.AddWithValue("$lc", CStr(i))
                    ' Positions count down: for {Vegetation, 2F1, 1C2, 8W3} the length is 4, so
                    ' 2F1 gets 3, 1C2 gets 2 and 8W3 gets 1, and a legend loaded by position lists
                    ' 8W3, 1C2, 2F1.
                    command.Parameters.AddWithValue("$pos", legend.Length - i)
                    command.Parameters.AddWithValue("$code", legend(i))
                    command.Parameters.AddWithValue("$label", "label " & legend(i))
                    command.ExecuteNonQuery()
                Next
            Next
        End Using
    End Sub

    <Fact>
    Public Sub LegendDatabaseOpensOnTheLegendChosenAndItsClassesCode()
        Dim dir As String = NewProject({"NAME", "LC_CODE"}, {"a", ""}, {"b", ""})
        ' Two legends of 2 and 3 classes, which the dialog lists as Urban=2 Vegetation=3.
        WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Urban", "5U1", "5U2"}, {"Vegetation", "2F1", "1C2", "8W3"})
        Dim listed As String = Nothing
        ProgramHost.AnswerFile(Path.Combine(dir, "land.mdb"))
        ProgramHost.Answer(DialogResult.Yes) ' copied into the project folder
        ProgramHost.Answer(DialogResult.Yes) ' simplified: the tables that are no legend dropped
        ProgramHost.Answer(Sub(f)
                               Dim o = CType(f, velmelinOpenLegend)
                               listed = String.Join(" ", o.lstLegends.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
                               ' Item 1 is Vegetation, the legend then asserted as loaded.
                               o.lstLegends.Items(1).Selected = True
                               PickLegendFields(o, "LC_CODE")
                           End Sub)
        ProgramHost.Execute("LCCSstyleOPEN")
        Assert.Equal("Urban=2 Vegetation=3", listed)
        Assert.Equal("Vegetation", ProgramHost.Run(Function() Pro.VELMELIN.LCCSlegendName))
        Assert.Equal({"8W3", "1C2", "2F1"}, ProgramHost.Run(Function() General.LCCSlegendClasses.Cast(Of General.VelmelinClasses).Select(Function(c) c.Code).ToArray()))
        ' Only b is selected, so clicking 1C2 codes row 2 and leaves row 1 empty.
        Tnl("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON NAME = b NEW")
        ProgramHost.Run(Sub() ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("1C2", True)(0)))
        Assert.Equal({"", "1C2"}, {Attr("LC_CODE", 1), Attr("LC_CODE", 2)})
        ' saved and opened again, the project asks nothing about the legend in its folder
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJsave")
        ProgramHost.AnswerFile(Path.Combine(dir, "p.geovis"))
        ProgramHost.Execute("PROJopen")
        ' Reopened, the legend path points at the copy in the p folder.
        Assert.Equal(Path.Combine(dir, "p", "land.mdb"), ProgramHost.Run(Function() Pro.VELMELIN.LCCSpath))
    End Sub

    <Fact>
    Public Sub LegendCreatedFromTheTemplateIsEditedSavedAndOpenedAgain()
        Dim dir As String = NewProject({"LC_CODE"}, {""})
        Dim mine As String = Path.Combine(dir, "mine.mdb")
        ProgramHost.AnswerFile(mine)
        ' The editor adds two classes to the new legend and saves it to mine.mdb, the file answer
        ' queued above.
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                              Dim editor = CType(f, velmelinEditLegend)
                                                              editor.butAdd.PerformClick()
                                                              editor.butAdd.PerformClick()
                                                              editor.butSave.PerformClick()
                                                          End Sub)))
        ' Two text answers, P1 and P2, follow the two classes added; the second edit adds one
        ' class and queues one answer, P3, whose class is found below by code 1P3.
        LayerJobsTests.AnswerText("P1")
        LayerJobsTests.AnswerText("P2")
        AnswerLegendFields("LC_CODE")
        ProgramHost.Execute("LCCSstyleCREATE")
        ' A legend made this way is named UserDefinedLegend.
        Assert.Equal("UserDefinedLegend", ProgramHost.Run(Function() Pro.VELMELIN.LCCSlegendName))
        ' the coding legend lists the two classes and the main window is usable again
        Assert.Equal({"True", "2"}, ProgramHost.Run(Function() {CStr(ProgramHost.Main.Enabled), CStr(Legend().tvClasses.Nodes(0).Nodes.Count)}))
        ProgramHost.Execute("LCCSstyleCLOSE")
        ' Closed and reopened from mine.mdb, so the second edit works on the saved file.
        OpenLegend(mine)
        Dim labels As String() = Nothing
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub()
                                                              Dim editor = CType(f, velmelinEditLegend)
                                                              ' The labels of the two saved classes are taken
                                                              ' before the third is added.
                                                              labels = editor.workClasses.Cast(Of velmelinEditLegend.VelmelinClasses).Select(Function(c) c.UserLabel).ToArray()
                                                              editor.listClasses.SelectedItems.Clear() ' added last
                                                              editor.butAdd.PerformClick()
                                                              editor.txtClassifiers.Text = "Trees" ' typed into the new class's empty box
                                                              editor.txtCode.Text = "" ' cleared: the box takes the class's own code back
                                                              editor.butSave.PerformClick()
                                                          End Sub)))
        LayerJobsTests.AnswerText("P3")
        AnswerLegendFields("LC_CODE")
        ProgramHost.Execute("LCCSstyleEDIT")
        Assert.Equal({"User label 1", "User label 2"}, labels)
        ' edited a second time, the classes left untouched keep their map codes
        Assert.Equal({"User label 1", "User label 2", "User label 3"}, ProgramHost.Run(Function() Legend().tvClasses.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()))
        ' the classifiers typed into the added class's box were saved with it
        Assert.Equal("Trees", ProgramHost.Run(Function() ClassCollection.ClassCollectionGetClassByInfo(General.VelmelinCollFindType.ByCode, "1P3").Classifiers))
    End Sub

    ''' <summary>LCCSstyleOPEN of a legend database, not copied into the project, on its first legend with code field LC_CODE.</summary>
    Private Shared Sub OpenLegendDatabase(ByVal database As String)
        ProgramHost.AnswerFile(database)
        ProgramHost.Answer(DialogResult.No) ' not copied into the project folder
        ProgramHost.Answer(Sub(f)
                               Dim o = CType(f, velmelinOpenLegend)
                               ' Item 0 is the database's first legend.
                               o.lstLegends.Items(0).Selected = True
                               PickLegendFields(o, "LC_CODE")
                           End Sub)
        ProgramHost.Execute("LCCSstyleOPEN")
    End Sub

    <Fact>
    Public Sub ProjectOpensWhenTheTableOfItsLegendIsGoneFromTheDatabase()
        Dim dir As String = NewProject({"LC_CODE"}, {""})
        Dim land As String = Path.Combine(dir, "land.mdb")
        ' One legend, Urban, of two classes.
        WriteLegendDatabase(land, {"Urban", "5U1", "5U2"})
        OpenLegendDatabase(land)
        ' PROJsave asks whether to copy the legend; No keeps the path pointing at land.mdb.
        ProgramHost.Answer(DialogResult.No) ' the legend not copied into the project
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJsave")
        Using db As New Microsoft.Data.Sqlite.SqliteConnection("Data Source=" & land & ";Pooling=False"), command = db.CreateCommand()
            db.Open()
            ' Dropping the Urban table leaves the database without the legend the saved project
            ' refers to.
            command.CommandText = "DROP TABLE [Urban]"
            command.ExecuteNonQuery()
        End Using
        ' the legend table and the user-defined one are both missing: the project still opens
        ProgramHost.AnswerFile(Path.Combine(dir, "p.geovis"))
        ProgramHost.Execute("PROJopen")
        ' The project still opens and refers to land.mdb.
        Assert.Equal(land, ProgramHost.Run(Function() Pro.VELMELIN.LCCSpath))
    End Sub

    <Fact>
    Public Sub LegendDatabaseGivesEachClassItsModifiableObject()
        Dim dir As String = NewProject({"LC_CODE"}, {""})
        ' a code that stands twice in the table loads once, and the classes after it still load
        WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Urban", "5U2", "5U1", "5U1"})
        OpenLegendDatabase(Path.Combine(dir, "land.mdb"))
        ' 5U2 at position 3 and the two 5U1 at positions 2 and 1 load as 5U1, 5U2.
        Assert.Equal({"5U1", "5U2"}, ProgramHost.Run(Function() General.LCCSlegendClasses.Cast(Of General.VelmelinClasses).Select(Function(c) c.Code).ToArray()))
        ' each class keeps the object its modifiers are looked up in
        Assert.Equal(General.VelmelinClassesModifyObjectShape.UserDefined, ProgramHost.Run(Function() ClassCollection.ClassCollectionGetClassByInfo(General.VelmelinCollFindType.ByCode, "5U1").ModifiableObjects(0).ShapeSingleObject))
    End Sub

    <Fact>
    Public Sub ShowChangesWithTheReferenceSettingClearedOpensTheSettings()
        ' Setting 2 is first made a reference on NAME, then its reference box is cleared, so no
        ' reference setting remains when changes are shown.
        ForestProject()
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinChangeSettings)
                               ' Setting 2 takes NAME as code, LC_USLB as label and LC_MODS as
                               ' modifiers.
                               s.cmbCode2.SelectedItem = "NAME" : s.cmbUser2.SelectedItem = "LC_USLB" : s.cmbPerc2.SelectedItem = "LC_MODS"
                               s.ref2.Checked = True
                               s.btApply.PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        ' the reference box is then cleared again
        ProgramHost.Answer(Sub(f)
                               CType(f, velmelinChangeSettings).ref2.Checked = False
                               CType(f, velmelinChangeSettings).btApply.PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        Dim opened As Boolean = False
        ProgramHost.Answer(DialogResult.OK) ' the message that no reference setting is defined
        ' The settings dialog opened by LCCSshowChanges is only checked for its type and closed.
        ProgramHost.Answer(Sub(f)
                               opened = TypeOf f Is velmelinChangeSettings
                               f.Close()
                           End Sub)
        ProgramHost.Execute("LCCSshowChanges")
        Assert.True(opened)
        ' With no reference, no Changed attribute is added to the main layer.
        Assert.DoesNotContain("Changed", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON").Split(","c))
    End Sub

    <Fact>
    Public Sub CtrlClickOnAClassBeforeAnyPlainClickCodesNothingAndTheNextClickIsPlain()
        ForestProject()
        Tnl("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON NAME = c NEW")
        ProgramHost.Run(Sub()
                            ' OnKeyDown is protected; raising it with Control held makes the
                            ' following node click a Ctrl-click.
                            GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Legend().tvClasses, {New KeyEventArgs(Keys.ControlKey Or Keys.Control)})
                            ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("B2", True)(0))
                        End Sub)
        ' no current class yet to add it to: nothing is coded, and the next click is a plain one
        Assert.Equal("", Attr("LC_CODE", 3))
        ProgramHost.Run(Sub() ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("B2", True)(0)))
        Assert.Equal("B2", Attr("LC_CODE", 3))
    End Sub

    <Fact>
    Public Sub EditOnlyEditsAUserDefinedLegend()
        ForestProject()
        ' Forest is a VELMELIN3 legend, not a user-defined one; EDIT shows a message, answered OK,
        ' and the loaded legend stays Forest.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("LCCSstyleEDIT")
        Assert.Equal("Forest", ProgramHost.Run(Function() Pro.VELMELIN.LCCSlegendName))
    End Sub

    <Fact>
    Public Sub ToggleLegendHidesAndShowsTheCodingLegend()
        ForestProject()
        ' The first toggle hides the visible legend, the second shows it again.
        ProgramHost.Execute("LCCStoggleLegend")
        Assert.False(ProgramHost.Run(Function() Legend().Visible))
        ProgramHost.Execute("LCCStoggleLegend")
        Assert.True(ProgramHost.Run(Function() Legend().Visible))
    End Sub

    <Fact>
    Public Sub CloseUnloadsTheLegendAndHidesItsWindow()
        ForestProject()
        ProgramHost.Execute("LCCSstyleCLOSE")
        Assert.False(ProgramHost.Run(Function() Pro.VELMELIN.IsLoaded(False)))
        Assert.False(ProgramHost.Run(Function() Legend().Visible))
        ' Closing also resets the interaction to 0.
        Assert.Equal("0", ProgramHost.Request("INTERACT_STATE"))
    End Sub

    <Fact>
    Public Sub BackupAndRestoreTheClassColoursOfTheProject()
        Dim dir As String = ForestProject()
        ' The backup is VELMELIN.sho in the project's p folder, starting like the legend's own
        ' .sho: header, then the first class A1.
        ProgramHost.Execute("LCCSbackupVelmelinSHO")
        Dim backup As String() = File.ReadAllLines(Path.Combine(dir, "p", "VELMELIN.sho"))
        Assert.Equal({"POLYGON 3 LC_CODE", "A1"}, backup.Take(2).ToArray())
        ProgramHost.Execute("LCCSrestoreVelmelinSHO")
        ' THEME_LOADLEGEND answers with the loaded legend file among bars and spaces; the first
        ' token ending .sho is that file.
        Dim loaded As String = ProgramHost.Request("THEME_LOADLEGEND").Split("|"c, " "c).First(Function(t) t.EndsWith(".sho"))
        Assert.Equal(backup, File.ReadAllLines(loaded))
    End Sub

    ' ---- coding settings

    <Fact>
    Public Sub ChangeSettingsAddsTheFieldsOfANewSettingAndTheProjectKeepsIt()
        Dim dir As String = ForestProject()
        ' btNew is deferred with BeginInvoke, so the name box it opens is taken by the next queued
        ' answer while the settings dialog stays open.
        ProgramHost.Answer(Sub(f) f.BeginInvoke(New Action(Sub() CType(f, velmelinChangeSettings).btNew.PerformClick())))
        ProgramHost.Answer(Sub(f)
                               ' The new setting named lc90 adds four attributes, lc90code,
                               ' lc90uslb, lc90perc and lc90diam, to the main layer.
                               ProgramHost.AllControls(f).OfType(Of TextBox)().First().Text = "lc90"
                               ProgramHost.AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        Assert.Equal("NAME,LC_CODE,LC_MODS,LC_USLB,lc90code,lc90uslb,lc90perc,lc90diam", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinChangeSettings)
                               s.cmbCode2.SelectedItem = "lc90code" : s.cmbUser2.SelectedItem = "lc90uslb" : s.cmbPerc2.SelectedItem = "lc90perc"
                               ' Setting 2 on the lc90 fields is made the reference, so
                               ' GetCodeReference returns lc90code.
                               s.ref2.Checked = True
                               s.btApply.PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        Assert.Equal("lc90code", ProgramHost.Run(Function() Pro.VELMELIN.GetCodeReference()))
        ProgramHost.Answer(DialogResult.No) ' the legend not copied into the project
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("PROJsave")
        ' The saved project keeps the setting as one semicolon line of its type and four fields.
        Assert.Contains("VELMELIN2;lc90code;lc90uslb;lc90perc;lc90diam", File.ReadAllLines(Path.Combine(dir, "p.geovis")))
    End Sub

    <Fact>
    Public Sub ChoicesPutToNoneAndAppliedAreNoLongerSet()
        ForestProject()
        ' EditSettings defines a second setting on NAME, LC_USLB and LC_MODS, so both settings
        ' exist before the dialog opens.
        ProgramHost.Run(Sub() Pro.VELMELIN.EditSettings({"", "NAME LC_USLB LC_MODS LC_MODS"}))
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinChangeSettings)
                               ' Index 0 of cmbCode2 puts setting 2 to none, which undefines it on
                               ' Apply.
                               s.cmbCode2.SelectedIndex = 0 ' <none>, which every combo lists first
                               ' cmbDiam1 to none clears setting 1's diameter while that setting
                               ' stays defined.
                               s.cmbDiam1.SelectedIndex = 0
                               s.btApply.PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        Assert.Equal({True, False}, ProgramHost.Run(Function() {Pro.VELMELIN.IsSet(0), Pro.VELMELIN.IsSet(1)}))
        ' setting 1 keeps no diameter, and no attribute is named after the choice of none
        Assert.Equal("", ProgramHost.Run(Function() Pro.VELMELIN.GetDiam(0)))
        ' No column is added: the list is the layer's four fields as before.
        Assert.Equal("NAME,LC_CODE,LC_MODS,LC_USLB", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
    End Sub

    <Fact>
    Public Sub EnableSettingMakesADefinedSettingActiveAndOpensTheDialogForAnUndefinedOne()
        ForestProject()
        ' Setting 1 is defined by the legend, so enabling it makes index 0 active at once.
        ProgramHost.Execute("LCCSenableSetting1")
        Assert.Equal(0, ProgramHost.Run(Function() Pro.VELMELIN.GetIndexActive()))
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Answer(Sub(f) If TypeOf f Is velmelinChangeSettings Then f.Close())
        ' Setting 3 is not defined, so a message (OK) and the settings dialog (closed) appear, and
        ' index 0 stays active.
        ProgramHost.Execute("LCCSenableSetting3")
        Assert.Equal(0, ProgramHost.Run(Function() Pro.VELMELIN.GetIndexActive()))
    End Sub

    <Fact>
    Public Sub UseVelmelinCodingAppliesTheSettingsToTheCurrentTheme()
        ForestProject()
        ' Tooltips are reset first so the list read after coding comes only from the command; the
        ' Yes answer confirms it.
        Tnl("THEME_TOOLTIPS_RESET |" & Settings.LayerMain & "| POLYGON")
        ProgramHost.Answer(DialogResult.Yes)
        ProgramHost.Execute("LCCSuseVelmelinCoding")
        Assert.Equal("LC_USLB,LC_CODE", ProgramHost.Request("THEME_TOOLTIPS |" & Settings.LayerMain & "| POLYGON"))
    End Sub

    ' ---- coding polygons

    <Fact>
    Public Sub AClassPickedInTheLegendWindowCodesTheSelectedPolygons()
        ForestProject()
        Tnl("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON NAME = c NEW")
        ' Only c is selected; picking B2 codes it with B2 and label Shrubs, clears the selection
        ' and leaves a uncoded.
        ProgramHost.Run(Sub() ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("B2", True)(0)))
        Assert.Equal("0", ProgramHost.Request("THEME_SELECTED_NUMBER |" & Settings.LayerMain & "| POLYGON"))
        Assert.Equal({"B2", "Shrubs"}, {Attr("LC_CODE", 3), Attr("LC_USLB", 3)})
        Assert.Equal("", Attr("LC_CODE", 1))
    End Sub

    <Fact>
    Public Sub AClassPickedWithNothingSelectedCodesTheNextPolygonClicked()
        ForestProject()
        ' With nothing selected the pick switches to interaction 40001, and the next map click, at
        ' 25,5 inside c (x 20-30), codes that polygon.
        ProgramHost.Run(Sub() ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("B2", True)(0)))
        Assert.Equal("40001", ProgramHost.Request("INTERACT_STATE"))
        ClickMap(25, 5)
        Assert.Equal("B2", Attr("LC_CODE", 3))
    End Sub

    <Fact>
    Public Sub ClassModifiersAreEditedOnTheClickedPolygon()
        ForestProject()
        ProgramHost.Execute("LCCSeditMods")
        ' LCCSeditMods switches to interaction 40003 with its own cursor; the later click on b at
        ' 15,5, coded A1, opens the modifiers dialog.
        Assert.Equal("40003", ProgramHost.Request("INTERACT_STATE"))
        Assert.EndsWith("LCCSeditMods.cur|", ProgramHost.Request("SET_CURSOR"))
        ProgramHost.Answer(Sub(f)
                               Dim m = CType(f, velmelinModifyClass)
                               ' EV1 is the tree node of the element whose id E1 the saved
                               ' modifier code starts with.
                               Dim trees As TreeNode = m.tvMods.Nodes.Find("EV1", True)(0)
                               m.tvMods.SelectedNode = trees
                               ClickNode(m.tvMods, trees)
                               ' Only the percentage is saved, 30, giving E1#ECOV#30 in LC_MODS.
                               m.chkSavePerc.Checked = True : m.chkSaveDiam.Checked = False : m.chkSaveHeight.Checked = False
                               m.txtSavePerc.Text = "30"
                               m.btCode.PerformClick()
                               m.btCancel.PerformClick()
                           End Sub)
        ClickMap(15, 5)
        Assert.Equal("E1#ECOV#30", Attr("LC_MODS", 2))
    End Sub

    <Fact>
    Public Sub AClassPickedOnAnUncodedPolygonOpensNoModifiers()
        ForestProject()
        ProgramHost.Execute("LCCSeditMods")
        ' Polygon a at 5,5 has no code, so only a message appears (OK) and LC_MODS stays empty.
        ProgramHost.Answer(DialogResult.OK)
        ClickMap(5, 5)
        Assert.Equal("", Attr("LC_MODS", 1))
    End Sub

    <Fact>
    Public Sub ClassGraphShowsTheClassTreeOfTheLegend()
        ForestProject()
        Dim shown As String = Nothing
        ProgramHost.Answer(Sub(f)
                               ' The image form carries the class in its Tag; its code and image
                               ' height are recorded and the form closed.
                               shown = CType(CType(f, genShowImage).Tag, General.VelmelinClasses).Code & " " & CType(f, genShowImage).AxImageViewer1.ImageHeight
                               f.Close()
                           End Sub)
        ProgramHost.Run(Sub()
                            ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("A1", True)(0))
                            ' The graph button sits on the details tab, which is selected first.
                            Legend().TabBottom.SelectedTab = Legend().TabDetails
                            Legend().btGraphClass.PerformClick()
                        End Sub)
        Assert.StartsWith("A1 ", shown)
        ' GraphMake in Plain mode writes a file of "key = value" lines for the current class, here
        ' A1's name and UUID.
        Assert.Equal({"elements.A1.name = Trees", "elements.A1.UUID = u-a1"}, ProgramHost.Run(Function() File.ReadAllLines(VELMELIN3procedures.GraphMake(General.LCCScurrentClass, VELMELIN3procedures.GraphMakeType.Plain))))
    End Sub

    <Fact>
    Public Sub CodeByPolygonsCopiesTheCodesOfACodedLayer()
        Dim dir As String = NewProject({"NAME"}, {"a"}, {"b"}, {"c"})
        ' The main layer has no code fields; the extra layer's three polygons carry A1, B2, B2
        ' with their labels.
        Dim coded As String = TestShapefile.Write(dir, "coded", {"LCCODE", "LCUSER"}, {"A1", "Trees"}, {"B2", "Shrubs"}, {"B2", "Shrubs"})
        ProgramHost.AnswerFile(coded)
        ProgramHost.Execute("MCELload")
        ProgramHost.Run(Sub()
                            ' The two thresholds saved under Interface are passed on to the
                            ' engine, 80 then 25, as the request checked below shows.
                            MainInterface.SaveSetting("Interface", "Dot2SegSingle", "80")
                            MainInterface.SaveSetting("Interface", "Dot2SegMixed", "25")
                        End Sub)
        ProgramHost.Answer(Sub(f)
                               Dim g = CType(f, genCodePolByPol)
                               g.cmbTargetTheme.SelectedItem = Settings.LayerMain
                               g.cmbSourceTheme.SelectedItem = Settings.LayerExtra
                               g.cmbCODE.SelectedItem = "LCCODE"
                               g.butOpen.PerformClick()
                           End Sub)
        ProgramHost.Execute("POLScodeByPols")
        Assert.Equal("|" & Settings.LayerMain & "| 80 25 |" & Settings.LayerExtra & "| LCCODE LCUSER", ProgramHost.Request("VELMELIN_CODE_POLYGONS_WITH_EXISTING_POLYGONS"))
        ' Each main polygon takes the codes of the extra polygon at its place, row 3 getting B2
        ' and Shrubs.
        Assert.Equal({"A1", "B2", "B2", "Shrubs"}, {Attr("LCCODE", 1), Attr("LCCODE", 2), Attr("LCCODE", 3), Attr("LCUSER", 3)})
    End Sub

    ' ---- assisted coding

    <Fact>
    Public Sub CodeByTemplateOpensTheModifiersOfTheClickedPolygonWithTheTemplateValues()
        Dim dir As String = ForestProject()
        ProgramHost.Execute("RTLScodeByTemplate")
        ' Code in the template form switches to interaction 40002, where a map click opens the
        ' modifiers of that polygon.
        ProgramHost.Run(Sub() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate.btCode.PerformClick())
        Assert.Equal("40002", ProgramHost.Request("INTERACT_STATE"))
        Dim diameter As String = Nothing
        ' The diameter box is read as shown; Settings then Cancel are deferred so the cover
        ' settings dialog, answered next with Apply, opens from the shown dialog.
        ProgramHost.Answer(Sub(f)
                               diameter = CType(f, velmelinModifyClass).txtSaveDiam.Text
                               f.BeginInvoke(New Action(Sub()
                                                            CType(f, velmelinModifyClass).btSettings.PerformClick()
                                                            CType(f, velmelinModifyClass).btCancel.PerformClick()
                                                        End Sub))
                           End Sub)
        ProgramHost.Answer(Sub(f) CType(f, velmelinSetCoverSettings).btApply.PerformClick())
        ClickMap(15, 5)
        Assert.Equal("10.0 20.0", diameter)
        ' the cover settings are kept with the project's legend settings
        Assert.Contains("[COVERAGE INTERVALS]", File.ReadAllLines(Path.Combine(dir, "p", "forest.lccus")))
        ' Running the command again hides the template form.
        ProgramHost.Execute("RTLScodeByTemplate")
        Assert.False(ProgramHost.Run(Function() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate.Visible))
    End Sub

    ''' <summary>A trackbar dragged to a value: Scroll is raised, as a drag raises it.</summary>
    Private Shared Sub Slide(ByVal bar As TrackBar, ByVal value As Integer)
        ' Setting Value alone does not raise Scroll, the event a drag raises; OnScroll is
        ' protected and is raised by reflection.
        bar.Value = value
        GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
    End Sub

    ''' <summary>The cover classes of the settings dialog, "from-to" each.</summary>
    Private Shared Function CoverClasses(ByVal s As velmelinSetCoverSettings) As String
        ' Each interval row gives its from column and subitem 1, its to column.
        Return String.Join(" ", s.tvCoverageIntervals.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "-" & i.SubItems(1).Text))
    End Function

    ''' <summary>Answers the modifiers dialog with Settings, then Close; the settings dialog is answered by the next answer.</summary>
    Private Shared Sub AnswerModifiersWithSettings(Optional ByVal shown As Action(Of velmelinModifyClass) = Nothing)
        ProgramHost.Answer(Sub(f)
                               Dim m = CType(f, velmelinModifyClass)
                               If shown IsNot Nothing Then shown(m)
                               ' Settings then Cancel are deferred until the modifiers dialog is
                               ' shown, so the settings dialog opens from it.
                               f.BeginInvoke(New Action(Sub()
                                                            m.btSettings.PerformClick()
                                                            m.btCancel.PerformClick()
                                                        End Sub))
                           End Sub)
    End Sub

    ''' <summary>Answers the cover settings with diameter classes of the slider's tenths, then Apply.</summary>
    Private Shared Sub AnswerDiameterClasses(ByVal tenths As Integer)
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinSetCoverSettings)
                               ' The checkbox is cleared before sliding; the slider value is in
                               ' tenths, so 25 gives diameter classes of 2.5.
                               s.chkDiameter.Checked = False
                               Slide(s.tbDiameter, tenths)
                               s.btApply.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub DiameterClassesSetInTheCoverSettingsAreKeptWhenTheModifiersOpenAgain()
        ForestProject()
        ProgramHost.Execute("RTLScodeByTemplate")
        Dim template = ProgramHost.Run(Function() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate)
        Dim was As String = ProgramHost.Run(Function() template.txtDiam.Text)
        ' Finally restores the diameter and hides the template form even when an assertion fails.
        Try
            ProgramHost.Run(Sub()
                                ' Template diameter 13 with classes of 2.5 falls in 12.5-15.0; the
                                ' first click applies the 2.5 classes, the second reads the
                                ' diameter and puts classes of 10 back.
                                template.txtDiam.Text = "13"
                                template.btCode.PerformClick()
                            End Sub)
            AnswerModifiersWithSettings()
            AnswerDiameterClasses(25)
            ClickMap(15, 5)
            ' opened again, the trees take the class of 2.5 around 13 (then classes of 10 again)
            Dim diameter As String = Nothing
            AnswerModifiersWithSettings(Sub(m)
                                            ClickNode(m.tvMods, m.tvMods.Nodes.Find("EV1", True)(0))
                                            diameter = m.txtSaveDiam.Text
                                        End Sub)
            AnswerDiameterClasses(100)
            ClickMap(15, 5)
            Assert.Equal("12.5 15.0", diameter)
        Finally
            ProgramHost.Run(Sub() template.txtDiam.Text = was) ' the template's diameter is kept for the next start
            ProgramHost.Execute("RTLScodeByTemplate")
        End Try
    End Sub

    <Fact>
    Public Sub CoverSettingsSplitTheLastCoverClassAndRefuseAFromBelowThePreviousClass()
        ForestProject()
        ProgramHost.Execute("RTLScodeByTemplate")
        ProgramHost.Run(Sub() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate.btCode.PerformClick())
        Dim split As String = Nothing, updated As String = Nothing
        AnswerModifiersWithSettings()
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinSetCoverSettings)
                               s.chkCoverage.Checked = False
                               ' Slider 4 makes four cover classes of 25; splitting the last,
                               ' 75-100, gives 75-87.5 and 87.5-100.
                               Slide(s.tbCoverage, 4)
                               s.tvCoverageIntervals.Items(3).Selected = True
                               s.btSplit.PerformClick()
                               split = CoverClasses(s)
                               ' the last class made to start below the class before it
                               s.tvCoverageIntervals.Items(4).Selected = True
                               s.txtFrom.Text = "60"
                               ' A from of 60 lies below the previous class's 75, so Update leaves
                               ' the list as it was.
                               s.btUpdate.PerformClick()
                               updated = CoverClasses(s)
                               s.btCancel.PerformClick()
                           End Sub)
        ClickMap(15, 5)
        Assert.Equal("0.0-25.0 25.0-50.0 50.0-75.0 75.0-87.5 87.5-100.0", split)
        Assert.Equal(split, updated)
        ' Hides the template form again for the next tests.
        ProgramHost.Execute("RTLScodeByTemplate")
    End Sub

    <Fact>
    Public Sub CoverSettingsConfirmedInALegendDatabaseProjectKeepTheTemplateValues()
        ' The legend here is a database and b is coded 1C2; the diameter box must read the same
        ' before and after the cover settings are applied.
        Dim dir As String = NewProject({"NAME", "LC_CODE"}, {"a", ""}, {"b", "1C2"})
        WriteLegendDatabase(Path.Combine(dir, "land.mdb"), {"Vegetation", "2F1", "1C2"})
        OpenLegend(Path.Combine(dir, "land.mdb"))
        ProgramHost.Execute("RTLScodeByTemplate")
        ProgramHost.Run(Sub() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate.btCode.PerformClick())
        Dim shown As String = Nothing, confirmed As String = Nothing
        ProgramHost.Answer(Sub(f)
                               Dim m = CType(f, velmelinModifyClass)
                               shown = m.txtSaveDiam.Text
                               f.BeginInvoke(New Action(Sub()
                                                            m.btSettings.PerformClick()
                                                            confirmed = m.txtSaveDiam.Text
                                                            m.btCancel.PerformClick()
                                                        End Sub))
                           End Sub)
        ProgramHost.Answer(Sub(f) CType(f, velmelinSetCoverSettings).btApply.PerformClick())
        ClickMap(15, 5)
        ' a legend database codes the diameter itself, not its class
        Assert.Equal(shown, confirmed)
        ProgramHost.Execute("RTLScodeByTemplate")
    End Sub

    <Fact>
    Public Sub CodeByTemplatePreviewShowsTheCoverDrawnAtFullCover()
        ForestProject()
        ProgramHost.Execute("RTLScodeByTemplate")
        Dim template = ProgramHost.Run(Function() BralaRo.My.MyProject.Forms.velmelinSetCoverByTemplate)
        Dim was As String() = ProgramHost.Run(Function() {template.txtPerc.Text, template.txtDiam.Text})
        Try
            ' trees of 1, each in a square of its own to cover it all
            ProgramHost.Run(Sub()
                                ' Diameter 1 with cover 100 makes the preview report 100.0 %.
                                template.txtDiam.Text = "1"
                                template.txtPerc.Text = "100"
                            End Sub)
            Assert.StartsWith("100.0 %", ProgramHost.Run(Function() template.lblError.Text))
        Finally
            ' the template's values are kept for the next start
            ProgramHost.Run(Sub()
                                template.txtPerc.Text = was(0)
                                template.txtDiam.Text = was(1)
                            End Sub)
            ProgramHost.Execute("RTLScodeByTemplate")
        End Try
    End Sub

    <Fact>
    Public Sub AClassPickedCodesOnlyThePolygonClickedBesideAnEdge()
        ForestProject()
        ProgramHost.Run(Sub() ClickNode(Legend().tvClasses, Legend().tvClasses.Nodes.Find("B2", True)(0)))
        ' 20.4 lies 0.4 inside c, beside its edge at x 20 with b; only c takes B2, b keeps A1.
        ClickMap(20.4, 5)
        Assert.Equal({"A1", "B2"}, {Attr("LC_CODE", 2), Attr("LC_CODE", 3)})
    End Sub

    <Fact>
    Public Sub ModifiersOfAPolygonMixedByTheUserOpenWithAModificationOfAClassNotInTheLegend()
        ForestProject()
        Tnl("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON NAME = c NEW")
        ' c is coded as the mix A1/B2, then given modifiers of C3, a class not in the legend.
        Tnl("THEME_ATTRIBSET |" & Settings.LayerMain & "| POLYGON LC_CODE A1/B2 ONLYSELECTED")
        Tnl("THEME_ATTRIBSET |" & Settings.LayerMain & "| POLYGON LC_MODS C3#MCOV#30 ONLYSELECTED")
        ProgramHost.Execute("LCCSeditMods")
        Dim components As String = Nothing
        ProgramHost.Answer(Sub(f)
                               components = String.Join(" ", CType(f, velmelinModifyClass).tvMods.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                               CType(f, velmelinModifyClass).btCancel.PerformClick()
                           End Sub)
        ClickMap(25, 5)
        ' The dialog still lists A1 and B2 as the mix's components.
        Assert.Equal("A1 B2", components)
    End Sub

    <Fact>
    Public Sub CodeByPolygonsTakesACodeFieldOfFewerThanFourLetters()
        Dim dir As String = NewProject({"NAME"}, {"a"}, {"b"})
        ' The extra layer's code field LC has two letters; its codes are copied as with longer
        ' names.
        ProgramHost.AnswerFile(TestShapefile.Write(dir, "coded", {"LC"}, {"A1"}, {"B2"}))
        ProgramHost.Execute("MCELload")
        ProgramHost.Answer(Sub(f)
                               Dim g = CType(f, genCodePolByPol)
                               g.cmbTargetTheme.SelectedItem = Settings.LayerMain
                               g.cmbSourceTheme.SelectedItem = Settings.LayerExtra
                               g.cmbCODE.SelectedItem = "LC"
                               g.butOpen.PerformClick()
                           End Sub)
        ProgramHost.Execute("POLScodeByPols")
        Assert.Equal({"A1", "B2"}, {Attr("LC", 1), Attr("LC", 2)})
    End Sub

    <Fact>
    Public Sub CodeBySubSampleHandsTheSampleSettingsToTheEditor()
        ForestProject()
        ProgramHost.Execute("RTLScodeBySubSample")
        ProgramHost.Run(Sub() BralaRo.My.MyProject.Forms.velmelinSetCoverBySample.btCodeSample.PerformClick())
        ' Sample coding hands the engine the main layer, a CIRCLE shape and 4 0, and adds an Area
        ' attribute to the main layer.
        Assert.Equal("|" & Settings.LayerMain & "| CIRCLE  4 0", ProgramHost.Request("COVERBYSAMPLE_SETTINGS"))
        Assert.Contains("Area", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON").Split(","c))
        ' The sample form is closed so it is not left open for later tests.
        ProgramHost.Run(Sub() BralaRo.My.MyProject.Forms.velmelinSetCoverBySample.btClose.PerformClick())
    End Sub

    <Fact>
    Public Sub SmartLabelingOpensTheEditorsTool()
        ForestProject()
        ProgramHost.Execute("RTLSsmartLabeling")
        Assert.Equal("33677", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
    End Sub

    <Fact>
    Public Sub DotGridIsMadeFromThePolygonsConvertedWithTheThresholdsAndDeleted()
        ForestProject()
        ' An OK answer is queued for RTLSdotGrid; the grid then opens in the extra layer, which
        ' becomes active.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("RTLSdotGrid")
        Assert.Equal({"1", Settings.LayerExtra}, {ProgramHost.Request("DOTGRID_ISOPEN"), ProgramHost.Request("THEME_ACTIVE")})
        ' Two input boxes in turn take the thresholds 70 and 20, queued before RTLSdot2seg opens
        ' them.
        For Each threshold As String In {"70", "20"}
            ProgramHost.Answer(Sub(f)
                                   ProgramHost.AllControls(f).OfType(Of TextBox)().First().Text = threshold
                                   ProgramHost.AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                               End Sub)
        Next
        ProgramHost.Execute("RTLSdot2seg")
        Assert.Equal("|" & Settings.LayerMain & "| 70 20", ProgramHost.Request("DOTGRID_EXPORT_TO_POLYGONS"))
        ' The second threshold is saved as Dot2SegMixed.
        Assert.Equal("20", ProgramHost.Run(Function() MainInterface.LoadSetting("Interface", "Dot2SegMixed", "")))
        ProgramHost.Execute("RTLSdotDelAll")
        ' Deleting all closes the grid and makes the main layer active again.
        Assert.Equal({"0", Settings.LayerMain}, {ProgramHost.Request("DOTGRID_ISOPEN"), ProgramHost.Request("THEME_ACTIVE")})
        ' With the grid deleted, RTLSdot2seg only shows a message, answered OK.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("RTLSdot2seg")
    End Sub

    <Fact>
    Public Sub DotToggleShowsAndHidesTheGridPoints()
        ForestProject()
        ProgramHost.Execute("RTLSdotToggle")
        ' The first toggle hides the grid points of the extra layer, the second shows them.
        Assert.Equal("0", ProgramHost.Request("THEME_POINTSVISIBLE |" & Settings.LayerExtra & "|"))
        ProgramHost.Execute("RTLSdotToggle")
        Assert.Equal("1", ProgramHost.Request("THEME_POINTSVISIBLE |" & Settings.LayerExtra & "|"))
    End Sub

    ' ---- changes

    Friend Shared Sub PickAttribute(ByVal name As String)
        ProgramHost.Answer(Sub(f)
                               ' The attribute is chosen by selecting it and pressing OK, not by a
                               ' double click.
                               CType(f, genSelectAttribute).listAttribute.SelectedItem = name
                               CType(f, genSelectAttribute).btOK.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub ChangesBetweenTwoCodingsAreShownAndHidden()
        NewProject({"CODE90", "CODE00"}, {"A1", "A1"}, {"A1", "B2"})
        ' Row 1 keeps A1 in both codings and row 2 goes from A1 to B2, so Changed is 0 then 1;
        ' CODE90 is picked first, then CODE00.
        PickAttribute("CODE90") : PickAttribute("CODE00")
        ProgramHost.Execute("MCMLhighlightChanges")
        Assert.Equal({"0", "1"}, {Attr("Changed", 1), Attr("Changed", 2)})
        Assert.EndsWith("DefaultChangesOVER.sho| POLYGONOVER", ProgramHost.Request("THEME_LOADLEGEND"))
        ProgramHost.Execute("MCMLhideChanges")
        ' Hiding resets the over legend the highlight loaded.
        Assert.Equal("|" & Settings.LayerMain & "| POLYGONOVER", ProgramHost.Request("LEGEND_RESET"))
    End Sub

    <Fact>
    Public Sub ShowChangesComparesTheActiveAndTheReferenceCoding()
        ForestProject()
        ProgramHost.Answer(Sub(f)
                               Dim s = CType(f, velmelinChangeSettings)
                               s.cmbCode2.SelectedItem = "NAME" : s.cmbUser2.SelectedItem = "LC_USLB" : s.cmbPerc2.SelectedItem = "LC_MODS"
                               s.ref2.Checked = True
                               s.btApply.PerformClick()
                           End Sub)
        ProgramHost.Execute("LCCSchangeSettings")
        Tnl("THEME_SELECTION_BYVALUE |" & Settings.LayerMain & "| POLYGON NAME = b NEW")
        ' b's NAME becomes A1, equal to its LC_CODE, so only a (empty code, name a) counts as
        ' changed; the engine gets the formula CRC_LC_CODE != CRC_NAME.
        Tnl("THEME_ATTRIBSET |" & Settings.LayerMain & "| POLYGON NAME A1 ONLYSELECTED")
        ProgramHost.Execute("LCCSshowChanges")
        Assert.Equal("|" & Settings.LayerMain & "| POLYGON Changed |CRC_LC_CODE != CRC_NAME| 1 1 0", ProgramHost.Request("ADDITEM_FORMULA"))
        Assert.Equal({"1", "0"}, {Attr("Changed", 1), Attr("Changed", 2)})
    End Sub

    <Fact>
    Public Sub ShowChangesWithoutAReferenceSettingOpensTheSettings()
        ForestProject()
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Answer(Sub(f) If TypeOf f Is velmelinChangeSettings Then f.Close())
        ' No reference setting exists, so a message (OK) and the settings dialog (closed) appear,
        ' and no Changed attribute is added.
        ProgramHost.Execute("LCCSshowChanges")
        Assert.DoesNotContain("Changed", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON").Split(","c))
    End Sub

End Class
