Imports System.Reflection
Imports BralaRo.GeoVIS

''' <summary>
''' Selection, identify and measure, editing, clipboard, topology, attribute tables and
''' symbology, run through ExecuteFunction as the menus, toolbars and the actions tree run them.
''' Each test starts a new project whose main layer holds four squares of side 10 along x (CODE A,
''' "", B, "" and NUM 1 to 4); the map shows one world unit a pixel, so the mouse is given in world
''' coordinates.
''' </summary>
Public Class EditingJobsTests

    ''' <summary>
    ''' Builds the state every test here starts from: a shapefile of the four squares in a new
    ''' folder, a new project, the squares loaded as the main layer, and a view the size of the map
    ''' control. The folder is returned so a test can load more shapefiles from it; the topology
    ''' test reloads squares.shp from there.
    ''' </summary>
    Private Shared Function NewProjectWithSquares() As String
        Dim folder As String = ProgramHost.NewFolder()
        Dim shp As String = TestShapefile.Write(folder, "squares", {"CODE", "NUM"}, {"A", "1"}, {"", "2"}, {"B", "3"}, {"", "4"})
        ' Sets the project as unmodified on the program's thread before PROJnew runs, so the only
        ' answer queued for PROJnew is the OK below.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("PROJECT_SETMODIFIED OFF"))
        ProgramHost.Answer(DialogResult.OK)   ' the new project is ready
        ProgramHost.Execute("PROJnew")
        ProgramHost.Run(Sub()
                            ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & shp & "| POLYGON")
                            Dim map As Control = ProgramHost.Main.ShArcMF.Controls(0)
                            ' The window from 0,0 to the client width and height makes world x
                            ' equal pixel x, and world y equal the client height minus the pixel
                            ' row; Mouse relies on this mapping.
                            ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 0 0 " & map.ClientSize.Width & " " & map.ClientSize.Height)
                        End Sub)
        Return folder
    End Function

    Private Shared Function Count(ByVal request As String) As Integer
        ' CInt throws if the request answers with text that is not a number, so a failing request
        ' fails the test here.
        Return CInt(ProgramHost.Request(request))
    End Function

    Private Shared Function SelectedInMain() As Integer
        ' The number of selected polygons in the main layer, as the program itself reports it.
        Return Count("THEME_SELECTED_NUMBER |" & Settings.LayerMain & "| POLYGON")
    End Function

    ''' <summary>Sends a mouse event to the map at a world point.</summary>
    Private Shared Sub Mouse(ByVal kind As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal clicks As Integer = 1)
        ' Calls the protected OnMouseDown, OnMouseMove, OnMouseUp or OnMouseDoubleClick of the map
        ' control by reflection, on the program's thread. The map's handlers then run as they
        ' would for real input.
        ProgramHost.Run(Sub()
                            Dim map As Control = ProgramHost.Main.ShArcMF.Controls(0)
                            ' Flips y, because pixel rows grow downwards and world y grows
                            ' upwards. With a client height of 300, world (15, 9) becomes pixel
                            ' (15, 291).
                            Dim e As New MouseEventArgs(MouseButtons.Left, clicks, x, map.ClientSize.Height - y, 0)
                            GetType(Control).GetMethod("OnMouse" & kind, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(map, {e})
                        End Sub)
    End Sub

    ''' <summary>Drags on the map; with shows, the message box the program then shows is closed and its text returned.</summary>
    Private Shared Function Drag(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, Optional ByVal shows As Boolean = False) As String
        Dim shown As New List(Of String)
        ' There is a single Move straight to the end point, so the drag has no intermediate
        ' positions.
        Mouse("Down", x1, y1) : Mouse("Move", x2, y2)
        ' The answer is queued before Up because the message box shows when the drag ends. Without
        ' shows the list stays empty and Nothing is returned.
        If shows Then KeepMessage(shown)
        Mouse("Up", x2, y2)
        Return shown.FirstOrDefault()
    End Function

    ''' <summary>Clicks the points in turn and double-clicks the last, as a polygon is drawn (shows: as Drag).</summary>
    Private Shared Function ClickPolygon(ByVal shows As Boolean, ByVal ParamArray xy() As Integer) As String
        Dim shown As New List(Of String)
        ' Step 2 walks the array as (x, y) pairs, so the array length must be even. For 0,0 30,0
        ' 30,40 this gives three clicks.
        For i As Integer = 0 To xy.Length - 1 Step 2
            Mouse("Down", xy(i), xy(i + 1)) : Mouse("Up", xy(i), xy(i + 1))
        Next
        ' The last point is sent again as a Down with two clicks and then a DoubleClick, and that
        ' closes the polygon.
        Mouse("Down", xy(xy.Length - 2), xy(xy.Length - 1), 2)
        ' Queued between the second Down and the DoubleClick, because the box is shown as the
        ' polygon is closed.
        If shows Then KeepMessage(shown)
        Mouse("DoubleClick", xy(xy.Length - 2), xy(xy.Length - 1), 2)
        Return shown.FirstOrDefault()
    End Function

    ''' <summary>Queues an answer that keeps the text of the next message box and presses OK.</summary>
    Private Shared Sub KeepMessage(ByVal shown As List(Of String))
        ' The queued handler receives the form being shown. Setting DialogResult to OK closes the
        ' modal box as if OK were pressed.
        ProgramHost.Answer(Sub(f As Form)
                               shown.Add(MessageText(f))
                               f.DialogResult = DialogResult.OK
                           End Sub)
    End Sub

    ''' <summary>The text of a message box (Mono's message box keeps it in a field).</summary>
    Private Shared Function MessageText(ByVal f As Form) As String
        ' Reads the non-public field msgbox_text by reflection. On a message box without that
        ' field, GetField returns Nothing and the call throws.
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function


    Private Shared Function Find(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        ' First throws if no control of the form has that name, and CType throws if it is not a T.
        ' A renamed or retyped control therefore fails here.
        Return CType(ProgramHost.AllControls(f).First(Function(c) c.Name = name), T)
    End Function

    ''' <summary>Queues an answer that picks an attribute in genSelectAttribute and presses OK.</summary>
    Private Shared Sub AnswerAttribute(ByVal name As String)
        ProgramHost.Answer(Sub(f As Form)
                               ' SelectedItem is set to the string itself, so the list must hold
                               ' exactly that text.
                               Find(Of ListBox)(f, "listAttribute").SelectedItem = name
                               Find(Of Button)(f, "btOK").PerformClick()
                           End Sub)
    End Sub

    ' ------------------------------------------------------------------------------ selection

    <Fact>
    Public Sub BoxSelectionThenInvertAllAndNone()
        NewProjectWithSquares()
        ProgramHost.Execute("POLSselect")
        Assert.Equal("110", ProgramHost.Request("INTERACT_STATE"))
        ' The box spans x 1 to 15 and y 1 to 9. It covers square 1 (x 0 to 10) and part of square
        ' 2 (x 10 to 20), and the ids expected are 1 and 2.
        Drag(1, 1, 15, 9)
        Assert.Equal("1,2", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON"))
        ' Inverting a selection of 1 and 2 gives 3 and 4. Inverting a full selection of 4 gives 0,
        ' and SELECTIONnone also empties a full selection.
        ProgramHost.Execute("SELECTIONinvert")
        Assert.Equal("3,4", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON"))
        ProgramHost.Execute("POLSselectAll")
        Assert.Equal(4, SelectedInMain())
        ProgramHost.Execute("POLSselectInv")
        Assert.Equal(0, SelectedInMain())
        ProgramHost.Execute("POLSselectAll")
        ProgramHost.Execute("SELECTIONnone")
        Assert.Equal(0, SelectedInMain())
        ' Stopping the tool brings the interaction state back to "0", from the "110" the box tool
        ' set.
        ProgramHost.Execute("IACTdigitStop")
        Assert.Equal("0", ProgramHost.Request("INTERACT_STATE"))
    End Sub

    <Fact>
    Public Sub PolygonSelectionTakesThePolygonsDrawnAround()
        NewProjectWithSquares()
        ProgramHost.Execute("POLSselectBYPOL")
        ' The drawn polygon spans x 12 to 32 and y 2 to 8, so it touches squares 2, 3 and 4. The
        ' ids expected are only 2 and 3: the square centres x 15 and 25 lie inside it, and x 35
        ' does not.
        ClickPolygon(False, 12, 2, 32, 2, 32, 8, 12, 8)
        Assert.Equal("2,3", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON"))
    End Sub

    <Fact>
    Public Sub RubberSelectionLeavesOutWhatTheLimitExcludes()
        NewProjectWithSquares()
        ' With FlagShowSelectionLimit set, POLSselectBYRUBBER opens a dialog. The handler queued
        ' next types the exclusion into txtSelectionString and applies it.
        ProgramHost.Run(Sub() FlagShowSelectionLimit = True)
        ProgramHost.Answer(Sub(f As Form)
                               Find(Of TextBox)(f, "txtSelectionString").Text = "CODE = |||"
                               Find(Of Button)(f, "btApply").PerformClick()
                           End Sub)
        ProgramHost.Execute("POLSselectBYRUBBER")
        Assert.True(ProgramHost.Run(Function() ProgramHost.Main.RUBBERenlarge.Available))
        ' The drag from x 5 to x 35 at y 5 passes the centres of all four squares. Only 1 and 3
        ' remain selected; squares 2 and 4 are the ones whose CODE is empty.
        Drag(5, 5, 35, 5)
        Assert.Equal("1,3", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON"))
        ' The exclusion is also stored in the settings, under Interface and SelectionExclude.
        Assert.Equal("CODE = |||", MainInterface.LoadSetting("Interface", "SelectionExclude", ""))
    End Sub

    <Fact>
    Public Sub BlindRubberStopsWhenTheLimitDialogIsClosed()
        NewProjectWithSquares()
        ProgramHost.Run(Sub() FlagShowSelectionLimit = True)
        ' The limit dialog is closed without any button. The blind rubber must then not start (no
        ' state "113"), and the map must be left flagged for redraw.
        ProgramHost.Answer(Sub(f As Form) f.Close())
        ProgramHost.Execute("POLSselectBYBLINDRUBBER")
        Assert.NotEqual("113", ProgramHost.Request("INTERACT_STATE"))
        Assert.True(ProgramHost.Run(Function() ProgramHost.Main.ShArcMF.Redraw))
        ' btDoNotApply starts the blind rubber with no limit, so the same drag selects all 4
        ' squares.
        ProgramHost.Answer(Sub(f As Form) Find(Of Button)(f, "btDoNotApply").PerformClick())
        ProgramHost.Execute("POLSselectBYBLINDRUBBER")
        Assert.Equal("113", ProgramHost.Request("INTERACT_STATE"))
        Drag(5, 5, 35, 5)
        Assert.Equal(4, SelectedInMain())
    End Sub

    <Fact>
    Public Sub RubberSizeButtonsStayBetweenOneAndTen()
        ' No project is needed here, because only the toolbar buttons and the stored setting are
        ' involved. From 9, two enlarges give 10 and then stay at 10.
        ProgramHost.Run(Sub()
                            RubberSize = "9"
                            ProgramHost.Main.RUBBERenlarge.PerformClick()
                            ProgramHost.Main.RUBBERenlarge.PerformClick()
                        End Sub)
        ' SELECTION_RUBBER reports the size the buttons set, and the setting is saved with it.
        Assert.Equal("POLYGON 10", ProgramHost.Request("SELECTION_RUBBER"))
        Assert.Equal("10", MainInterface.LoadSetting("Interface", "RubberSize", ""))
        ProgramHost.Run(Sub()
                            ' From 2, two reductions give 1 and then stay at 1, the lower bound.
                            RubberSize = "2"
                            ProgramHost.Main.RUBBERreduce.PerformClick()
                            ProgramHost.Main.RUBBERreduce.PerformClick()
                        End Sub)
        Assert.Equal("1", MainInterface.LoadSetting("Interface", "RubberSize", ""))
    End Sub

    <Fact>
    Public Sub SlicingSelectsTheValuesBetweenTheBounds()
        NewProjectWithSquares()
        ' Queued before the command because the attribute dialog opens first; CODE is picked in
        ' it.
        AnswerAttribute("CODE")
        ProgramHost.Execute("POLSselectSLICING")
        ProgramHost.Run(Sub()
                            ' The slicing form stays open after the command returns, so it is
                            ' driven directly on the program's thread.
                            Dim slicing As madDensitySlicing = BralaRo.My.MyProject.Forms.madDensitySlicing
                            Assert.True(slicing.Visible)
                            slicing.txtFrom.Text = "A"
                            slicing.txtTo.Text = "B"
                            slicing.butSelect.PerformClick()
                            ' Between "A" and "B", the CODE values A, "", B, "" give 2 of 4
                            ' matches: features 1 and 3. The empty values fall outside the range.
                            Assert.EndsWith(" 2 / 4", slicing.lblMessage.Text)
                            slicing.butClose.PerformClick()
                        End Sub)
        Assert.Equal("1,3", ProgramHost.Request("THEME_SELECTED_FEATUREID |" & Settings.LayerMain & "| POLYGON"))
    End Sub

    <Fact>
    Public Sub LayerWithNoAttributesHasNoneToSliceOrToLimitTheRubber()
        Dim folder As String = NewProjectWithSquares()
        ' A shapefile with no attribute fields is loaded into the main layer, written to the same
        ' folder as the squares.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & TestShapefile.Write(folder, "bare", New String() {}, New String() {}) & "| POLYGON"))
        ' Said is emptied so that the assertion sees only the messages of POLSselectSLICING; the
        ' queued OK closes the message.
        JobSteps.Said.Clear()
        JobSteps.AnswerMessage(DialogResult.OK)
        ProgramHost.Execute("POLSselectSLICING")
        ' Exactly one message is expected, the no-attribute text from the resources, and the map
        ' is left flagged for redraw.
        Assert.Equal({BralaRo.My.Resources.ErrorNoAttributeAvailable}, JobSteps.Said)
        Assert.True(ProgramHost.Run(Function() ProgramHost.Main.ShArcMF.Redraw))
        ' the rubber starts without the limit dialog
        ProgramHost.Run(Sub() FlagShowSelectionLimit = True)
        ProgramHost.Execute("POLSselectBYRUBBER")
        ' With no attributes, the rubber goes straight to state "113" even though the limit flag
        ' is set, and no limit dialog is shown.
        Assert.Equal("113", ProgramHost.Request("INTERACT_STATE"))
    End Sub

    ' ------------------------------------------------------------------- identify, find, measure

    <Fact>
    Public Sub TooltipShowsTheLabelsAndValuesOfTheMapOrElseItsText()
        ' Runs on the program's thread. It puts the caption on the identify tooltip of the second
        ' viewer (index 1) and returns its labels and values joined by "=".
        Dim shown = Function(caption As String) ProgramHost.Run(Function()
                                                                    Dim view As DeviceContext = CType(ProgramHost.Main.ShArcMultiViewerMain(1).getControl(), DeviceContext)
                                                                    view.tooltipIdentify.SetTooltip(view, caption)
                                                                    Return view.tooltipIdentify.GetLabels() & "=" & view.tooltipIdentify.GetValues()
                                                                End Function)
        ' The lines are: title, x, y, a count of 1, then one name and one value. So the labels are
        ' "NAME" and the values are "a".
        Assert.Equal("NAME=a", shown("Title" & vbLf & "x" & vbLf & "y" & vbLf & "1" & vbLf & "NAME" & vbLf & "a"))
        ' a fourth line that is no count, or a count the lines after it do not hold
        Dim noCount As String = "Title" & vbLf & "x" & vbLf & "y" & vbLf & "z"
        ' When the caption cannot be split, the labels hold the whole caption and the values are
        ' empty, giving caption & "=".
        Assert.Equal(noCount & "=", shown(noCount))
        Dim tooFew As String = "Title" & vbLf & "x" & vbLf & "y" & vbLf & "2" & vbLf & "NAME" & vbLf & "a"
        ' A count of 2 needs two name and value pairs, which is four lines, but only two lines
        ' follow.
        Assert.Equal(tooFew & "=", shown(tooFew))
    End Sub

    <Fact>
    Public Sub MeasuresShowWhatTheEditorMeasured()
        NewProjectWithSquares()
        ProgramHost.Execute("MEASdist")
        ' A drag of 30 by 40 measures sqrt(30² + 40²) = 50, shown with three decimals and a
        ' thousands separator.
        Assert.Equal("Distance = " & Format(50, "#,##0.000"), Drag(0, 0, 30, 40, True))
        ProgramHost.Execute("MEASrect")
        ' The rectangle 4 by 2 has area 4 × 2 = 8 and perimeter 2 × (4 + 2) = 12. There are two
        ' tabs after "Area =" and one after "Perimeter =", and the two lines are joined by vbCr.
        Assert.Equal("Area = " & vbTab & vbTab & Format(8, "#,##0.000") & vbCr & "Perimeter = " & vbTab & Format(12, "#,##0.000"), Drag(0, 0, 4, 2, True))
        ProgramHost.Execute("MEASpoly")
        ' The right triangle 0,0 30,0 30,40 has area 30 × 40 / 2 = 600.
        Assert.Equal("Area = " & vbTab & vbTab & Format(600, "#,##0.000"), ClickPolygon(True, 0, 0, 30, 0, 30, 40))
        ProgramHost.Execute("IACTidentify")
        ' The identify tool sets its own interaction state, and the find tool is checked through
        ' the menu command id the program reports.
        Assert.Equal("193", ProgramHost.Request("INTERACT_STATE"))
        ProgramHost.Execute("IACTfind")
        Assert.Equal("33375", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
    End Sub

    <Fact>
    Public Sub MeasureOverTheOverlayIsCorrectedForMercator()
        NewProjectWithSquares()
        ' The overlay is switched on for the same view, and switched off again right after the
        ' drag.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("GOOGLE_INTERFACE ON"))
        ProgramHost.Execute("MEASdist")
        Dim shown As String = Drag(0, 0, 30, 40, True)
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("GOOGLE_INTERFACE OFF"))
        ' The expected value is 50 passed through RealDistance_FromMercator with 20, the midpoint
        ' of the drag's y from 0 to 40. StartsWith is used because the text goes on with a note on
        ' the Mercator factor.
        Assert.StartsWith("Distance = " & vbTab & vbTab & Format(QUARELIO.CoordUtilities.RealDistance_FromMercator(50, 20), "#,##0.000"), shown)
        Assert.Contains("Mercator factor", shown)
    End Sub

    <Fact>
    Public Sub PolygonMeasureOverTheOverlayIsCorrectedAtTheCentreOfTheView()
        NewProjectWithSquares()
        ' the view 5000 km north of the equator, still one world unit a pixel
        Dim centre As Double = ProgramHost.Run(Function()
                                                   Dim map As Control = ProgramHost.Main.ShArcMF.Controls(0)
                                                   ' The view is moved 5,000,000 units up with the same
                                                   ' size. Mouse still computes the pixel row as height
                                                   ' − y, so the clicks land relative to the bottom of
                                                   ' this view and the shape still has area 600.
                                                   ProgramHost.Main.ShArcMF.TNLexecute("ZOOM_WINDOW 0 5000000 " & map.ClientSize.Width & " " & (5000000 + map.ClientSize.Height))
                                                   ProgramHost.Main.ShArcMF.TNLexecute("GOOGLE_INTERFACE ON")
                                                   ' The world y of the middle of the view. With a
                                                   ' client height of 400, that is 5,000,200.
                                                   Return 5000000 + map.ClientSize.Height / 2
                                               End Function)
        ProgramHost.Execute("MEASpoly")
        Dim shown As String = ClickPolygon(True, 0, 0, 30, 0, 30, 40)
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("GOOGLE_INTERFACE OFF"))
        ' Three tabs follow "Area =" here. The correction takes the centre of the view, not the
        ' centre of the polygon.
        Assert.StartsWith("Area = " & vbTab & vbTab & vbTab & Format(QUARELIO.CoordUtilities.RealArea_FromMercator(600, centre), "#,##0.000"), shown)
    End Sub

    <Fact>
    Public Sub CoordinatesNearTheOriginOfAMapInDegreesAreShownAsTheyAre()
        NewProjectWithSquares()
        Dim unit As Double = 1 / 65536   ' a pixel, in degrees
        ' the mouse, no button pressed, over the first pixel from the origin; the status bar read at once
        Dim shown As String = ProgramHost.Run(Function()
                                                  Dim map As Control = ProgramHost.Main.ShArcMF.Controls(0)
                                                  ' The "R" format writes each double so it parses
                                                  ' back to the same value, and the invariant culture
                                                  ' keeps the decimal point whatever the machine's
                                                  ' culture.
                                                  ProgramHost.Main.ShArcMF.TNLexecute(String.Format(Globalization.CultureInfo.InvariantCulture, "ZOOM_WINDOW 0 0 {0:R} {1:R}", map.ClientSize.Width * unit, map.ClientSize.Height * unit))
                                                  ' Pixel x 1 and row height − 1 are one pixel from
                                                  ' the origin in both directions, so the point is
                                                  ' world (unit, unit). No button is pressed and there
                                                  ' are no clicks, so this is a plain hover.
                                                  GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(map, {New MouseEventArgs(MouseButtons.None, 0, 1, map.ClientSize.Height - 1, 0)})
                                                  Return ProgramHost.Main.CoordinateShow.Text
                                              End Function)
        ' The expected text is VB's default string of the double, so the coordinate must appear
        ' unrounded.
        Assert.Equal(unit & " , " & unit, shown)
    End Sub

    ' ------------------------------------------------------------------------ editing polygons

    Private Shared Function PolygonsInMain() As Integer
        ' The polygon count of the main layer, parsed by Count.
        Return Count("THEME_NUMPOLYGONS |" & Settings.LayerMain & "|")
    End Function

    Private Shared Sub SelectByBox(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        ' The box selection tool stays active after the drag.
        ProgramHost.Execute("POLSselect")
        Drag(x1, y1, x2, y2)
    End Sub

    <Fact>
    Public Sub EditingListToolsDeleteUndoAndRedo()
        NewProjectWithSquares()
        ' the list's title asks for the layer to edit, then opens the list
        ProgramHost.Answer(Sub(f As Form)
                               Find(Of RadioButton)(f, "radioSamples").Checked = True
                               Find(Of Button)(f, "btOK").PerformClick()
                           End Sub)
        Dim n As Integer = ProgramHost.Run(Function()
                                               ' Finds the action title whose Tag is
                                               ' DrawingByPolygons (case ignored) and raises its
                                               ' Click by reflection.
                                               Dim title As Control = ProgramHost.AllControls(ProgramHost.Main).First(Function(c) c.Name.StartsWith("ActionTitle") AndAlso String.Equals(CStr(c.Tag), "DrawingByPolygons", StringComparison.OrdinalIgnoreCase))
                                               GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(title, {EventArgs.Empty})
                                               ' "ActionTitle" is 11 letters, so Substring(11)
                                               ' leaves the index. "ActionTitle3" gives 3.
                                               Return CInt(title.Name.Substring(11))
                                           End Function)
        Assert.Equal(Settings.LayerSamples, ProgramHost.Request("THEME_ACTIVE"))
        ProgramHost.Run(Sub()
                            ' Row 2n+1, under the title's row 2n, holds ActionList n. It is open
                            ' at height 100 and lists POLSADD.
                            Assert.Equal(100, ProgramHost.Main.TableActionsTree.RowStyles(2 * n + 1).Height)
                            Assert.Contains("POLSADD", Find(Of ListView)(ProgramHost.Main, "ActionList" & n).Items.Cast(Of ListViewItem).Select(Function(i) i.Name))
                            ' The row is collapsed to height 0 so that MCMLeditPOLS can be seen
                            ' opening it again.
                            ProgramHost.Main.TableActionsTree.RowStyles(2 * n + 1).Height = 0
                        End Sub)
        ProgramHost.Execute("MCMLeditPOLS")
        ' 100.0F because the height of a RowStyle is a Single.
        Assert.Equal(100.0F, ProgramHost.Run(Function() ProgramHost.Main.TableActionsTree.RowStyles(2 * n + 1).Height))
        ' The main layer is reactivated, since the title made the samples layer active.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerMain & "|"))
        ProgramHost.Execute("POLSadd")
        Assert.Equal("120", ProgramHost.Request("INTERACT_STATE"))
        ProgramHost.Execute("POLSmerge")
        Assert.Equal("102", ProgramHost.Request("INTERACT_STATE"))
        ' The box 1..5 touches square 1 only. POLSdel then leaves 3, undo gives back 4, redo
        ' leaves 3 again, and POLSdelAll leaves 0.
        SelectByBox(1, 1, 5, 5)
        ProgramHost.Execute("POLSdel")
        Assert.Equal(3, PolygonsInMain())
        ProgramHost.Execute("GENEundo")
        Assert.Equal(4, PolygonsInMain())
        ProgramHost.Execute("GENEredo")
        Assert.Equal(3, PolygonsInMain())
        ProgramHost.Execute("POLSdelAll")
        Assert.Equal(0, PolygonsInMain())
    End Sub

    <Fact>
    Public Sub DissolveMergesTheSelectedPolygonsOnceConfirmed()
        NewProjectWithSquares()
        ' Squares 1 and 2 are selected, which gives the "(2/4)" in the question, answered Yes.
        ' Dissolving leaves 4 − 2 + 1 = 3 polygons and clears the selection.
        SelectByBox(1, 1, 15, 5)
        Dim shown As New List(Of String)
        ProgramHost.Answer(Sub(f As Form)
                               shown.Add(MessageText(f))
                               f.DialogResult = DialogResult.Yes
                           End Sub)
        ProgramHost.Execute("POLSdissolve")
        Assert.Equal("Do you want to dissolve the selected polygons (2/4) ?", shown(0))
        Assert.Equal(3, PolygonsInMain())
        Assert.Equal(0, SelectedInMain())
    End Sub

    <Fact>
    Public Sub WithoutASelectionDeleteKeepsAndDissolveStartsTheTool()
        NewProjectWithSquares()
        ' With nothing selected, IACTdelete keeps all 4 polygons. POLSdissolve shows a box,
        ' answered OK, and then starts a tool, reported by its command id.
        ProgramHost.Execute("IACTdelete")
        Assert.Equal(4, PolygonsInMain())
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Execute("POLSdissolve")
        Assert.Equal("33295", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        Assert.Equal(4, PolygonsInMain())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedArcsWhenNoPolygonIsSelected()
        NewProjectWithSquares()
        ' Arcs are built from the polygons. With every arc selected and no polygon selected,
        ' IACTdelete removes all the arcs and leaves the 4 polygons.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_POLY2ARCS |" & Settings.LayerMain & "|"))
        ProgramHost.Execute("ARCSselectAll")
        ProgramHost.Execute("IACTdelete")
        Assert.Equal(0, Count("THEME_NUMARCS |" & Settings.LayerMain & "|"))
        Assert.Equal(4, PolygonsInMain())
    End Sub

    ' ------------------------------------------------------------ clipboard, copy/move, training

    Private Shared Function PolygonsIn(ByVal layer As String) As Integer
        ' The polygon count of any layer, named as it appears in the request.
        Return Count("THEME_NUMPOLYGONS |" & layer & "|")
    End Function

    Private Shared Sub AnswerLayer(ByVal radio As String)
        ' The layer chooser: the radio button named picks the target layer, then OK.
        ProgramHost.Answer(Sub(f As Form)
                               Find(Of RadioButton)(f, radio).Checked = True
                               Find(Of Button)(f, "btOK").PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub CopyAndMoveTheSelectionToTheLayerChosen()
        NewProjectWithSquares()
        ' KeepMessage is queued before AnswerLayer because the message box comes before the layer
        ' dialog; the answers are used in the order the dialogs open.
        SelectByBox(1, 1, 15, 5)
        Dim shown As New List(Of String)
        KeepMessage(shown)
        AnswerLayer("radioSamples")
        ProgramHost.Execute("POLScopyTo")
        ' Copying keeps the 2 squares in the main layer and leaves the main layer active.
        Assert.Equal("Copy the selected features: 2/4", shown(0))
        Assert.Equal(2, PolygonsIn(Settings.LayerSamples))
        Assert.Equal(4, PolygonsInMain())
        Assert.Equal(Settings.LayerMain, ProgramHost.Request("THEME_ACTIVE"))
        ' OK for the message, then the extra layer. Squares 1 and 2, still selected from the copy,
        ' move away; the main layer keeps 3 and 4, and the CODE nearest (25, 5) is square 3's B.
        ProgramHost.Answer(DialogResult.OK)
        AnswerLayer("radioExtra")
        ProgramHost.Execute("POLSmoveTo")
        Assert.Equal(2, PolygonsIn(Settings.LayerExtra))
        Assert.Equal(2, PolygonsInMain())
        Assert.Equal("B", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON CODE 25 5"))
        ' the clipboard tools of the Edit menu
        SelectByBox(21, 1, 25, 5)
        ' The box (21,1)-(25,5) lies inside square 3. Cutting it leaves square 4, and pasting into
        ' the samples layer gives 2 + 1 = 3.
        ProgramHost.Execute("IACTcut")
        Assert.Equal(1, PolygonsInMain())
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_ACTIVATE |" & Settings.LayerSamples & "|"))
        ProgramHost.Execute("IACTpaste")
        Assert.Equal(3, PolygonsIn(Settings.LayerSamples))
    End Sub

    <Fact>
    Public Sub MoveCancelledAtTheLayerPutsTheFeaturesBack()
        NewProjectWithSquares()
        SelectByBox(1, 1, 5, 5)
        ' OK for the message, then Cancel at the layer dialog. The main layer keeps all 4 squares,
        ' and neither target layer gains any.
        ProgramHost.Answer(DialogResult.OK)
        ProgramHost.Answer(Sub(f As Form) Find(Of Button)(f, "btCancel").PerformClick())
        ProgramHost.Execute("POLSmoveTo")
        Assert.Equal(4, PolygonsInMain())
        Assert.Equal(0, PolygonsIn(Settings.LayerSamples) + PolygonsIn(Settings.LayerExtra))
    End Sub

    <Fact>
    Public Sub TrainingAreasTakeEveryPolygonWhenNoneIsSelected()
        NewProjectWithSquares()
        Dim shown As New List(Of String)
        KeepMessage(shown)
        ' With no selection, all 4 squares are copied to the samples layer, and the main layer
        ' stays active.
        ProgramHost.Execute("MCMLaddTrainingArea")
        Assert.Equal("Copy all features: 4", shown(0))
        Assert.Equal(4, PolygonsIn(Settings.LayerSamples))
        Assert.Equal(Settings.LayerMain, ProgramHost.Request("THEME_ACTIVE"))
    End Sub

    ' ------------------------------------------------------------------------- topology repair

    ''' <summary>Repairs the main layer, the check of the centroids on or off.</summary>
    Private Shared Sub RepairTopology(ByVal full As Boolean)
        ' The repair dialog picks radFull or radSimple, and butOpen starts the repair. Both
        ' answers are queued before the command, because both dialogs open while it runs.
        ProgramHost.Answer(Sub(f As Form)
                               Find(Of RadioButton)(f, If(full, "radFull", "radSimple")).Checked = True
                               Find(Of Button)(f, "butOpen").PerformClick()
                           End Sub)
        ProgramHost.Answer(DialogResult.OK)   ' the times of the steps
        ProgramHost.Execute("POLStopologyFix")
    End Sub

    <Fact>
    Public Sub TopologyRepairRebuildsTheLayerAndNotesTheCentroids()
        Dim folder As String = NewProjectWithSquares()
        ' the same squares once more, so each polygon lies twice
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_LOADSHAPE |" & Settings.LayerMain & "| |" & Path.Combine(folder, "squares.shp") & "| POLYGON NODELETE"))
        RepairTopology(True)
        ' The full repair leaves 4 polygons, and SegmentationBackup keeps the 8 from before.
        ' Square 3 keeps CODE B, and its CleanNote counts 2 centroids.
        Assert.Equal(4, PolygonsInMain())
        Assert.Equal(8, PolygonsIn("SegmentationBackup"))
        Assert.Equal("B", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON CODE 25 5"))
        Assert.Equal("2 centroids - NoError", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON CleanNote 25 5"))
        Assert.Equal("33021", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        Assert.Equal(Settings.LayerMain, ProgramHost.Request("THEME_ACTIVE"))
    End Sub

    <Fact>
    Public Sub RepairAgainEmptiesTheBackupFirst()
        NewProjectWithSquares()
        ' The second repair, a simple one, starts from 4 polygons. The backup then holds those 4,
        ' not 8 gathered over both runs, and no arcs. The simple note is plain "NoError".
        RepairTopology(True)
        RepairTopology(False)
        Assert.Equal(4, PolygonsIn("SegmentationBackup"))
        Assert.Equal(0, Count("THEME_NUMARCS |SegmentationBackup|"))
        Assert.Equal("NoError", ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON CleanNote 25 5"))
    End Sub

    ' ------------------------------------------------------------------------ attribute tables

    Private Shared Function ValueAt(ByVal attribute As String, ByVal x As Integer) As String
        ' y 5 with x 5, 15, 25 or 35 is the centre of square 1, 2, 3 or 4.
        Return ProgramHost.Request("PROJECT_FIND_NEAREST_ATTRIBUTE |" & Settings.LayerMain & "| POLYGON " & attribute & " " & x & " 5")
    End Function

    <Fact>
    Public Sub LandCoverToLandUseKeepsAValueThatIsNotANumber()
        ' A project whose one attribute co_lc_2000 holds "10" and "".
        LegendJobsTests.NewProject({"co_lc_2000"}, {"10"}, {""})
        ProgramHost.Execute("APPLFRAtools")
        Dim listed As String = ""
        ' The handler reads the list after btLC2LU fills its second column. The text "10>11,>"
        ' means "10" gets "11" and the empty value gets nothing.
        ProgramHost.Answer(Sub(f)
                               Dim r = CType(f, genReclassTableValue)
                               r.cmbAttribute.SelectedItem = "co_lc_2000"
                               r.btLC2LU.PerformClick()
                               listed = String.Join(",", r.listValues.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ">" & i.SubItems(1).Text))
                               r.btCancel.PerformClick()
                           End Sub)
        ProgramHost.Execute("FRAWcover2use")
        ' The MAD tools are brought back after the FRA tools were shown.
        ProgramHost.Execute("APPLMADtools")
        Assert.Equal("10>11,>", listed)
    End Sub

    <Fact>
    Public Sub ReclassWritesTheRecodedValuesIntoAnotherAttribute()
        NewProjectWithSquares()
        ProgramHost.Execute("MCMLshowTable")
        Assert.Equal("33021", ProgramHost.Request("EXECUTE_MENU_COMMAND_ID"))
        ProgramHost.Execute("MCMLqueryTable")
        ' The query window reports the POLYGON layer type once MCMLqueryTable runs.
        Assert.Equal("POLYGON", ProgramHost.Request("QUERY_WINDOW"))
        Dim stayed As Boolean
        Dim listed As New List(Of String)
        ProgramHost.Answer(Sub(f As Form)
                               Dim d As genReclassTableValue = CType(f, genReclassTableValue)
                               d.cmbAttribute.SelectedItem = "NUM"
                               ' For NUM the list holds 1,2,3,4. For CODE it holds A, "", B, with
                               ' the empty value listed once.
                               listed.Add(String.Join(",", d.listValues.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                               d.cmbAttribute.SelectedItem = "CODE"
                               listed.Add(String.Join(",", d.listValues.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
                               d.cmbOutAttribute.Text = "LC"
                               For Each item As ListViewItem In d.listValues.Items
                                   ' The target column gets "0" for the empty value and value &
                                   ' "1" for the others, so A becomes A1 and B becomes B1.
                                   item.SubItems(1).Text = If(item.Text = "", "0", item.Text & "1")
                               Next
                               d.btOK.Enabled = True
                               ' Yes is queued before OK is clicked, because OK asks whether to
                               ' apply. BeginInvoke posts the clicks to run after this handler
                               ' returns, with the dialog shown.
                               ProgramHost.Answer(DialogResult.Yes)   ' apply the changes
                               d.BeginInvoke(Sub()
                                                 d.btOK.PerformClick()
                                                 ' stayed records that the dialog is still visible
                                                 ' after OK; Cancel then closes it.
                                                 stayed = d.Visible
                                                 d.btCancel.PerformClick()
                                             End Sub)
                           End Sub)
        ProgramHost.Execute("GENEreclassTable")
        Assert.Equal({"1,2,3,4", "A,,B"}, listed)
        Assert.True(stayed)
        ' The four centres read A1, 0, B1, 0, and LC is added after the existing fields.
        Assert.Equal({"A1", "0", "B1", "0"}, {ValueAt("LC", 5), ValueAt("LC", 15), ValueAt("LC", 25), ValueAt("LC", 35)})
        Assert.Equal("CODE,NUM,LC", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
    End Sub

    <Fact>
    Public Sub EmptyTableDropsTheAttributesOfTheMainLayer()
        NewProjectWithSquares()
        ' Yes to emptying the table, then No to the second question. The fields start with
        ' VELMELINCode, NUM is gone, and the 4 polygons stay.
        ProgramHost.Answer(DialogResult.Yes)
        ProgramHost.Answer(DialogResult.No)   ' the fields of the VELMELIN settings are made again
        ProgramHost.Execute("GENEemptyTable")
        Assert.StartsWith("VELMELINCode,", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
        Assert.DoesNotContain("NUM", ProgramHost.Request("THEME_ATTRIBUTE_NAMES |" & Settings.LayerMain & "| POLYGON"))
        Assert.Equal(4, PolygonsInMain())
    End Sub

    ' --------------------------------------------------------------------------------- symbology

    ''' <summary>The legend of the main layer as the editor saves it, line by line (onUi: called on the program's thread).</summary>
    Private Shared Function MainLegend(Optional ByVal onUi As Boolean = False) As String()
        ' Each call writes into a new folder, so no earlier legend file is read back.
        Dim file As String = Path.Combine(ProgramHost.NewFolder(), "legend.sho")
        Dim save As Action = Sub() ProgramHost.Main.ShArcMF.TNLexecute("THEME_SAVELEGEND |" & Settings.LayerMain & "| |" & file & "| POLYGON")
        ' The WithPresets steps already run on the program's thread, so they pass True and call
        ' save directly.
        If onUi Then save() Else ProgramHost.Run(save)
        Return IO.File.ReadAllLines(file)
    End Function

    ''' <summary>The symbol numbers of the items of a legend.</summary>
    Private Shared Function Symbols(ByVal legend() As String) As String()
        Return Enumerable.Range(0, CInt(legend(0).Split(" "c)(1))).Select(Function(i) legend(3 + 6 * i)).ToArray()
    End Function

    ''' <summary>
    ''' Opens the presets of the main layer and runs the steps on the open dialog, one after the
    ''' other once the dialogs that each opens are answered, then closes it.
    ''' </summary>
    Private Shared Sub WithPresets(ByVal ParamArray steps() As Action(Of genPresetSymbology))
        ' The steps run inside the dialog handler on the program's thread. Their first exception
        ' is kept and thrown after Execute returns, as the inner exception.
        Dim failure As Exception = Nothing
        ProgramHost.Answer(Sub(f As Form)
                               Dim d As genPresetSymbology = CType(f, genPresetSymbology)
                               Dim run As Action(Of Integer) = Nothing
                               ' run is declared first and assigned after, so the lambda can post
                               ' itself for the next step.
                               run = Sub(i As Integer)
                                         Try
                                             steps(i)(d)
                                         Catch ex As Exception
                                             failure = ex
                                         End Try
                                         ' The next step is posted with BeginInvoke, so it starts
                                         ' only after the current step and any modal dialogs it
                                         ' opened have returned. After the last step or the first
                                         ' failure, btClose closes the presets and Execute
                                         ' returns.
                                         If i + 1 < steps.Length And failure Is Nothing Then d.BeginInvoke(run, i + 1) Else d.btClose.PerformClick()
                                     End Sub
                               d.BeginInvoke(run, 0)
                           End Sub)
        ProgramHost.Execute("MCMLsymbPresets")
        If failure IsNot Nothing Then Throw New InvalidOperationException("A step on the presets failed", failure)
    End Sub

    Private Shared Function Node(ByVal tree As TreeView, ByVal text As String) As TreeNode
        ' Only the children of the root nodes are searched. First throws if no node has that text.
        Return tree.Nodes.Cast(Of TreeNode).SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)).First(Function(n) n.Text = text)
    End Function

    <Fact>
    Public Sub PresetsMakeUniqueAndRampLegendsAndKeepAUserPreset()
        NewProjectWithSquares()
        ' Eight hex digits of a new Guid give each run its own preset file in the Support folder.
        Dim name As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim preset As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "Support", "Base_" & name & ".sho")
        Dim unique(), ramp(), applied() As String
        WithPresets(Sub(d)
                        d.tvSymbology.SelectedNode = Node(d.tvSymbology, "Unique values symbology")
                        AnswerAttribute("CODE")
                        d.btApplyPreset.PerformClick()
                    End Sub,
                    Sub(d)
                        unique = MainLegend(True)
                        ' AnswerFile supplies the name asked for by btNewPreset, which saves the
                        ' legend shown as a user preset.
                        ProgramHost.AnswerFile(name)
                        d.btNewPreset.PerformClick()
                    End Sub,
                    Sub(d)
                        d.tvSymbology.SelectedNode = Node(d.tvSymbology, "Colour ramp symbology")
                        AnswerAttribute("NUM")
                        ' The colour ramp on NUM: the attribute, then OK on the next dialog. This
                        ' gives 5 items, the first coloured 144 238 144 and the fifth 255 0 0.
                        ProgramHost.Answer(Sub(f As Form) Find(Of Button)(f, "btOK").PerformClick())
                        d.btApplyPreset.PerformClick()
                    End Sub,
                    Sub(d)
                        ramp = MainLegend(True)
                        ' Applying the user preset gives back the unique-values legend. Yes then
                        ' confirms deleting the preset.
                        d.tvSymbology.SelectedNode = Node(d.tvSymbology, name)
                        d.btApplyPreset.PerformClick()
                        applied = MainLegend(True)
                        ProgramHost.Answer(DialogResult.Yes)   ' delete the preset
                        d.btDelPreset.PerformClick()
                    End Sub)
        Assert.Equal("POLYGON 3 CODE", unique(0))
        Assert.Equal({"A", "A"}, {unique(1), unique(2)})
        Assert.Equal("POLYGON 5 NUM", ramp(0))
        Assert.StartsWith("1 0 144 238 144 ", Symbols(ramp)(0))
        Assert.StartsWith("1 0 255 0 0 ", Symbols(ramp)(4))
        Assert.Equal(unique, applied)
        ' the preset deleted is kept as .bak
        Assert.False(IO.File.Exists(preset))
        ' The .bak holds the unique-values legend line for line, and it is deleted so that Support
        ' keeps no file of the run.
        Assert.Equal(unique, IO.File.ReadAllLines(Path.ChangeExtension(preset, ".bak")))
        IO.File.Delete(Path.ChangeExtension(preset, ".bak"))
    End Sub

    <Fact>
    Public Sub OutlinePresetAndAnOverPresetOfTheAdditionalLegend()
        NewProjectWithSquares()
        Dim name As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim preset As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "Support", "Over_" & name & ".sho")
        Dim listed As Boolean
        WithPresets(Sub(d)
                        ' The outline preset sets the fill type to ColoredOutline.
                        d.tvSymbology.SelectedNode = Node(d.tvSymbology, "Outline symbology")
                        d.btApplyPreset.PerformClick()
                    End Sub,
                    Sub(d)
                        ' The additional symbology must be on for btNewOverPreset. The new preset
                        ' is listed under ROOTuser, and its file is the single line "POLYGON 0 ".
                        d.chkUseAdditionalSymbology.Checked = True
                        ProgramHost.AnswerFile(name)
                        d.btNewOverPreset.PerformClick()
                        listed = d.tvSymbologyOver.Nodes("ROOTuser").Nodes.Cast(Of TreeNode).Any(Function(n) n.Text = name)
                        d.chkUseAdditionalSymbology.Checked = False
                    End Sub)
        Assert.Equal(GeoVISpro.FillType.ColoredOutline, ProgramHost.Run(Function() Settings.GeneralThemes.Item(Settings.LayerMain).FillType))
        Assert.True(listed)
        Assert.Equal({"POLYGON 0 "}, IO.File.ReadAllLines(preset))
        IO.File.Delete(preset)
    End Sub

    <Fact>
    Public Sub FillModesChangeTheLegendOfTheLayer()
        NewProjectWithSquares()
        ' Adds one item whose symbol is "1 0 200 10 10" followed by zeros, fourteen fields in all.
        ProgramHost.Run(Sub() ProgramHost.Main.ShArcMF.TNLexecute("LEGEND_ADDITEM |" & Settings.LayerMain & "| POLYGON |A| |A| |A| 1 0 200 10 10 0 0 0 0 0 0 0 0 0"))
        ProgramHost.Execute("MCMLcoloredOutline")
        ' The coloured outline puts 250 250 250 after "1 0" and moves 200 10 10 right; the line
        ' keeps fourteen fields.
        Assert.Equal("1 0 250 250 250 200 10 10 0 0 0 0 0 0", Symbols(MainLegend())(0))
        Assert.Equal(GeoVISpro.FillType.ColoredOutline, ProgramHost.Run(Function() Settings.GeneralThemes.Item(Settings.LayerMain).FillType))
        ProgramHost.Execute("MCMLfillTraspNormOutline")
        ' After the transparent fill the second field is 7. The solid fill brings back the
        ' original line and the FilledNoOutline type.
        Assert.Equal("1 7 200 10 10 0 0 0 0 0 0 0 0 0", Symbols(MainLegend())(0))
        ProgramHost.Execute("MCMLfillSolidNormOutline")
        Assert.Equal("1 0 200 10 10 0 0 0 0 0 0 0 0 0", Symbols(MainLegend())(0))
        Assert.Equal(GeoVISpro.FillType.FilledNoOutline, ProgramHost.Run(Function() Settings.GeneralThemes.Item(Settings.LayerMain).FillType))
    End Sub

End Class
